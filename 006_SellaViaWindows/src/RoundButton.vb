' Draws a pill-shaped button control entirely by itself. OnPaint renders the gradient or pressed
' fill, the border, a centred image, the text and a dashed focus outline into an off-screen
' bitmap, then copies it to the screen. The mouse and key handlers move State between
' DefaultState, MouseOver and Click, and the focus handlers toggle hasFocus. Each handler and each
' appearance property setter calls Invalidate, so the next paint shows the change. OnPaint reads
' State and hasFocus but never changes them.
Imports System.ComponentModel

<DefaultEvent("Click")> _
Partial Public Class RoundButton
    Inherits System.Windows.Forms.Control


#Region "Fields"

    ''' <summary>
    ''' Visual states that OnPaint tells apart: DefaultState and MouseOver share the gradient fill,
    ''' while Click uses the solid ColorDown fill.
    ''' </summary>
    Enum eState
        DefaultState
        MouseOver
        Click
    End Enum
    ''' <summary>
    ''' Current visual state; only the mouse and key handlers below change it.
    ''' </summary>
    Dim State As eState = eState.DefaultState
    ''' <summary>
    ''' Set by the Enter handler and cleared by Leave; while True, OnPaint adds the dashed inner
    ''' outline.
    ''' </summary>
    Dim hasFocus As Boolean = False

    ''' <summary>
    ''' Top and bottom colours of the vertical gradient used when the button is not pressed.
    ''' </summary>
    Private _ColorUp1 As Color = Color.White
    Private _ColorUp2 As Color = Color.Gray
    Private _ColorDown As Color = Color.LightGray
    Private _ColorLine As Color = Color.Black
    Private _Image As Image = Nothing
    Private _ImageAlign As ContentAlignment = ContentAlignment.BottomCenter

#End Region

#Region "Constructor"

    Public Sub New()
        'Somehow the Control should also draw its Background!
        Me.SetStyle(ControlStyles.SupportsTransparentBackColor, True)
        Me.SetStyle(ControlStyles.ResizeRedraw, True)
        Me.SetStyle(ControlStyles.ContainerControl, True)
        Me.SetStyle(ControlStyles.DoubleBuffer, True)
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        Me.SetStyle(ControlStyles.UserPaint, True)
        ' This needs the SupportsTransparentBackColor style set above, since assigning Transparent
        ' without it throws. OnPaint clears to this colour and later makes it transparent in the
        ' bitmap.
        Me.BackColor = System.Drawing.Color.Transparent
        Me.InitializeComponent()
    End Sub

    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            Dim CParams As System.Windows.Forms.CreateParams = MyBase.CreateParams
            ' Assigns the extended window style outright, replacing whatever bits the base class
            ' set rather than adding to them.
            CParams.ExStyle = 20
            Return CParams
        End Get
    End Property

#End Region
    ''' <summary>
    ''' Each appearance setter stores the value and calls Invalidate, so the control repaints with
    ''' the new value at the next paint.
    ''' </summary>
    Public Property ColorUp1() As Color
        Get
            Return _ColorUp1
        End Get
        Set(ByVal value As Color)
            _ColorUp1 = value
            Invalidate()
        End Set
    End Property
    Public Property ColorUp2() As Color
        Get
            Return _ColorUp2
        End Get
        Set(ByVal value As Color)
            _ColorUp2 = value
            Invalidate()
        End Set
    End Property
    Public Property ColorDown() As Color
        Get
            Return _ColorDown
        End Get
        Set(ByVal value As Color)
            _ColorDown = value
            Invalidate()
        End Set
    End Property
    Public Property ColorLine() As Color
        Get
            Return _ColorLine
        End Get
        Set(ByVal value As Color)
            _ColorLine = value
            Invalidate()
        End Set
    End Property
    <Localizable(True)> _
  Public Property Image() As Image
        Get
            Return _Image
        End Get
        Set(ByVal value As Image)
            ' Nothing is a valid value; OnPaint then skips drawing an image.
            _Image = value
            Invalidate()
        End Set
    End Property

#Region "Text"

    ''' <summary>
    ''' Overridden so the text appears in the designer's property grid and is serialized, and so
    ''' that changing it triggers a repaint.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)> _
    <Browsable(True)> _
  Public Overrides Property Text() As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal value As String)
            MyBase.Text = value
            Invalidate()
        End Set
    End Property

#End Region

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim Width As Integer = Me.Width
        Dim Height As Integer = Me.Height
        ' The end caps are half-circles whose radius is half the height. For example, a 100x30
        ' control gives HalfHeight 15 and arcs 30 pixels across, leaving straight top and bottom
        ' edges from x 15 to 84.
        Dim HalfHeight As Single = CSng(Height / 2.0F)
        Dim HalfHeightDiameter As Single = 2 * HalfHeight
        ' Drawing goes to an off-screen bitmap first so the background colour can be made
        ' transparent before it reaches the screen.
        Dim offscreenImage As New Bitmap(Me.Width, Me.Height)
        Dim G As Graphics = Graphics.FromImage(offscreenImage)
        G.Clear(Me.BackColor)
        Dim GB As Drawing2D.LinearGradientBrush

        Dim ButtonPath As New Drawing2D.GraphicsPath
        ' The outline is built clockwise: top edge, right half-circle from -90 to 90 degrees,
        ' bottom edge back to the left, then left half-circle from 90 to 270. The -1 keeps the
        ' right and bottom strokes inside the bitmap.
        ButtonPath.AddLine(HalfHeight, 0, Width - HalfHeight - 1, 0)
        ButtonPath.AddArc(Width - HalfHeightDiameter, 0, _
        HalfHeightDiameter - 1, HalfHeightDiameter - 1, -90, 180)
        ButtonPath.AddLine(Width - HalfHeight, Height - 1, HalfHeight, Height - 1)
        ButtonPath.AddArc(0, 0, HalfHeightDiameter - 1, _
        HalfHeightDiameter - 1, 90, 180)
        ButtonPath.CloseFigure()

        Dim ButtonFont As Font = Me.Font

        'Textposition
        Dim PosX As Single = (Width - G.MeasureString(Me.Text, ButtonFont).Width) / 2
        ' Text is centred by its measured size; for example, 40-pixel-wide text on a 100-pixel
        ' control gives PosX 30.
        Dim PosY As Single = (Height - G.MeasureString(Me.Text, ButtonFont).Height) / 2
        Select Case State
            Case eState.DefaultState, eState.MouseOver
                GB = New Drawing2D.LinearGradientBrush(New Point(0, 0), _
          New Point(0, Height), _ColorUp1, _ColorUp2)
                GB.WrapMode = Drawing2D.WrapMode.TileFlipX
                G.FillPath(GB, ButtonPath)
                GB.Dispose()
            Case eState.Click
                ' The pressed state uses a flat fill instead of the gradient.
                Using downBrush As New SolidBrush(_ColorDown)
                    G.FillPath(downBrush, ButtonPath)
                End Using
        End Select

        'Drawing Button Border
        G.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        ' The border is stroked anti-aliased over the fill, and the mode is reset afterwards, so
        ' only the border and the focus outline use AntiAlias smoothing.
        Using linePen As New Pen(Me.ColorLine, 1.0F)
            G.DrawPath(linePen, ButtonPath)
        End Using
        G.SmoothingMode = Drawing2D.SmoothingMode.Default
        'Drawing Image
        If Me.Enabled Then
            ' The image is drawn only while the control is enabled and only when one is set.
            If Not _Image Is Nothing Then

                Dim p As Integer = 0
                ' The image is centred; for example, a 16x16 image on a 100x30 control lands at
                ' 42, 7. p is a zero offset.
                Dim imagex As Integer = CInt(((Me.Width - Image.Width) / 2) + p)
                Dim imagey As Integer = CInt(((Me.Height - Image.Height) / 2) + p)
                Dim Rec As New Rectangle(imagex, imagey, _Image.Width, _Image.Height)
                Dim imageAttr As New Imaging.ImageAttributes
                ' A colour key with the same low and high colour makes every pixel that matches
                ' the image's top-left pixel transparent, so the image's background does not cover
                ' the button fill.
                imageAttr.SetColorKey(BackgroundImageColor(Image), BackgroundImageColor(Image))
                G.DrawImage(Image, Rec, 0, 0, Image.Width, Image.Height, GraphicsUnit.Pixel, imageAttr)
                imageAttr.Dispose()

            End If
            If State = eState.MouseOver Then
                Using textBrush As New SolidBrush(Me.ForeColor)
                    ' Text is drawn one pixel left and one pixel down from the centred position.
                    G.DrawString(Me.Text, ButtonFont, textBrush, PosX - 1, PosY + 1)
                End Using
            Else


                Using textBrush As New SolidBrush(Me.ForeColor)
                    G.DrawString(Me.Text, ButtonFont, textBrush, PosX - 1, PosY + 1)
                End Using
            End If
        Else
            'Drawing the shadow of the text
            Using shadowBrush As New SolidBrush(Color.White)
                ' Disabled look: a white copy one pixel right of and one pixel below the gray text
                ' gives an engraved effect, and ForeColor is ignored.
                G.DrawString(Me.Text, ButtonFont, shadowBrush, PosX, PosY + 2)
            End Using
            'Drawing the text
            Using grayBrush As New SolidBrush(Color.Gray)
                G.DrawString(Me.Text, ButtonFont, grayBrush, PosX - 1, PosY + 1)
            End Using
        End If


        'draw focus border
        If hasFocus Then
            ' The focus outline is the same pill shape inset by 5 pixels on every side; with a
            ' height of 30, the caps shrink to 2*(15-5)-1 = 19 pixels across.
            Dim focusDistance As Integer = 5
            ButtonPath.ClearMarkers()

            ButtonPath = New Drawing2D.GraphicsPath
            ButtonPath.AddLine(HalfHeight + focusDistance, focusDistance, Width - HalfHeight - 1 - focusDistance, focusDistance)
            ButtonPath.AddArc(Width - HalfHeightDiameter + focusDistance - 1, focusDistance, 2 * (HalfHeight - focusDistance) - 1, 2 * (HalfHeight - focusDistance) - 1, -90, 180)
            ButtonPath.AddLine(Width - HalfHeight - focusDistance - 1, Height - 1 - focusDistance, HalfHeight + focusDistance, Height - 1 - focusDistance)
            ButtonPath.AddArc(focusDistance, focusDistance, 2 * (HalfHeight - focusDistance) - 1, 2 * (HalfHeight - focusDistance) - 1, 90, 180)
            ButtonPath.CloseFigure()

            Dim p As New Pen(Color.Gray, 1)
            p.DashStyle = Drawing2D.DashStyle.Dash

            G.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            G.DrawPath(p, ButtonPath)
            p.Dispose()
            G.SmoothingMode = Drawing2D.SmoothingMode.Default
        End If
        ButtonPath.Dispose()
        ' Every pixel still equal to BackColor, including the area outside the outline cleared
        ' earlier, becomes transparent before the bitmap is copied onto the control.
        offscreenImage.MakeTransparent(Me.BackColor)
        G.Dispose()
        e.Graphics.DrawImage(offscreenImage, 0, 0)
        offscreenImage.Dispose()
    End Sub

#Region "Control Events"

#Region "mouse"
    ''' <summary>
    ''' The mouse handlers form the hover and press cycle: move or enter promotes DefaultState to
    ''' MouseOver, down promotes MouseOver to Click, up returns to MouseOver, and leave resets to
    ''' DefaultState. A press counts only after a hover, because MouseDown ignores DefaultState.
    ''' </summary>
    Private Sub RoundButton_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If Me.State = eState.DefaultState Then
            Me.State = eState.MouseOver
            Invalidate()
        End If
    End Sub

    Private Sub RoundButton_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Me.State = eState.DefaultState Then
            Me.State = eState.MouseOver
            Invalidate()
        End If
    End Sub

    Private Sub RoundButton_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.State = eState.DefaultState
        Invalidate()
    End Sub

    Private Sub RoundButton_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If Me.State = eState.MouseOver Then
            Me.State = eState.Click
            Invalidate()
        End If
    End Sub

    Private Sub RoundButton_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Always returns to MouseOver, whatever the previous state was.
        Me.State = eState.MouseOver
        Invalidate()
    End Sub
#End Region

#Region "focus"
    ''' <summary>
    ''' The focus handlers only flip hasFocus and repaint; OnPaint draws or omits the dashed outline
    ''' based on it.
    ''' </summary>
    Private Sub RoundButton_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.hasFocus = True
        Invalidate()
    End Sub
    Private Sub RoundButton_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.hasFocus = False
        Invalidate()
    End Sub
#End Region

#Region "key"
    ''' <summary>
    ''' Pressing Enter shows the pressed look and raises Click through the base OnClick. The
    ''' matching KeyUp restores DefaultState, not MouseOver.
    ''' </summary>
    Private Sub RoundButton_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
            Me.State = eState.Click
            MyBase.OnClick(e)
            Invalidate()
        End If

    End Sub

    Private Sub RoundButton_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
            Me.State = eState.DefaultState
            Invalidate()
        End If
    End Sub
#End Region

#Region "others"
    Private Sub RoundButton_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Repaints on resize, in addition to the ResizeRedraw style, because the outline geometry
        ' depends on the size.
        Invalidate()
    End Sub
#End Region

#End Region

    ''' <summary>
    ''' Samples the top-left pixel of a Bitmap copy of the image; Using disposes the copy after the
    ''' Color value is read.
    ''' </summary>
    Private Function BackgroundImageColor(ByVal image As Image) As Color
        Using b As Bitmap = New Bitmap(image)
            Return b.GetPixel(0, 0)
        End Using
    End Function
End Class
