' Draws a filled arrow symbol whose size comes from the shared SizeValue setting. Draw picks a
' half-width and an axis length for the chosen size, builds a triangle at the far end of a
' vertical shaft, fills it, then draws the shaft. AxeLenght reports the axis length chosen by the
' most recent Draw.
Imports System.Drawing.Imaging
Imports System.Drawing
Imports System.Drawing.Drawing2D


Public Class cGraphSymbol_LiftOutArrow
    Inherits cPreviewBase

    Private Const BASETEXTHEIGHT As Integer = 8

    Private Const BASESIZE_RECTSYMBOL As Single = 2
    Public Const BASESIZE_AXE As Single = 14

    Public Shared penAxe As New Pen(Color.Black)
    Public Shared penSymbol As Pen = New Pen(Color.Black)
    Public Shared penBasic As Pen = New Pen(Color.Black)
    Public Shared brushSymbol As New SolidBrush(Color.Black)
    Public Shared SizeValue As Integer = 3
    Public Shared FillSymbol As Boolean = False
    ''' <summary>
    ''' Zeroed at the start of each Draw and then set from SizeValue. It stays 0 when SizeValue is
    ''' outside 0 to 6.
    ''' </summary>
    Private Shared _BaseSize_Axe As Single = 0
    Public Shared ReadOnly Property AxeLenght() As Single
        Get
            AxeLenght = _BaseSize_Axe
        End Get
    End Property

    Private Const iStep As Integer = 2
    Private Const _OffsetToHook As Integer = 8
    Public ReadOnly Property OffsetToHook() As Integer
        Get
            OffsetToHook = _OffsetToHook
        End Get
    End Property

    Shared Sub Draw(ByVal s As Single)
        Dim d As cInputData = MyDataBox.LocalPosition.InputData
        Dim r As cResults = MyDataBox.LocalPosition.Results
        Dim wSymbol As Single = 0
        Dim iOffsetText As Integer = 0

        _BaseSize_Axe = 0
        ' Each SizeValue step from 0 to 6 adds 2 to the half-width and 2 to the axis length. Any
        ' other value leaves everything at 0, giving a zero-size symbol.
        Select Case SizeValue
            Case 0
                wSymbol = -BASESIZE_RECTSYMBOL
                _BaseSize_Axe = 10
                iOffsetText = BASETEXTHEIGHT - 2
            Case 1
                wSymbol = 0
                _BaseSize_Axe = 12
                iOffsetText = BASETEXTHEIGHT - 1
            Case 2
                wSymbol = BASESIZE_RECTSYMBOL
                _BaseSize_Axe = BASESIZE_AXE
                iOffsetText = BASETEXTHEIGHT
            Case 3
                wSymbol = BASESIZE_RECTSYMBOL * 2
                _BaseSize_Axe = 16
                iOffsetText = BASETEXTHEIGHT + 1
            Case 4
                wSymbol = BASESIZE_RECTSYMBOL * 3
                _BaseSize_Axe = 18
                iOffsetText = BASETEXTHEIGHT + 2
            Case 5
                wSymbol = BASESIZE_RECTSYMBOL * 4
                _BaseSize_Axe = 20
                iOffsetText = BASETEXTHEIGHT + 3
            Case 6
                wSymbol = BASESIZE_RECTSYMBOL * 5
                _BaseSize_Axe = 22
                iOffsetText = BASETEXTHEIGHT + 4
        End Select

        ' The rectangle only carries sizes: width is twice wSymbol and height twelve times it, so
        ' the default SizeValue 3 (wSymbol 4) gives 8 by 48. At size 0, wSymbol is negative, which
        ' makes width and height negative and turns the arrow toward negative y.
        Dim rectSymbol As New Rectangle(-wSymbol, 0, wSymbol * 2, wSymbol * 6 * 2) 'L' rectangle

        Dim path As New GraphicsPath()
        ' Builds a triangle with its point at (0, Height) and its base across Height / 2. For 8 by
        ' 48, that is point (0, 48) with base from (4, 24) to (-4, 24).
        path.AddLine(New PointF(0, rectSymbol.Height), _
                     New PointF(rectSymbol.Width / 2, rectSymbol.Height / 2))
        path.AddLine(New PointF(rectSymbol.Width / 2, rectSymbol.Height / 2), _
                     New PointF(-rectSymbol.Width / 2, rectSymbol.Height / 2))
        path.CloseFigure()

        ' Anti-aliasing is used only for the fill. It is set back to Default, not to any earlier
        ' mode, before the shaft is drawn.
        g.SmoothingMode = SmoothingMode.HighQuality
        g.FillPath(brushSymbol, path)
        path.Dispose()
        g.SmoothingMode = SmoothingMode.Default
        g.DrawLine(penSymbol, 0, 0, 0, rectSymbol.Height)

    End Sub

End Class
