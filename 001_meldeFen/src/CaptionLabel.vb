''' <summary>
''' Draws a small action icon near the label's right edge and makes it a clickable hot spot; the
''' icon is either a cross with two-pixel-wide strokes or a filled triangle. Resize computes the hot
''' rectangle. MouseMove and MouseLeave track whether the pointer is inside it and repaint only when
''' that changes. Paint picks the icon colour from that flag. Click either raises CrossClicked or
''' flips the arrow and raises ArrowClicked.
''' </summary>
Public Class CaptionLabel

    Private bMouseOver As Boolean
    Private recMouseOver As Rectangle
    Private g As Drawing.Graphics
    Private ptStart, ptEnd As Point
    Private sizActionIcon As Size
    Private iActionIconOffset As Integer
    Private iRectOffset As Integer
    Private p As Pen

    Private Enum enArrowState
        Up
        Down
    End Enum
    ''' <summary>
    ''' Starts as Up, the enum's zero value, so a new arrow label first draws an upward triangle;
    ''' only Click changes it.
    ''' </summary>
    Private ArrowState As enArrowState

    Public Enum enActionIcon
        Cross
        Arrow
    End Enum
    Dim _ActionIconType As enActionIcon
    Public Property ActionIconType() As enActionIcon
        Get
            Return _ActionIconType
        End Get
        Set(ByVal value As enActionIcon)
            _ActionIconType = value
        End Set
    End Property
    Public Event CrossClicked()
    Public Event ArrowClicked()

    Public Sub New()
        MyBase.New()

        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        ' Icon 8 x 8, its right edge 10 pixels from the label's right edge; the hot rectangle
        ' reaches 2 pixels beyond the icon.
        sizActionIcon = New Size(8, 8)
        iActionIconOffset = 10
        iRectOffset = 2
    End Sub


    Private Sub CaptionLabel_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

        ' The Graphics is valid only during this paint call; the field holds it just for the
        ' drawing below.
        g = e.Graphics
        If Me.ActionIconType = enActionIcon.Cross Then
            If bMouseOver Then
                p = New Pen(System.Drawing.SystemColors.ControlDark)
            Else
                p = New Pen(System.Drawing.SystemColors.ActiveCaptionText)
            End If
            ' For a 100 x 20 label the strokes run (90,6) to (82,14) and (90,14) to (82,6). Each
            ' is drawn again one pixel further left, which makes it two pixels thick. Y is a
            ' floating division stored in an Integer, so a height of 21 gives 6.5, which rounds to
            ' even as 6.
            ptStart.X = Me.Width - Me.iActionIconOffset
            ptStart.Y = (Me.Height - Me.sizActionIcon.Height) / 2
            ptEnd.X = Me.Width - Me.iActionIconOffset - Me.sizActionIcon.Width
            ptEnd.Y = (Me.Height - Me.sizActionIcon.Height) / 2 + Me.sizActionIcon.Height
            g.DrawLine(p, ptStart, ptEnd)
            ptStart.X -= 1
            ptEnd.X -= 1
            g.DrawLine(p, ptStart, ptEnd)
            ptStart.X = Me.Width - Me.iActionIconOffset
            ptStart.Y = (Me.Height - Me.sizActionIcon.Height) / 2 + Me.sizActionIcon.Height
            ptEnd.X = Me.Width - Me.iActionIconOffset - Me.sizActionIcon.Width
            ptEnd.Y = (Me.Height - Me.sizActionIcon.Height) / 2
            g.DrawLine(p, ptStart, ptEnd)
            ptStart.X -= 1
            ptEnd.X -= 1
            g.DrawLine(p, ptStart, ptEnd)
            ' A new pen is created on every paint, so it is disposed here once the cross is drawn.
            p.Dispose()
        ElseIf Me.ActionIconType = enActionIcon.Arrow Then
            Dim b As Drawing.SolidBrush
            Dim pe As Pen
            If bMouseOver Then
                b = New Drawing.SolidBrush(System.Drawing.SystemColors.ControlDark)
                pe = New Pen(System.Drawing.SystemColors.ControlDark)
            Else
                b = New Drawing.SolidBrush(System.Drawing.SystemColors.ActiveCaptionText)
                pe = New Pen(System.Drawing.SystemColors.ActiveCaptionText)
            End If
            Dim path As New Drawing2D.GraphicsPath
            Select Case Me.ArrowState
                Case enArrowState.Down
                    ' For a 100 x 20 label the down arrow is the triangle (91,6), (86,12), (81,6).
                    ' CloseFigure adds the top edge, and both fill and outline use the same
                    ' colour.
                    ptStart.X = Me.Width - Me.iActionIconOffset + 1
                    ptStart.Y = (Me.Height - Me.sizActionIcon.Height) / 2
                    ptEnd.X = Me.Width - Me.iActionIconOffset - Me.sizActionIcon.Width / 2
                    ptEnd.Y = (Me.Height - Me.sizActionIcon.Height) / 2 + Me.sizActionIcon.Height - 2
                    path.AddLine(ptStart, ptEnd)
                    ptStart.X = ptEnd.X
                    ptStart.Y = ptEnd.Y
                    ptEnd.X = Me.Width - Me.iActionIconOffset - Me.sizActionIcon.Width - 1
                    ptEnd.Y = (Me.Height - Me.sizActionIcon.Height) / 2
                    path.AddLine(ptStart, ptEnd)
                    path.CloseFigure()
                    g.FillPath(b, path)
                    g.DrawPath(pe, path)
                Case enArrowState.Up
                    ' Mirror of the down case: (81,12), (86,6), (91,12) for a 100 x 20 label.
                    ptStart.X = Me.Width - Me.iActionIconOffset - Me.sizActionIcon.Width - 1
                    ptStart.Y = (Me.Height - Me.sizActionIcon.Height) / 2 + Me.sizActionIcon.Height - 2
                    ptEnd.X = Me.Width - Me.iActionIconOffset - Me.sizActionIcon.Width / 2
                    ptEnd.Y = (Me.Height - Me.sizActionIcon.Height) / 2
                    path.AddLine(ptStart, ptEnd)
                    ptStart.X = ptEnd.X
                    ptStart.Y = ptEnd.Y
                    ptEnd.X = Me.Width - Me.iActionIconOffset + 1
                    ptEnd.Y = (Me.Height - Me.sizActionIcon.Height) / 2 + Me.sizActionIcon.Height - 2
                    path.AddLine(ptStart, ptEnd)
                    path.CloseFigure()
                    g.FillPath(b, path)
                    g.DrawPath(pe, path)
            End Select
            path.Dispose()
            pe.Dispose()
            b.Dispose()
        End If
    End Sub


    Private Sub CaptionLabel_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        ' Bounds are inclusive on all four sides, so points on the Right and Bottom edges count as
        ' inside.
        If (e.X >= recMouseOver.Left And e.X <= recMouseOver.Right) And (e.Y >= recMouseOver.Top And e.Y <= recMouseOver.Bottom) Then
            ' Invalidating only when the flag flips avoids a repaint on every mouse move.
            If Not bMouseOver Then
                bMouseOver = True
                Me.Invalidate()
            End If
        Else
            If bMouseOver Then
                bMouseOver = False
                Me.Invalidate()
            End If
        End If
    End Sub

    Private Sub CaptionLabel_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' The hot rectangle is set only here, on Resize. For 100 x 20 it is X 79, Y 4, width 13,
        ' height 12: a 2-pixel margin around the icon plus one extra column on the left for the
        ' shifted strokes. Height uses the icon width, which is the same because the icon is
        ' square.
        recMouseOver.X = Me.Width - Me.iActionIconOffset - Me.sizActionIcon.Width - Me.iRectOffset - 1
        recMouseOver.Y = (Me.Height - Me.sizActionIcon.Height) / 2 - Me.iRectOffset
        recMouseOver.Width = Me.sizActionIcon.Width + 2 * Me.iRectOffset + 1
        recMouseOver.Height = Me.sizActionIcon.Width + 2 * Me.iRectOffset
    End Sub

    Private Sub CaptionLabel_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseLeave
        ' MouseMove no longer fires once the pointer has left, so the highlight is cleared here.
        bMouseOver = False
        Me.Invalidate()
    End Sub

    Private Sub CaptionLabel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
        Select Case Me.ActionIconType
            Case enActionIcon.Cross
                ' The cross fires only when the click lands inside the hot rectangle.
                If bMouseOver Then
                    RaiseEvent CrossClicked()
                End If
            Case enActionIcon.Arrow
                ' The arrow toggles on any click anywhere on the label, and it repaints before
                ' listeners are notified.
                If Me.ArrowState = enArrowState.Down Then
                    Me.ArrowState = enArrowState.Up
                Else
                    Me.ArrowState = enArrowState.Down
                End If
                Me.Invalidate()
                RaiseEvent ArrowClicked()
        End Select
    End Sub
End Class
