Option Strict On
Option Explicit On

Imports System.Drawing

Public Class LabelWithLine

  Public Sub New()
    MyBase.New()

    'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
    InitializeComponent()

    'Initialisierungen werden nach dem InitializeComponent()-Aufruf durchgeführt.
    'Die Standardeigenschaften definieren:
    Me.AutoSize = False
    ' AutoSize is off so the line has room past the text, up to this fixed width.
    Me.Size = New System.Drawing.Size(150, 18)
    Me.TextAlign = ContentAlignment.MiddleLeft
    Me.LineColor = Color.DarkGray
    Me.BevelColor = Color.White
    Me.Font = New System.Drawing.Font("Arial", 9)
  End Sub

#Region " Persistent fields "
  Private _LineColor As Color
  Private _Bevel As Boolean = True
  Private _BevelColor As Color
#End Region

#Region " Properties "
  Public Property LineColor() As Color
    Get
      Return _LineColor
    End Get
    Set(ByVal Value As Color)
      _LineColor = Value
    End Set
  End Property
  Public Property Bevel() As Boolean
    Get
      Return _Bevel
    End Get
    Set(ByVal Value As Boolean)
      _Bevel = Value
    End Set
  End Property
  Public Property BevelColor() As Color
    Get
      Return _BevelColor
    End Get
    Set(ByVal Value As Color)
      _BevelColor = Value
    End Set
  End Property
#End Region

#Region " Methods "
  Protected Overrides Sub OnPaint(ByVal pe As System.Windows.Forms.PaintEventArgs)
    MyBase.OnPaint(pe)

    Dim OGraphics As Graphics = pe.Graphics
    Dim p1 As New Point(0, 0)
    Dim p2 As New Point(0, 0)

    '******* caclulate text height and width *****************************
    Dim vFont As New Font(Me.Font.Name, Me.Font.Size)
    ' Wrapped to the control width. A measured width of 40.3 starts the line at X 41.
    Dim vTextSize As SizeF = OGraphics.MeasureString(Me.Text, vFont, Me.Width)
    vFont.Dispose()
    '*************************************************************

    'Set the start of the line based on the text length
    p1.X = CInt(vTextSize.Width + 1)
    'End of the line, far enough to the right
    p2.X = Me.Width

    'set the vertical position of the line based on the vertical text alignment
    Select Case MyBase.TextAlign
      ' Only the left alignments set a height. Centre and right alignments leave Y at 0, so no
      ' line is drawn.
      Case ContentAlignment.TopLeft
        p1.Y = CInt(vTextSize.Height / 2)
      Case ContentAlignment.MiddleLeft
        p1.Y = CInt(Me.Height / 2)
      Case ContentAlignment.BottomLeft
        ' With Height 18 and text height 14, the line sits at 18 - 7 = 11.
        p1.Y = CInt(Me.Height - vTextSize.Height / 2)
    End Select
    'Make the second point the same height as the first, to make it horizontal
    p2.Y = p1.Y

    'Draw the line
    If Not p2.Y = 0 Then 'very ugly, millisecond flickers on resize
      ' Y is 0 here only with a non-left alignment or a tiny height, and drawing is then skipped.
      Using vLinePen As New Pen(Me._LineColor)
        OGraphics.DrawLine(vLinePen, p1, p2)
      End Using
      If Me._Bevel Then
        'set start and endpoints so that the bevel is lower by 1 pixel
        p1.Y += 1
        p2.Y = p1.Y
        ' The bevel is drawn one pixel below the line, across the same span.
        Using vBevelPen As New Pen(Me._BevelColor)
          OGraphics.DrawLine(vBevelPen, p1, p2)
        End Using
      End If
    End If
  End Sub

#End Region

  Private Sub LabelWithLine_FontChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.FontChanged
    ' A new font changes the measured text width, so the line's start point must be recomputed.
    Me.Invalidate()
  End Sub
End Class
