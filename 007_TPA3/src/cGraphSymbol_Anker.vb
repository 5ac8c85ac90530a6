' Draws anchor markers for a preview around the current origin of the shared graphics g.
' cGraphSymbol_Anchor draws a circle with a cross and an optional label of anchor number,
' coordinates and loads, and cGraphSymbol_AnchorHook draws the same circle and cross with a label
' built from HakenHoehe. Both read MyDataBox.LocalPosition, scale circle, axes and font together
' from SizeValue, and wrap the label in g.Save and g.Restore so the caller's transform comes back
' unchanged. Settings are shared fields that apply to every later call; MirrorDescription and
' ShowDescription are reset at the end of each Draw, so callers set them right before the call
' they should affect.
Imports SellaVia.TPAInput
Imports System.Runtime.CompilerServices

Public Class cGraphSymbol_Anchor
    Inherits cPreviewBase

    Private Const BASETEXTHEIGHT As Integer = 8
    Private Const BASESIZE_RECTSYMBOL As Single = 4
    Public Const BASESIZE_AXE As Single = 14

    Private Const iStep As Integer = 2
    Public Shared penAxe As New Pen(Color.Blue)
    ''' <summary>
    ''' Used for the circle and both axis lines; Draw overwrites its Width from Ankersymboldicke at
    ''' the start of every call, so setting Width directly has no lasting effect.
    ''' </summary>
    Public Shared penSymbol As New Pen(Color.Blue)
    Public Shared penBasic As New Pen(Color.Black)
    Public Shared brushSymbol As New SolidBrush(Color.Blue)

    ''' <summary>
    ''' Size step from 0 to 6 picked by the Select Case in Draw; any other value matches no case and
    ''' leaves circle radius, axis half-length and font height at zero.
    ''' </summary>
    Public Shared SizeValue As Integer = 3
    ''' <summary>
    ''' One-shot: Draw resets MirrorDescription to False and ShowDescription to True after drawing,
    ''' whether or not a label was drawn.
    ''' </summary>
    Public Shared MirrorDescription As Boolean = False
    Public Shared ShowDescription As Boolean = True
    ''' <summary>
    ''' Unlike the two flags above this persists; while it is True and MirrorDescription is off,
    ''' each labelled Draw adds the label's width to _Offset.Width.
    ''' </summary>
    Private Shared _MoveDescription As Boolean = False

    ''' <summary>
    ''' Axis half-length chosen by the last Draw and exposed through AxeLenght; zero until Draw has
    ''' run.
    ''' </summary>
    Private Shared _BaseSize_Axe As Single = 0
    ''' <summary>
    ''' Size is a value type, so copying _DefaultOffset into _Offset does not tie them together; the
    ''' in-place width increase in Draw changes only _Offset.
    ''' </summary>
    Private Shared _DefaultOffset As Size = New Size(8, 8)
    Private Shared _Offset As Size = New Size(8, 8)

    ''' <summary>
    ''' Stroke width copied into penSymbol.Width at the start of each Draw.
    ''' </summary>
    Public Shared Ankersymboldicke As Single = 2

    Enum enDimTextMode As Integer
        Number = 0
        Text = 1
    End Enum

    ''' <summary>
    ''' Public and shared, so writing it directly or through DimTextMode has the same effect, and it
    ''' persists across calls.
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

    Public Shared ReadOnly Property AxeLenght() As Single
        Get
            Return _BaseSize_Axe
        End Get
    End Property

    Public Shared Property MoveDescription() As Boolean
        Get
            Return _MoveDescription
        End Get
        Set(ByVal value As Boolean)
            ' Turning MoveDescription off puts the label offset back to the default (8, 8),
            ' dropping any width accumulated while it was on; turning it on keeps the current
            ' offset.
            If value = False Then _Offset = _DefaultOffset
            _MoveDescription = value
        End Set
    End Property

    Public Shared ReadOnly Property DeafultOffset() As Size
        Get
            Return _DefaultOffset
        End Get
    End Property

    Public Shared Property Offset() As Size
        Get
            Return _Offset
        End Get
        Set(value As Size)
            _Offset = value
        End Set
    End Property

    ''' <summary>
    ''' Draws one anchor marker centred on the current origin of g. With index -1 only the symbol is
    ''' drawn; otherwise index selects the AnkerLage and load entries for the label and is shown
    ''' 1-based. Label placement follows MirrorDescription first, then MoveDescription, then the
    ''' plain Offset.
    ''' </summary>
    Public Shared Sub Draw(Optional index As Integer = -1)

        penSymbol.Width = Ankersymboldicke

        With MyDataBox.LocalPosition.InputData
            'ersten krpler zeichnen

            Dim results = MyDataBox.LocalPosition.Results

            Dim lSize As Single = 0
            Dim FontH As Integer = 0
            _BaseSize_Axe = 0
            ' Each step scales the three sizes together: radius lSize = 2 × SizeValue, axis
            ' half-length 10 + 2 × SizeValue, and FontH = BASETEXTHEIGHT × (SizeValue + 6) / 8
            ' stored as an Integer. Example SizeValue 3: radius 6, axis 16, FontH 9.
            Select Case SizeValue
                Case 0
                    lSize = 0
                    _BaseSize_Axe = 10
                    FontH = BASETEXTHEIGHT * 3 / 4
                Case 1
                    lSize = BASESIZE_RECTSYMBOL * 1 / 2
                    _BaseSize_Axe = 12
                    FontH = BASETEXTHEIGHT * 7 / 8
                Case 2
                    lSize = BASESIZE_RECTSYMBOL * 2 / 2
                    _BaseSize_Axe = BASESIZE_AXE
                    FontH = BASETEXTHEIGHT '* 1'
                Case 3
                    lSize = BASESIZE_RECTSYMBOL * 3 / 2
                    _BaseSize_Axe = 16
                    FontH = BASETEXTHEIGHT * 9 / 8
                Case 4
                    lSize = BASESIZE_RECTSYMBOL * 4 / 2
                    _BaseSize_Axe = 18
                    FontH = BASETEXTHEIGHT * 10 / 8
                Case 5
                    lSize = BASESIZE_RECTSYMBOL * 5 / 2
                    _BaseSize_Axe = 20
                    FontH = BASETEXTHEIGHT * 11 / 8
                Case 6
                    lSize = BASESIZE_RECTSYMBOL * 6 / 2
                    _BaseSize_Axe = 22
                    FontH = BASETEXTHEIGHT * 12 / 8
            End Select

            ' Square of side 2 × lSize around the origin, so DrawEllipse gives a circle of radius
            ' lSize; the Single values are converted to Integer here.
            Dim rect As New Rectangle(-lSize, -lSize, lSize * 2, lSize * 2)
            ' High-quality smoothing is used only for the circle and set back to Default before
            ' the straight axis lines.
            g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
            g.DrawEllipse(penSymbol, rect)
            g.SmoothingMode = Drawing2D.SmoothingMode.Default

            ' Cross of two lines through the origin, each reaching _BaseSize_Axe on both sides.
            g.DrawLine(penSymbol, -_BaseSize_Axe, 0, +_BaseSize_Axe, 0)
            g.DrawLine(penSymbol, 0, -_BaseSize_Axe, 0, +_BaseSize_Axe)

            'Bezeichnungstext'
            If index <> -1 Then

                ' Saved so the translate and flip below are undone by g.Restore before the next
                ' symbol is drawn.
                Dim state As System.Drawing.Drawing2D.GraphicsState = g.Save
                Dim sf As New StringFormat
                ' Vertical centring places the middle of the text on the y coordinate it is drawn
                ' at.
                sf.LineAlignment = StringAlignment.Center

                Dim font As Font
                ' Bold face at FontH; the narrow face is used when IsFontInstalled reports it,
                ' otherwise the fallback face.
                If IsFontInstalled("Arial Narrow") Then
                    font = New Font("Arial Narrow", FontH, Drawing.FontStyle.Bold)
                Else
                    font = New Font("Arial", FontH, Drawing.FontStyle.Bold)
                End If


                ' The label starts with the resource prefix; the 1-based anchor number and
                ' coordinates are appended below.
                Dim text As String = My.Resources.cPreview_AnchorSymbol
                Dim dimension As String = ""

                ' These stay empty unless both LastfallGruppe_Werk and LastfallGruppe_Baustelle
                ' are set and loads exist for index; they are drawn as separate lines further
                ' down.
                Dim W_Lasten As String = String.Empty
                Dim BS_Lasten As String = String.Empty

                With MyDataBox.LocalPosition.InputData
                    Dim x As String = String.Empty
                    Dim y As String = String.Empty
                    Dim z As String = String.Empty
                    Dim l As String = String.Empty


                    ' Number mode writes coordinates without decimals and loads with one; Text
                    ' mode writes the letters X, Y, Z and no load value.
                    If DimTextMode = enDimTextMode.Number Then
                        x = String.Format("{0:F0}", .AnkerLage(index).dX)
                        y = String.Format("{0:F0}", .AnkerLage(index).dY)
                        z = String.Format("{0:F0}", .AnkerLage(index).dZ)
                        l = ""
                        ' Loads are filled only when AnkerLasten has an entry for index; otherwise
                        ' l stays empty and dimension reads just " kN".
                        If results.AnkerLasten.Count > 0 Then
                            If index < results.AnkerLasten.Count Then
                                ' With both load groups, each value comes from its own list, or
                                ' "0" if that list is empty, and the two are joined: Werk 12.34
                                ' and Baustelle 8 give "12.3 / 8.0". With only Werk set the Werk
                                ' list is used; in every other case the Baustelle list.
                                If .LastfallGruppe_Werk AndAlso .LastfallGruppe_Baustelle Then
                                    If results.AnkerLasten_Werk.Count > 0 Then
                                        W_Lasten = String.Format("{0:F1}", results.AnkerLasten_Werk(index))
                                    Else
                                        W_Lasten = "0"
                                    End If
                                    If results.AnkerLasten_Baustelle.Count > 0 Then
                                        BS_Lasten = String.Format("{0:F1}", results.AnkerLasten_Baustelle(index))
                                    Else
                                        BS_Lasten = "0"
                                    End If
                                    l = W_Lasten & " / " & BS_Lasten
                                ElseIf .LastfallGruppe_Werk Then
                                    l = String.Format("{0:F1}", results.AnkerLasten_Werk(index))
                                Else
                                    l = String.Format("{0:F1}", results.AnkerLasten_Baustelle(index))
                                End If

                            End If
                        End If

                    ElseIf DimTextMode = enDimTextMode.Text Then
                        x = "X" 'x
                        y = "Y" 'y
                        z = "Z" 'z
                        l = ""
                    End If
                    ' Z is shown only when the anchor's dZ is non-zero. Example: index 0 at dX
                    ' 1200, dY 350, dZ 0 in Number mode gives the prefix followed by "1 (1200;350)
                    ' ". Without ShowDescription only the number follows the prefix and dimension
                    ' is empty.
                    If ShowDescription Then
                        If .AnkerLage(index).dZ <> 0 Then
                            text = text + (index + 1).ToString + " (" + x + ";" + y + ";" + z + ") "
                            dimension = l & " kN"
                        Else
                            text = text + (index + 1).ToString + " (" + x + ";" + y + ") "
                            dimension = l & " kN"
                        End If
                    Else
                        text &= (index + 1).ToString
                        dimension = ""
                    End If
                End With

                ' Mirrored labels end Offset.Width left of the anchor: with the default offset and
                ' a measured width of 60 the origin moves to (-68, 8). MoveDescription instead
                ' widens _Offset.Width by the label width before translating, so consecutive
                ' labels drift right: widths of 50 and 50 place them at 58 and then 108.
                If MirrorDescription Then
                    Dim strSize As SizeF = g.MeasureString(text, font, 256, sf)
                    g.TranslateTransform(-Offset.Width - strSize.Width, Offset.Height)
                ElseIf MoveDescription Then
                    Dim strSize As SizeF = g.MeasureString(text, font, 256, sf)
                    _Offset.Width += strSize.Width
                    g.TranslateTransform(Offset.Width, Offset.Height)
                Else
                    g.TranslateTransform(Offset.Width, Offset.Height)
                End If

                ' Mirrors y about the label origin, so the text runs opposite to the symbol's y
                ' direction; the y offsets of the DrawString calls below are measured in this
                ' flipped space.
                g.ScaleTransform(1, -1)

                ' First line: prefix, number and coordinates at the label origin.
                g.DrawString(text, font, brushText, 0, 0, sf)

                ' With both load groups and descriptions on, the Werk and Baustelle loads get
                ' their own lines at 2.25 and 3.75 × Offset.Height (18 and 30 with the default
                ' offset), and the joined dimension text is not drawn; otherwise dimension goes on
                ' a single second line at 2.25 ×.
                If .LastfallGruppe_Werk AndAlso .LastfallGruppe_Baustelle Then
                    If ShowDescription Then
                        g.DrawString(W_Lasten & " kN", font, brushText, 0, CDbl(Offset.Height * 2.25), sf)
                        g.DrawString(BS_Lasten & " kN", font, brushText, 0, CDbl(Offset.Height * 3.75), sf)
                    Else
                        g.DrawString(dimension, font, brushText, 0, CDbl(Offset.Height * 2.25), sf)
                    End If
                Else
                    g.DrawString(dimension, font, brushText, 0, CDbl(Offset.Height * 2.25), sf)
                End If

                ' Restore undoes the translate and flip; the font and string format are created
                ' per call and disposed here.
                g.Restore(state)
                font.Dispose()
                sf.Dispose()
            End If

            ' Reset even when index is -1, so these two flags never carry over from one call to
            ' the next.
            MirrorDescription = False

            ShowDescription = True


        End With


    End Sub

End Class

''' <summary>
''' Same circle and cross geometry as cGraphSymbol_Anchor, but with its own shared pens and
''' settings, an optional filled circle and a label showing the result's HakenHoehe instead of
''' anchor data; it has no Offset, MoveDescription or DimTextMode.
''' </summary>
Public Class cGraphSymbol_AnchorHook
    Inherits cPreviewBase

    Private Const BASETEXTHEIGHT As Integer = 8
    Private Const BASESIZE_RECTSYMBOL As Single = 4
    Public Const BASESIZE_AXE As Single = 14

    Private Const iStep As Integer = 2
    Public Shared penAxe As New Pen(Color.Blue)
    Public Shared penSymbol As New Pen(Color.Blue)
    Public Shared penBasic As New Pen(Color.Blue)
    Public Shared brushSymbol As New SolidBrush(Color.Blue)

    ''' <summary>
    ''' Defaults to step 2: radius 4, axis half-length 14, FontH 8.
    ''' </summary>
    Public Shared SizeValue As Integer = 2

    Public Shared MirrorDescription As Boolean = False
    Public Shared ShowDescription As Boolean = True
    ''' <summary>
    ''' Persistent, unlike the two flags above: once True, every later hook is filled.
    ''' </summary>
    Public Shared FillSymbol As Boolean = False
    Private Shared _BaseSize_Axe As Single = 0

    Public Shared ReadOnly Property AxeLenght() As Single
        Get
            Return _BaseSize_Axe
        End Get
    End Property

    ''' <summary>
    ''' Unlike cGraphSymbol_Anchor.Draw, this does not set penSymbol.Width, so the pen keeps
    ''' whatever width it was given. index only switches the label on; its value is not otherwise
    ''' used.
    ''' </summary>
    Public Shared Sub Draw(Optional index As Integer = -1)
        With MyDataBox.LocalPosition.InputData
            'ersten krpler zeichnen

            Dim results = MyDataBox.LocalPosition.Results

            Dim lSize As Single = 0
            Dim FontH As Integer = 0
            _BaseSize_Axe = 0
            Select Case SizeValue
                Case 0
                    lSize = 0
                    _BaseSize_Axe = 10
                    FontH = BASETEXTHEIGHT * 3 / 4
                Case 1
                    lSize = BASESIZE_RECTSYMBOL * 1 / 2
                    _BaseSize_Axe = 12
                    FontH = BASETEXTHEIGHT * 7 / 8
                Case 2
                    lSize = BASESIZE_RECTSYMBOL * 2 / 2
                    _BaseSize_Axe = BASESIZE_AXE
                    FontH = BASETEXTHEIGHT '* 1'
                Case 3
                    lSize = BASESIZE_RECTSYMBOL * 3 / 2
                    _BaseSize_Axe = 16
                    FontH = BASETEXTHEIGHT * 9 / 8
                Case 4
                    lSize = BASESIZE_RECTSYMBOL * 4 / 2
                    _BaseSize_Axe = 18
                    FontH = BASETEXTHEIGHT * 10 / 8
                Case 5
                    lSize = BASESIZE_RECTSYMBOL * 5 / 2
                    _BaseSize_Axe = 20
                    FontH = BASETEXTHEIGHT * 11 / 8
                Case 6
                    lSize = BASESIZE_RECTSYMBOL * 6 / 2
                    _BaseSize_Axe = 22
                    FontH = BASETEXTHEIGHT * 12 / 8
            End Select

            Dim rect As New Rectangle(-lSize, -lSize, lSize * 2, lSize * 2)
            g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
            ' The fill comes before the outline so the outline stays visible over it.
            If FillSymbol Then g.FillEllipse(brushSymbol, rect)
            g.DrawEllipse(penSymbol, rect)
            g.SmoothingMode = Drawing2D.SmoothingMode.Default

            g.DrawLine(penSymbol, -_BaseSize_Axe, 0, +_BaseSize_Axe, 0)
            g.DrawLine(penSymbol, 0, -_BaseSize_Axe, 0, +_BaseSize_Axe)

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


                ' Fixed label offset of 8 in both directions, independent of SizeValue.
                Dim OffsetRigth As Integer = BASETEXTHEIGHT

                Dim text As String = "H min = "

                ' HakenHoehe is written with one decimal, e.g. 2.46 gives "H min = 2.5".
                Dim h As String = String.Format("{0:F1}", results.HakenHoehe)
                text += h
                ' With descriptions off the text becomes empty, but DrawString is still called.
                If ShowDescription = False Then
                    text = ""
                End If

                ' Mirrored, the text ends 8 left of the hook: a measured width of 40 moves the
                ' origin to (-48, 8).
                If MirrorDescription Then
                    Dim strSize As SizeF = g.MeasureString(text, font, 256, sf)
                    g.TranslateTransform(-OffsetRigth - strSize.Width, OffsetRigth)
                Else
                    g.TranslateTransform(OffsetRigth, OffsetRigth)
                End If

                g.ScaleTransform(1, -1)

                ' Drawn at y 18 (8 × 2.25) in the flipped space, not at the label origin.
                g.DrawString(text, font, brushText, 0, CDbl(OffsetRigth * 2.25), sf)

                g.Restore(state)
                font.Dispose()
                sf.Dispose()
            End If

            ' One-shot reset as in cGraphSymbol_Anchor; FillSymbol is left as it is.
            MirrorDescription = False
            ShowDescription = True


        End With


    End Sub

End Class
