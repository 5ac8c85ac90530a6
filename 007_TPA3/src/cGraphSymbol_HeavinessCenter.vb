' Draws the centre-of-gravity marker for a preview: an orange cross centred on the current origin
' of g, and, when an index is passed, a label made of a resource prefix and the Schwerpunkt
' coordinates from MyDataBox.LocalPosition.Results. SizeValue scales cross and font, and
' DescriptionAligment picks which corner around the cross the label sits in. Both that alignment
' and ShowDescription are reset after every Draw, so they must be set before each call they should
' affect.
Imports SellaVia.TPAInput
Imports System.Runtime.CompilerServices

Public Class cGraphSymbol_HeavinessCenter
    Inherits cPreviewBase

    Private Const BASETEXTHEIGHT As Integer = 8
    Private Const BASESIZE_RECTSYMBOL As Single = 6
    Public Const BASESIZE_AXE As Single = 10
    Private Const iStep As Integer = 2
    Public Shared penAxe As New Pen(Color.Orange)
    Public Shared penSymbol As New Pen(Color.Orange)
    Public Shared penBasic As New Pen(Color.Black)
    Public Shared brushSymbol As New SolidBrush(Color.Orange)

    Public Shared SizeValue As Integer = 2
    ''' <summary>
    ''' One-shot: Draw resets it to RightTop after each call.
    ''' </summary>
    Public Shared DescriptionAligment As enDescriptionAligment = 0 'Right, Top
    Public Shared ShowDescription As Boolean = True

    Enum enDescriptionAligment As Integer
        RightTop = 0
        LeftTop = 1
        RightBottom = 2
        LeftBottom = 3
    End Enum

    Enum enDimTextMode As Integer
        Number = 0
        Text = 1
    End Enum

    ''' <summary>
    ''' Separate from the DimTextMode of cGraphSymbol_Anchor; it persists across calls.
    ''' </summary>
    Public Shared _DimTextMode As enDimTextMode = enDimTextMode.Number

    Shared Property DimTextMode() As enDimTextMode
        Get
            Return _DimTextMode
        End Get
        Set(value As enDimTextMode)
            _DimTextMode = value
        End Set
    End Property


    ''' <summary>
    ''' As with the anchor symbol, index -1 draws the cross alone. Any other value only enables the
    ''' label, since the coordinates come from Results rather than from index.
    ''' </summary>
    Public Shared Sub Draw(Optional ByVal index As Integer = -1)
        Dim lSize As Single = 0
        Dim sSize As Single = 0
        Dim FontH As Integer = 0

        ' Cross half-length sSize = BASESIZE_AXE × (SizeValue + 3) / 5, from 6 to 18, and FontH
        ' from 6 to 12; SizeValue 4 gives 14 and 10. Values outside 0 to 6 leave both at zero.
        Select Case SizeValue
            Case 0
                lSize = BASESIZE_RECTSYMBOL * 1 / 3
                sSize = BASESIZE_AXE * 3 / 5
                FontH = BASETEXTHEIGHT * 3 / 4
            Case 1
                lSize = BASESIZE_RECTSYMBOL * 2 / 3
                sSize = BASESIZE_AXE * 4 / 5
                FontH = BASETEXTHEIGHT * 7 / 8
            Case 2
                lSize = BASESIZE_RECTSYMBOL '* 1'
                sSize = BASESIZE_AXE '* 1'
                FontH = BASETEXTHEIGHT '* 1'
            Case 3
                lSize = BASESIZE_RECTSYMBOL * 4 / 3
                sSize = BASESIZE_AXE * 6 / 5
                FontH = BASETEXTHEIGHT * 9 / 8
            Case 4
                lSize = BASESIZE_RECTSYMBOL * 5 / 3
                sSize = BASESIZE_AXE * 7 / 5
                FontH = BASETEXTHEIGHT * 10 / 8
            Case 5
                lSize = BASESIZE_RECTSYMBOL * 6 / 3
                sSize = BASESIZE_AXE * 8 / 5
                FontH = BASETEXTHEIGHT * 11 / 8
            Case 6
                lSize = BASESIZE_RECTSYMBOL * 7 / 3
                sSize = BASESIZE_AXE * 9 / 5
                FontH = BASETEXTHEIGHT * 12 / 8

        End Select

        Dim rect As New Rectangle(-lSize / 2, -lSize / 2, lSize, lSize)

        ' Set on every call; width 0 draws the cross one device pixel wide regardless of the
        ' current transform.
        penSymbol.Width = 0

        g.DrawLine(penSymbol, -sSize, 0, +sSize, 0)
        g.DrawLine(penSymbol, 0, -sSize, 0, +sSize)

        'Bezeichnungstext'
        If index <> -1 Then

            Dim state As System.Drawing.Drawing2D.GraphicsState = g.Save
            Dim sf As New StringFormat
            sf.LineAlignment = StringAlignment.Center

            Dim font As Font
            If IsFontInstalled("Arial Narrow") Then
                font = New Font("Arial Narrow", FontH, Drawing.FontStyle.Bold)
            Else
                font = New Font("Arial", FontH, Drawing.FontStyle.Bold)
            End If


            ' Fixed gap of 8 between the cross centre and the label, in both x and y.
            Dim OffsetRigth As Integer = BASETEXTHEIGHT

            Dim text As String = My.Resources.cPreview_HeavinessCenterSymbol

            With MyDataBox.LocalPosition.Results
                Dim x As String = String.Empty
                Dim y As String = String.Empty
                Dim z As String = String.Empty
                Dim l As String = String.Empty

                ' Number mode shows whole-number coordinates and Text mode the letters X, Y, Z.
                ' The coordinates are appended only with ShowDescription; otherwise the label is
                ' just the prefix.
                If DimTextMode = enDimTextMode.Number Then
                    x = String.Format("{0:F0}", .Schwerpunkt.X)
                    y = String.Format("{0:F0}", .Schwerpunkt.Y)
                    z = String.Format("{0:F0}", .Schwerpunkt.Z)
                    l = ""
                ElseIf DimTextMode = enDimTextMode.Text Then
                    x = "X"
                    y = "Y"
                    z = "Z"
                    l = ""
                End If

                If ShowDescription Then
                    text = text & " (" & x & ";" & y & ";" & z & ") "
                End If
            End With

            ' Right variants start the text 8 right of the centre; left variants shift it by its
            ' measured width so it ends 8 left, e.g. a width of 50 gives x = -58. Top and Bottom
            ' differ only in the sign of the y offset.
            Select Case DescriptionAligment
                Case enDescriptionAligment.RightTop
                    'Auf der rechten Oberen-Seite
                    g.TranslateTransform(OffsetRigth, OffsetRigth)
                Case enDescriptionAligment.LeftTop
                    'Auf der linken Oberen-Seite
                    Dim strSize As SizeF = g.MeasureString(text, font, 256, sf)
                    g.TranslateTransform(-OffsetRigth - strSize.Width, OffsetRigth)
                Case enDescriptionAligment.RightBottom
                    g.TranslateTransform(OffsetRigth, -OffsetRigth)
                Case enDescriptionAligment.LeftBottom
                    Dim strSize As SizeF = g.MeasureString(text, font, 256, sf)
                    g.TranslateTransform(-OffsetRigth - strSize.Width, -OffsetRigth)
            End Select

            ' Flips y about the label origin before drawing, so the text runs opposite to the
            ' symbol's y axis.
            g.ScaleTransform(1, -1)

            g.DrawString(text, font, brushText, 0, 0, sf)

            ' Restore undoes the translate and flip for the next symbol.
            g.Restore(state)
            font.Dispose()
            sf.Dispose()
        End If

        DescriptionAligment = 0
        ShowDescription = True

    End Sub


End Class
