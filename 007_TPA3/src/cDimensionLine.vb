Imports System.Drawing.Imaging
Imports System.Drawing
Imports System.Drawing.Drawing2D


''' <summary>
''' Draws a horizontal dimension line from the origin of the current transform. The length is in
''' model units and is scaled by s.
''' </summary>
Public Class cDimensionLine
    Inherits cPreviewBase

    Public Shared DimLineOffset As Integer = 2
    Public Shared AnchorLineOffset As Integer = 4
    Public Shared AnchorLineSymbolOffset As Integer = 2
    Public Shared TextFormat As New StringFormat
    Private Shared _TextHoehe As Integer = 9
    Public Shared DimLinesGap As Integer = 15
    Public Shared Visible As Boolean = True
    Private Shared _TextFont As Font
    Public Enum enDimTextMode
        Number = 0
        Text = 1
    End Enum

    Public Shared Property TextFont() As Font
        Get
            TextFont = _TextFont
        End Get
        Set(ByVal value As System.Drawing.Font)
            ' _TextHoehe takes the new font's point size, so a later TextHoehe or DimTextMode change
            ' rebuilds the font at that size.
            _TextFont = value
            _TextHoehe = CInt(Math.Round(_TextFont.SizeInPoints))
        End Set
    End Property
    Public Shared Property TextHoehe() As Integer
        Get
            TextHoehe = _TextHoehe
        End Get
        Set(ByVal value As Integer)
            _TextHoehe = value
            SetTextFont(_DimTextMode)
        End Set
    End Property

    Public Shared _DimTextMode As enDimTextMode = enDimTextMode.Number
    Public Shared Property DimTextMode() As enDimTextMode
        Get
            DimTextMode = _DimTextMode
        End Get
        Set(ByVal value As enDimTextMode)
            _DimTextMode = value
            SetTextFont(_DimTextMode)
        End Set
    End Property

    ''' <summary>
    ''' Both modes build the same bold font at size _TextHoehe.
    ''' </summary>
    Private Shared Sub SetTextFont(ByVal value As enDimTextMode)
        If value = enDimTextMode.Number Then
            If IsFontInstalled("Arial Narrow") Then
                _TextFont = New Font("Arial Narrow", _TextHoehe, FontStyle.Bold)
            Else
                _TextFont = New Font("Arial", _TextHoehe, FontStyle.Bold)
            End If
        Else
            If IsFontInstalled("Arial Narrow") Then
                _TextFont = New Font("Arial Narrow", _TextHoehe, FontStyle.Bold)
            Else
                _TextFont = New Font("Arial", _TextHoehe, FontStyle.Bold)
            End If
        End If
    End Sub

    ''' <summary>
    ''' text is used only in Text mode. In Number mode, or with "?", the length is shown rounded
    ''' with no decimals; for example, 1234.6 gives "1235".
    ''' </summary>
    Public Shared Sub Draw(ByVal lenght As Single, Optional ByVal text As String = "?")

        Dim pStart As New PointF(0, 0)
        Dim pEnd As New PointF(0, 0)

        pStart.X = 0
        pStart.Y = 0
        pEnd.X = lenght * s
        pEnd.Y = 0

        TextFormat.Alignment = StringAlignment.Center
        TextFormat.LineAlignment = StringAlignment.Center

        Dim strLenght As String
        If DimTextMode = enDimTextMode.Text Then
            If text = "?" Then
                strLenght = String.Format("{0:F0}", lenght)
            Else
                strLenght = text
            End If
        Else
            strLenght = String.Format("{0:F0}", lenght)
        End If

        g.DrawString(strLenght, TextFont, brushText, pStart.X + (pEnd.X - pStart.X) / 2, pStart.Y, TextFormat)
        Dim sz As SizeF = g.MeasureString(strLenght, TextFont)
        ' The label area is cut out of the clip so the lines drawn next break around the text. It
        ' must come before the lines. The clip stays reduced after Draw returns. An infinite clip
        ' is first bounded to the visible area: libgdiplus (Mono) cannot cut a turned rectangle
        ' out of an infinite clip (vertical dimension lines on a printer page). libgdiplus gives a
        ' printer page no visible area, so there the view's own area is taken, in page units.
        If g.Clip.IsInfinite(g) Then
            If g.IsVisibleClipEmpty Then
                Dim m As Matrix = g.Transform
                g.ResetTransform()
                g.SetClip(previewArea)
                g.Transform = m
            Else
                g.SetClip(g.VisibleClipBounds)
            End If
        End If
        g.ExcludeClip(New Rectangle(pStart.X + (pEnd.X - pStart.X) / 2 - (sz.Width / 2), _
                                    pStart.Y - (sz.Height / 2), _
                                    sz.Width, sz.Height))
        ' The line overshoots both ends by DimLineOffset. Each end gets a perpendicular tick and a
        ' 45° slash.
        g.DrawLine(penDimLine, -DimLineOffset, 0, lenght * s + DimLineOffset, 0)
        g.DrawLine(penDimLine, 0, -AnchorLineOffset, 0, AnchorLineOffset)
        g.DrawLine(penDimLine, lenght * s, -AnchorLineOffset, lenght * s, AnchorLineOffset)
        g.DrawLine(penLine, -AnchorLineSymbolOffset, AnchorLineSymbolOffset, AnchorLineSymbolOffset, -AnchorLineSymbolOffset)
        g.DrawLine(penLine, lenght * s - AnchorLineSymbolOffset, AnchorLineSymbolOffset, lenght * s + AnchorLineSymbolOffset, -AnchorLineSymbolOffset)

    End Sub


    ''' <summary>
    ''' Draw needs TextFont, which is Nothing until an instance is created or TextFont, TextHoehe or
    ''' DimTextMode is set.
    ''' </summary>
    Public Sub New()

        SetTextFont(_DimTextMode)
    End Sub

End Class
