' Draws the top, front and right previews of a sandwich wall built from several layers
' (WandSchichten). Each view shows the layers with their openings, point loads, hanging gear,
' anchors, the centre of gravity and dimension lines. A mouse release in the top or front view
' triggers a recalculation. Draw first calls SetScale, which sums the layer thicknesses into
' GesamtDicke, builds the view's bounding box MyBBox, sets bGesamtMassNoetig and fixes the scale;
' it then draws every layer unselected and draws the selected layer again with filling and
' dimension lines, so the selected layer lies on top. Each layer routine resets the transform,
' centres MyBBox in previewArea, and saves gsBBNull at the box corner and gsNull at the layer's
' y-up origin; the bounding-box dimension lines and null lines drawn afterwards depend on those
' fields. Several routines read layers 0 and 2 directly, and unselected passes swap out
' cDimensionLine.Visible and cPreviewBase.penLine and put them back afterwards.
Imports TPA3.cDiaContent
Imports System.Drawing

Public Class cPreview_WandSandwich
    Inherits cPreview_WandStd


    ''' <summary>
    ''' Set by both SetScale overloads before drawing. It is False when the layers are flagged
    ''' congruent (WandschichtenDeckungsgleich) or when every layer shares layer 0's null offsets,
    ''' length and width. It becomes True as soon as one layer differs. When True, the overall L and
    ''' H bounding-box dimension lines are drawn and SetScale reserves an extra dimension-line gap
    ''' for them.
    ''' </summary>
    Private bGesamtMassNoetig As Boolean = False
    ''' <summary>
    ''' Graphics state at the corner of the centred bounding box, taken before the per-layer shifts.
    ''' Each layer drawing routine saves it, and the dimension-line code of this class restores it
    ''' later. Restore removes the saved state from the graphics stack, so every Restore is followed
    ''' by a new Save; that way the field always holds a usable state for the next dimension line.
    ''' </summary>
    Private gsBBNull As System.Drawing.Drawing2D.GraphicsState


    ''' <summary>
    ''' Computes the on-screen origin for a single element of the given height and length and leaves
    ''' the transform there with y pointing up. The element is centred horizontally, and vertically
    ''' together with the cGraphSymbol_Gehaenge height and the dimension rows: one row per non-empty
    ''' opening plus two more. When that stack is taller than previewArea, the element is pinned to
    ''' the bottom and the Gehaenge symbol is limited instead. gs (after the translation) and gsNull
    ''' (after the flip) are the states later drawing restores.
    ''' </summary>
    Protected Overrides Function SetNullPt(ByRef MyObj As IGeometryBasics, ByVal elemHeight As Single, ByVal elemLength As Single) As System.Drawing.PointF


        Dim NullPtF As New System.Drawing.PointF(cPreviewBase.PreviewAreaOffset.X, cPreviewBase.PreviewAreaOffset.Y)    'Measures

        Dim anzAussp As Integer = 0
        Dim gesamtHoehe As Single

        ' Only openings with non-zero Laenge and Breite count, since only those get their own
        ' dimension-line row; openings sized 40x30, 0x30 and 20x10 give anzAussp = 2.
        For i As Integer = 0 To MyObj.Aussparungen.Count - 1
            If MyObj.Aussparungen(i).Laenge = 0 Or MyObj.Aussparungen(i).Breite = 0 Then Continue For
            anzAussp += 1
        Next


        ' Horizontal centring: with previewArea.Width = 600, elemLength = 200 and s = 2, the
        ' element starts 600/2 - 400/2 = 100 px right of PreviewAreaOffset.X.
        NullPtF.X = NullPtF.X + (cPreviewBase.previewArea.Width / 2 - elemLength * cPreviewBase.s / 2)
        ' Stack height in pixels. The element and the Gehaenge symbol scale with s; the dimension
        ' rows (anzAussp + 2 gaps) do not. With elemHeight 100, TotalHeight 50, s 2, DimLinesGap
        ' 20 and anzAussp 1, the result is 200 + 100 + 60 = 360.
        gesamtHoehe = elemHeight * cPreviewBase.s + cGraphSymbol_Gehaenge.TotalHeight * cPreviewBase.s + cDimensionLine.DimLinesGap * (anzAussp + 2)


        If (gesamtHoehe > cPreviewBase.previewArea.Height) Then

            ' Overflow case: the Gehaenge symbol gets whatever height remains after the element
            ' and the dimension rows, and the element's bottom edge sits just above the dimension
            ' rows at the bottom of the area. With an area height of 300 and the numbers above,
            ' MaxHeight = 300 - (360 - 100) = 40, and the origin goes 300 - 60 = 240 px down.
            cGraphSymbol_Gehaenge.IsExtendingBounds = True
            cGraphSymbol_Gehaenge.MaxHeight = cPreviewBase.previewArea.Height - (gesamtHoehe - cGraphSymbol_Gehaenge.TotalHeight * cPreviewBase.s)

            NullPtF.Y = NullPtF.Y + (cPreviewBase.previewArea.Height - cDimensionLine.DimLinesGap * (anzAussp + 2))
        Else

            cGraphSymbol_Gehaenge.IsExtendingBounds = False
            ' Fitting case: the origin is the element's bottom edge, placed so the whole stack is
            ' centred. With an area height of 400 and the numbers above, the origin is 200 + 100 +
            ' 50 - 30 = 320, so the stack spans 20 to 380 around the middle at 200.
            NullPtF.Y = NullPtF.Y + (cPreviewBase.previewArea.Height / 2 + elemHeight * cPreviewBase.s / 2 + _
                cGraphSymbol_Gehaenge.TotalHeight * cPreviewBase.s / 2 - cDimensionLine.DimLinesGap * (anzAussp + 2) / 2)

        End If

        ' gs keeps the translated origin with y still pointing down; the flip that follows makes
        ' the element's own coordinates y-up, and gsNull keeps that flipped state for later
        ' Restore calls.
        cPreviewBase.g.TranslateTransform(NullPtF.X, NullPtF.Y)
        gs = cPreviewBase.g.Save()




        cPreviewBase.g.ScaleTransform(1, -1)       ' setzt den Null-Punkt links unten
        cPreviewBase.gsNull = cPreviewBase.g.Save()

        Return NullPtF

    End Function

    ''' <summary>
    ''' Paints the current position's sandwich wall in the selected view. Only Wand_Sandwich is
    ''' handled; for any other element type or an unhandled view, the method leaves after drawing
    ''' the view name. The layer routines reset the transform themselves, but the dimension-line and
    ''' null-line routines depend on gsBBNull, MyBBox and GesamtDicke left by the layer calls before
    ''' them, so that order must be kept.
    ''' </summary>
    Public Overrides Sub Draw()
        With cPreviewBase.MyDataBox.LocalPosition.InputData.Geom_WandSandwich

            cPreviewBase.g.ResetTransform()

            DrawViewName()  'View Name

            Dim elmType As cInputData.enElementTyp = cPreviewBase.MyDataBox.LocalPosition.InputData.ElementTyp
            Select Case elmType
                Case cInputData.enElementTyp.Wand_Sandwich
                    ' SetScale also rebuilds MyBBox and bGesamtMassNoetig for this view, and
                    ' returns 0 when there is nothing to draw (empty bounding box or no room
                    ' left); the iso view is drawn even then.
                    If SetScale(elmType, cPreviewBase.ViewType) = 0 AndAlso cPreviewBase.ViewType <> cPreviewBase.enViewType.Iso Then Exit Sub

                    Select Case cPreviewBase.ViewType


                        Case cPreviewBase.enViewType.Top

                            ' First pass: every layer is drawn unselected, without filling or
                            ' dimension lines, so all overlapping outlines are visible before the
                            ' selected layer is drawn over them.
                            For i As Integer = 0 To .WandSchichten.Count - 1
                                Draw_TOP(elmType, i, False)
                            Next

                            'draw selected wall from here
                            Draw_TOP(elmType, .WandSchichten.SelectedIndex, True)
                            ' Layer 0 is drawn once more without filling. Its outline and the
                            ' items only layer 0 draws (hanging gear, ropes, centre of gravity,
                            ' anchors) then end up above the selected layer's filling.
                            Draw_TOP(elmType, 0, False)

                            ' The moving-wall overlay is drawn only while bMoving is set.
                            If Me.bMoving Then Draw_TOP_Moving_Wall(elmType)
                            ' Both routines depend on gsBBNull, MyBBox and
                            ' WandSchichten.GesamtDicke as left by the Draw_TOP calls above.
                            Draw_TOP_BoundingBoxDimLines()
                            Draw_TOP_NullLine()

                        Case cPreviewBase.enViewType.Front
                            ' The selected layer's filling, with its openings cut out, is painted
                            ' first so every layer outline drawn next lies on top of it.
                            Draw_FRONT_FillingOnly(elmType, .WandSchichten.SelectedIndex)

                            'alle Wandplatten zeichnen, ohne DimLines
                            For i As Integer = 0 To .WandSchichten.Count - 1
                                ' Unselected passes use a grey pen and hide dimension lines for
                                ' the duration of the call.
                                Draw_FRONT(elmType, i, False)
                            Next
                            'nochmalige, selektiere Wandplatte mit Masslinien
                            Draw_FRONT(elmType, .WandSchichten.SelectedIndex, True)
                            If Me.bMoving Then Draw_TOP_Moving(elmType)

                            ' The selected index is passed because the overall length line is
                            ' placed below that layer's opening dimension rows.
                            Draw_FRONT_BoundingBoxDimLines(.WandSchichten.SelectedIndex)


                        Case cPreviewBase.enViewType.Right

                            'alle Wandplatten zeichnen, ohne DimLines
                            For i As Integer = 0 To .WandSchichten.Count - 1
                                ' As in the top view: outlines of all layers first, then the
                                ' selected one with filling and dimension lines, then layer 0
                                ' again.
                                Draw_RIGHT(elmType, i, False)
                            Next


                            'nochmalige, selektiere Wandplatte mit Masslinien
                            Draw_RIGHT(elmType, .WandSchichten.SelectedIndex, True)

                            Draw_RIGHT(elmType, 0, False)      'legt selektierte Wand zuoberst, alle anderen untereinandergelegt

                            ' Drawn after the layers because it restores the gsBBNull left by the
                            ' last Draw_RIGHT call.
                            Draw_RIGHT_BoundingBoxDimLines()
                            Draw_RIGHT_NullLine()


                        Case cPreviewBase.enViewType.Iso

                            Draw_ISO(elmType)

                        Case Else
                            Exit Sub
                    End Select
                Case Else
                    Exit Sub
            End Select

            ' Leaves no transform behind for whatever draws on the surface next.
            cPreviewBase.g.ResetTransform()

        End With

    End Sub

    ''' <summary>
    ''' Draws one layer of the top view as a strip BauteilLaenge long and BauteilDicke thick,
    ''' stacked below the previous layers in list order. The strip shows lines where its openings
    ''' cross it and its point loads; layer 0 also shows the hanging gear, centre of gravity and
    ''' anchors once results are valid. With isSelected the strip is filled and dimension lines are
    ''' drawn; otherwise cDimensionLine.Visible is switched off for the call and restored at the
    ''' end. MyBBox must already hold the top bounding box from SetScale.
    ''' </summary>
    Protected Overloads Sub Draw_TOP(ByVal elemType As cInputData.enElementTyp, ByVal wsIndex As Integer, ByVal isSelected As Boolean)
        Dim id As cInputData = cPreviewBase.MyDataBox.LocalPosition.InputData

        Select Case elemType
            Case cInputData.enElementTyp.Wand_Sandwich

                'indem selektierte Wand als letztes gezeichnet wird, kommt diese zuoberst

                Dim DimLineVisibleTemp As Boolean = cDimensionLine.Visible
                ' The saved value is put back at the end of the method, so only the selected pass
                ' draws dimension lines.
                If Not isSelected Then cDimensionLine.Visible = False

                With cPreviewBase.MyDataBox.LocalPosition.InputData.Geom_WandSandwich() 'Element

                    cPreviewBase.g.ResetTransform()

                    Dim laenge As Single = .WandSchichten(wsIndex).BauteilLaenge
                    Dim dicke As Single = .WandSchichten(wsIndex).BauteilDicke
                    Dim nullOffset_X As Single = .WandSchichten(wsIndex).NullOffset_X
                    Dim nullOffset_Y As Single = .WandSchichten(wsIndex).NullOffset_Y
                    Dim aussparungen As cOpeningsList = .WandSchichten(wsIndex).Aussparungen

                    ' The total thickness is recomputed and written back into the data object on
                    ' every call; MyBBox, the bounding-box dimension lines and the null line all
                    ' read it.
                    .WandSchichten.GesamtDicke = 0
                    For i As Integer = 0 To .WandSchichten.Count - 1
                        .WandSchichten.GesamtDicke += .WandSchichten(i).BauteilDicke
                    Next

                    ' Width comes from the top bounding box and height from the summed layer
                    ' thickness, both in model units.
                    Dim BBoxF As New RectangleF(0, 0, MyBBox.Width, .WandSchichten.GesamtDicke)


                    BBoxF.X = BBoxF.X + cPreviewBase.PreviewAreaOffset.X
                    BBoxF.Y = BBoxF.Y + cPreviewBase.PreviewAreaOffset.Y

                    Dim PtF As New PointF(cPreviewBase.PreviewAreaOffset.X, cPreviewBase.PreviewAreaOffset.Y)  'Measures

                    ' Centres the box. An area of 600 x 400, a box of 300 x 22 and s = 1.5 give
                    ' PtF = offset + (300 - 225, 200 - 16.5) = offset + (75, 183.5), which is the
                    ' top-left corner of the box on screen.
                    PtF.X = PtF.X + (cPreviewBase.previewArea.Width / 2 - BBoxF.Width * cPreviewBase.s / 2)
                    PtF.Y = PtF.Y + (cPreviewBase.previewArea.Height / 2 - BBoxF.Height * cPreviewBase.s / 2)


                    cPreviewBase.g.TranslateTransform(PtF.X, PtF.Y)
                    ' gsBBNull is this top-left corner, y down; the layer dimension rows and
                    ' Draw_TOP_BoundingBoxDimLines start from it.
                    gsBBNull = cPreviewBase.g.Save()

                    ' Moves x = 0 from the box's left edge to the common reference point of all
                    ' layers; with MyBBox.Left = -20, the reference lies 20 * s px to the right.
                    cPreviewBase.g.TranslateTransform(-MyBBox.Left * cPreviewBase.s, 0)
                    Dim graphStateTemp As System.Drawing.Drawing2D.GraphicsState = cPreviewBase.g.Save()


                    ' The sum includes the current layer, so after the flip the strip runs from
                    ' the sum of the earlier thicknesses down to this sum, measured from the box's
                    ' top edge. Thicknesses 8, 4 and 10 with wsIndex 1 give sumDicke 12, and the
                    ' strip covers 8 * s to 12 * s; layer 0 is the top strip.
                    Dim sumDicke As Single = 0
                    For i As Integer = 0 To wsIndex
                        sumDicke += .WandSchichten(i).BauteilDicke
                    Next
                    cPreviewBase.g.TranslateTransform(nullOffset_X * cPreviewBase.s, sumDicke * cPreviewBase.s)

                    ' gs holds the layer's corner before the flip. That origin is converted from
                    ' world to page coordinates and reported through FireNullChanged_TOP_Wand.
                    gs = cPreviewBase.g.Save()      'verwendet für BBox
                    Dim aPt() As PointF = New PointF() {New PointF(0, 0)}
                    TransformPoints(cPreviewBase.g, Drawing2D.CoordinateSpace.Page, Drawing2D.CoordinateSpace.World, aPt)
                    FireNullChanged_TOP_Wand(aPt(0))

                    ' From here the layer is drawn y-up; gsNull is the base that every symbol
                    ' below restores before moving to its own position.
                    cPreviewBase.g.ScaleTransform(1, -1)       ' setzt den Null-Punkt links unten
                    cPreviewBase.gsNull = cPreviewBase.g.Save()

                    Dim rectF_Wall As New RectangleF(0, 0, laenge * cPreviewBase.s, dicke * cPreviewBase.s)

                    ' Only the selected pass fills, and the layers drawn after it lie over the
                    ' filling.
                    If isSelected Then cPreviewBase.g.FillRectangle(cPreviewBase.brushFilling, rectF_Wall)
                    cPreviewBase.g.DrawRectangle(cPreviewBase.penLine, rectF_Wall.X, rectF_Wall.Y, rectF_Wall.Width, rectF_Wall.Height)

                    Dim whiteBrush As New SolidBrush(Color.White)
                    'direkt die Outlines des Bauteils und alle Aussparungen zeichnen
                    Dim dashPatternDef As Single() = New Single(3) {}

                    dashPatternDef(0) = 4
                    dashPatternDef(1) = 2
                    dashPatternDef(2) = 4
                    dashPatternDef(3) = 2

                    For i As Integer = 0 To .WandSchichten(wsIndex).Aussparungen.Count - 1

                        ' In plan view an opening shows as two lines across the strip, at dX and
                        ' at dX + Laenge. When dY + Breite equals BauteilBreite, a solid pen is
                        ' used instead of the dashed one.
                        If Not (.WandSchichten(wsIndex).Aussparungen(i).dY + .WandSchichten(wsIndex).Aussparungen(i).Breite = .WandSchichten(wsIndex).BauteilBreite) Then
                            ' es sei den, die unterste Kante der Aussparung ist gleich die Unterkante der Platte, dann soll die Linea Durchgezogen sein
                            cPreviewBase.penLine.DashPattern = dashPatternDef
                        Else
                            cPreviewBase.penLine.DashStyle = Drawing2D.DashStyle.Solid
                        End If

                        ' Example: dX = 50, Laenge = 30 and s = 2 put the lines at x = 100 and x =
                        ' 160, each running across the full thickness.
                        ptStart.X = .WandSchichten(wsIndex).Aussparungen(i).dX * cPreviewBase.s
                        ptStart.Y = 0
                        ptEnd.X = ptStart.X
                        ptEnd.Y = dicke * cPreviewBase.s
                        cPreviewBase.g.DrawLine(cPreviewBase.penLine, ptStart, ptEnd)

                        ' und die gegenseitige Seite Aussparung auch zeichnen... die Oberkannte der Platte ist immer durchgehend, der Rest Gestrichelt
                        ptStart.X = (.WandSchichten(wsIndex).Aussparungen(i).dX + .WandSchichten(wsIndex).Aussparungen(i).Laenge) * cPreviewBase.s
                        ptStart.Y = 0
                        ptEnd.X = ptStart.X
                        ptEnd.Y = dicke * cPreviewBase.s
                        cPreviewBase.g.DrawLine(cPreviewBase.penLine, ptStart, ptEnd)

                        ' The shared pen is set back to solid so later outlines drawn with
                        ' cPreviewBase.penLine are not dashed.
                        cPreviewBase.penLine.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid

                    Next


                    If wsIndex = 1 Then
                        'in der grossen Aussparung (durchgehend) keine Puntlasten in der INnen- und Aussenschicht der Platte zeichnen

                    Else
                        'Draw PointLoad
                        With id.Geom_WandSandwich.WandSchichten(wsIndex).Punktlasten
                            ' Each load is placed at its dX, dY relative to the layer's corner;
                            ' restoring gsNull first and saving it again keeps the translations
                            ' from adding up from one load to the next.
                            For i As Integer = 0 To .Count - 1
                                cPreviewBase.g.Restore(cPreviewBase.gsNull)
                                cPreviewBase.gsNull = cPreviewBase.g.Save()
                                cPreviewBase.g.TranslateTransform(.Item(i).dX * cPreviewBase.s, .Item(i).dY * cPreviewBase.s)

                                cGraphSymbol_PointLoad.penAxe = penPointLoadAxe
                                cGraphSymbol_PointLoad.penSymbol = penPointLoadSymbol
                                cGraphSymbol_PointLoad.brushSymbol = brushPointLoadSymbol
                                cGraphSymbol_PointLoad.DrawInWallLayer(wsIndex, i)

                                ' The selection marker is shown only for the selected load, and
                                ' only while the "tpGewicht" data section is active.
                                If i = .SelectedIndex AndAlso cPreviewBase.DataSectionName = "tpGewicht" Then
                                    cGraphSymbol_ItemSelection.Draw(New SizeF(cGraphSymbol_PointLoad.AxeLenght, cGraphSymbol_PointLoad.AxeLenght))
                                End If

                            Next
                        End With

                    End If


                    ' Only layer 0 draws the items that belong to the whole element, and only when
                    ' the results are valid; in the top view this happens twice, the second time
                    ' above the selected layer.
                    If wsIndex = 0 Then


                        If cPreviewBase.MyDataBox.LocalPosition.Results.IsValid Then

                            ' Traverse and DoppelTraverse each have their own symbol; the other
                            ' hanging types draw only the ropes below.
                            If id.GehaengeTyp = cInputData.enGehaengeTyp.Traverse Then
                                'Gehaenge
                                cPreviewBase.g.Restore(cPreviewBase.gsNull)
                                cPreviewBase.gsNull = cPreviewBase.g.Save()
                                cGraphSymbol_Traverse.Draw(cPreviewBase.s, cPreviewBase.enViewType.Top)

                            ElseIf id.GehaengeTyp = cInputData.enGehaengeTyp.DoppelTraverse Then
                                'Gehaenge
                                cPreviewBase.g.Restore(cPreviewBase.gsNull)
                                cPreviewBase.gsNull = cPreviewBase.g.Save()
                                cGraphSymbol_DoppelTraverse.Draw(cPreviewBase.s)
                            End If

                            cPreviewBase.g.Restore(cPreviewBase.gsNull)
                            cPreviewBase.gsNull = cPreviewBase.g.Save()
                            ' Ropes are drawn for every hanging type once results are valid.
                            cGraphSymbol_Seilen.Draw(cPreviewBase.s)


                            Dim res As cResults = cPreviewBase.MyDataBox.LocalPosition.Results
                            Dim w As cWall = cPreviewBase.MyDataBox.LocalPosition.InputData.Geom_WandSandwich.WandSchichten(wsIndex)

                            'Heavines Center der Wallplate
                            cPreviewBase.g.Restore(cPreviewBase.gsNull)
                            cPreviewBase.gsNull = cPreviewBase.g.Save()
                            ' Centre of gravity relative to layer 0's corner: x = Schwerpunkt.X -
                            ' NullOffset_X and y = BauteilDicke - Schwerpunkt.Y in the y-up
                            ' system. Schwerpunkt (120, 5), NullOffset_X 20, BauteilDicke 8 and s
                            ' 2 put the symbol at (200, 6).
                            cPreviewBase.g.TranslateTransform((res.Schwerpunkt.X * cPreviewBase.s) - w.NullOffset_X * cPreviewBase.s, (w.BauteilDicke * cPreviewBase.s) - res.Schwerpunkt.Y * cPreviewBase.s)
                            cGraphSymbol_HeavinessCenter.Draw(0)

                            res = Nothing

                            ' The flag stays True when every anchor has dX = 0 and dY = 0, and
                            ' also when the list is empty; in both cases no anchor is drawn.
                            Dim allAnkersAreIdentical As Boolean = True
                            With cPreviewBase.MyDataBox.LocalPosition.InputData
                                For i As Integer = 0 To .AnkerLage.Count - 1
                                    If Not (.AnkerLage(i).dX = 0 AndAlso .AnkerLage(i).dY = 0) Then
                                        allAnkersAreIdentical = False
                                        Exit For
                                    End If
                                Next
                            End With


                            If Not allAnkersAreIdentical Then
                                With cPreviewBase.MyDataBox.LocalPosition.InputData
                                    'Draw Anker
                                    For i As Integer = 0 To .AnkerLage.Count - 1
                                        cPreviewBase.g.Restore(cPreviewBase.gsNull)
                                        cPreviewBase.gsNull = cPreviewBase.g.Save()

                                        cPreviewBase.g.TranslateTransform(.AnkerLage(i).dX * cPreviewBase.s, .AnkerLage(i).dY * cPreviewBase.s)

                                        ' Valid and invalid anchors get different pens and
                                        ' brushes, which are set on the shared symbol before each
                                        ' Draw.
                                        If .AnkerLage(i).Valid Then
                                            cGraphSymbol_Anchor.penAxe = penAnkerAxeValid
                                            cGraphSymbol_Anchor.penSymbol = penAnkerSymbolValid
                                            cGraphSymbol_Anchor.brushSymbol = brushAnkerValid
                                        Else
                                            cGraphSymbol_Anchor.penAxe = penAnkerAxeInvalid
                                            cGraphSymbol_Anchor.penSymbol = penAnkerSymbolInvalid
                                            cGraphSymbol_Anchor.brushSymbol = brushAnkerInvalid
                                        End If

                                        cGraphSymbol_Anchor.Draw(i)

                                        If .AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.manuell AndAlso _
                                                i = .AnkerLage.SelectedIndex AndAlso _
                                                cPreviewBase.DataSectionName = "tpAnkerAnordnung" Then  'selektierten Anker anzeigen, wenn diese manuell so gesetzt wurde

                                            cGraphSymbol_ItemSelection.Draw(New SizeF(cGraphSymbol_Anchor.AxeLenght, cGraphSymbol_Anchor.AxeLenght))
                                        End If
                                    Next
                                End With
                            End If

                            ' Ends with the transform back at layer 0's flipped origin, and with
                            ' both gsNull and gs saved from that state.
                            cPreviewBase.g.ResetTransform()

                            'zurücksetzen der gs und gsNull
                            cPreviewBase.g.Restore(cPreviewBase.gsNull)
                            cPreviewBase.gsNull = cPreviewBase.g.Save()
                            gs = cPreviewBase.g.Save()


                        End If
                    End If

                    ' True only on the selected pass, and only if dimension lines are switched on
                    ' globally.
                    If cDimensionLine.Visible Then
                        ' Draw all DimLines

                        Dim location As Single
                        Dim idd As cInputData = cPreviewBase.MyDataBox.LocalPosition.InputData

                        'Ausparung 

                        'Draw all Aussparungen dimLines
                        Dim i3 As Integer = 0
                        ' Each non-empty opening gets its own row, stacked upward above the box at
                        ' i3 gaps; each row chains dX, Laenge and the rest of the layer. With
                        ' laenge 300, dX 50 and Laenge 80, the parts are 50, 80 and 170. Labels
                        ' use i + 1, so they keep the list number even when empty openings before
                        ' them are skipped.
                        For i As Integer = 0 To aussparungen.Count - 1

                            If aussparungen(i).Laenge = 0 Or aussparungen(i).Breite = 0 Then Continue For

                            i3 += 1
                            cPreviewBase.g.Restore(gsBBNull)
                            gsBBNull = cPreviewBase.g.Save()
                            ' Each row starts at the layer's own left end, (NullOffset_X -
                            ' MyBBox.Left) * s from the box edge.
                            cPreviewBase.g.TranslateTransform((-MyBBox.Left + nullOffset_X) * cPreviewBase.s, -cDimensionLine.DimLinesGap * (i3))

                            If Not aussparungen(i).dX = 0 Then cDimensionLine.Draw(aussparungen(i).dX, " dX" & (i + 1).ToString & " ")
                            cPreviewBase.g.TranslateTransform(aussparungen(i).dX * cPreviewBase.s, 0)
                            If Not aussparungen(i).Laenge = 0 Then cDimensionLine.Draw(aussparungen(i).Laenge, " L" & (i + 1).ToString & " ")
                            cPreviewBase.g.TranslateTransform(aussparungen(i).Laenge * cPreviewBase.s, 0)

                            location = laenge - aussparungen(i).dX - aussparungen(i).Laenge
                            ' The remainder is left out when the opening reaches the layer's end
                            ' (remainder 0) or when dX + Laenge is 0.
                            If location <> 0 AndAlso location <> laenge Then cDimensionLine.Draw(location, "")

                        Next

                        'Laenge der Aussparung
                        cPreviewBase.g.Restore(gsBBNull)
                        gsBBNull = cPreviewBase.g.Save()


                        ' The layer length row lies one gap below the box.
                        cPreviewBase.g.TranslateTransform(0, .WandSchichten.GesamtDicke * cPreviewBase.s + cDimensionLine.DimLinesGap)

                        ' Chain: the gap from the box's left edge to the layer start, then the
                        ' layer length labelled LS with its 1-based index, then the rest up to the
                        ' box's right edge. MyBBox Left -20, Width 340, NullOffset_X 0 and laenge
                        ' 300 give parts of 20, 300 and 20.
                        location = Math.Abs(nullOffset_X - MyBBox.Left)
                        If location <> 0 Then cDimensionLine.Draw(location, "")
                        cPreviewBase.g.TranslateTransform(location * cPreviewBase.s, 0)


                        If laenge <> 0 Then cDimensionLine.Draw(laenge, " LS" & (wsIndex + 1).ToString)
                        cPreviewBase.g.TranslateTransform(laenge * cPreviewBase.s, 0)

                        location = MyBBox.Width - laenge - Math.Abs(nullOffset_X - MyBBox.Left)
                        If location <> 0 Then cDimensionLine.Draw(location, "")


                        ' The anchor row sits two gaps below the box when the layers are flagged
                        ' congruent, otherwise three. The three-gap case leaves the second row for
                        ' the overall L line that Draw_TOP_BoundingBoxDimLines draws when
                        ' bGesamtMassNoetig is set.
                        Dim bBPosZeroLineY As Integer
                        If .WandSchichten.WandschichtenDeckungsgleich Then
                            bBPosZeroLineY = cDimensionLine.DimLinesGap * 2
                        Else
                            bBPosZeroLineY = cDimensionLine.DimLinesGap * 3
                        End If

                        Dim dimLength As Single
                        ' Start of the anchor chain measured from the box's left edge, read from
                        ' layers 0 and 2, so at least three layers are required here. Offsets of
                        ' 10 and 5 give 10; 0 and -15 give 15; -5 and 0 give 0.
                        If .WandSchichten(0).NullOffset_X > 0 AndAlso .WandSchichten(2).NullOffset_X > 0 Then
                            dimLength = .WandSchichten(0).NullOffset_X
                        Else
                            If .WandSchichten(0).NullOffset_X > .WandSchichten(2).NullOffset_X Then
                                dimLength = Math.Abs(.WandSchichten(0).NullOffset_X - .WandSchichten(2).NullOffset_X)
                            Else
                                dimLength = 0
                            End If
                        End If


                        'Distanz der Tragrahmen-Schnapper zur Null-Pos der Wallplate (Höhe)
                        If idd.AnkerAnzahl = 2 AndAlso Not .WandSchichten(0).BauteilLaenge = 0 Then

                            cPreviewBase.g.Restore(gsBBNull)
                            gsBBNull = cPreviewBase.g.Save()
                            cPreviewBase.g.TranslateTransform(dimLength * cPreviewBase.s, .WandSchichten.GesamtDicke * cPreviewBase.s + bBPosZeroLineY)
                            cDimensionLine.Draw(idd.AnkerLage(0).dX, " <A1x ")

                            cPreviewBase.g.Restore(gsBBNull)
                            gsBBNull = cPreviewBase.g.Save()
                            cPreviewBase.g.TranslateTransform(dimLength * cPreviewBase.s + idd.AnkerLage(0).dX * cPreviewBase.s, .WandSchichten.GesamtDicke * cPreviewBase.s + bBPosZeroLineY)
                            cDimensionLine.Draw(idd.AnkerLage(1).dX - idd.AnkerLage(0).dX, " A1x<>A2x ")

                            cPreviewBase.g.Restore(gsBBNull)
                            gsBBNull = cPreviewBase.g.Save()
                            cPreviewBase.g.TranslateTransform(dimLength * cPreviewBase.s + idd.AnkerLage(1).dX * cPreviewBase.s, .WandSchichten.GesamtDicke * cPreviewBase.s + bBPosZeroLineY)
                            cDimensionLine.Draw(.WandSchichten(0).BauteilLaenge - idd.AnkerLage(1).dX, " A2x> ")
                        End If
                    End If
                End With

                ' Puts back the global dimension-line switch that was hidden for unselected
                ' passes.
                If Not isSelected Then cDimensionLine.Visible = DimLineVisibleTemp

                cPreviewBase.g.ResetTransform()

        End Select


    End Sub


    ''' <summary>
    ''' Outlines the top bounding box in magenta, with the origin at the box's bottom-left corner (y
    ''' flipped), and leaves gs and gsNull at that corner. GesamtDicke is recomputed first because
    ''' the box height depends on it.
    ''' </summary>
    Private Sub Draw_TOP_BoundingBox()

        With cPreviewBase.MyDataBox.LocalPosition.InputData.Geom_WandSandwich


            .WandSchichten.GesamtDicke = 0


            For i As Integer = 0 To .WandSchichten.Count - 1
                .WandSchichten.GesamtDicke += .WandSchichten(i).BauteilDicke
            Next


            Dim BBoxF As New RectangleF(0, 0, MyBBox.Width, .WandSchichten.GesamtDicke)


            BBoxF.X = BBoxF.X + cPreviewBase.PreviewAreaOffset.X
            BBoxF.Y = BBoxF.Y + cPreviewBase.PreviewAreaOffset.Y

            Dim PtF As New PointF(cPreviewBase.PreviewAreaOffset.X, cPreviewBase.PreviewAreaOffset.Y)  'Measures

            PtF.X = PtF.X + (cPreviewBase.previewArea.Width / 2 - BBoxF.Width * cPreviewBase.s / 2)
            PtF.Y = PtF.Y + (cPreviewBase.previewArea.Height / 2 + BBoxF.Height * cPreviewBase.s / 2)

            cPreviewBase.g.TranslateTransform(PtF.X, PtF.Y)

            gs = cPreviewBase.g.Save()      'verwendet für BBox
            cPreviewBase.g.ScaleTransform(1, -1)       ' setzt den Null-Punkt links unten
            cPreviewBase.gsNull = cPreviewBase.g.Save()


            Dim rectF As New RectangleF(0, 0, BBoxF.Width * cPreviewBase.s, BBoxF.Height * cPreviewBase.s)

            cPreviewBase.g.DrawRectangle(New System.Drawing.Pen(System.Drawing.Color.Magenta), rectF.X, rectF.Y, rectF.Width, rectF.Height)

        End With
    End Sub


    ''' <summary>
    ''' Overall dimensions for the top view, drawn from gsBBNull. The bounding-box length L goes two
    ''' gaps below the box, only when bGesamtMassNoetig is set; the total thickness D goes on the
    ''' left.
    ''' </summary>
    Protected Sub Draw_TOP_BoundingBoxDimLines()

        If Not cDimensionLine.Visible Then Exit Sub


        Dim gesamtdicke As Single = cPreviewBase.MyDataBox.LocalPosition.InputData.Geom_WandSandwich.WandSchichten.GesamtDicke
        If bGesamtMassNoetig Then

            cPreviewBase.g.Restore(gsBBNull)
            gsBBNull = cPreviewBase.g.Save()
            cPreviewBase.g.TranslateTransform(0, gesamtdicke * cPreviewBase.s + cDimensionLine.DimLinesGap * 2)  'BBoxDimLineY_TOP_Bottom
            If Not MyBBox.Width = 0 Then cDimensionLine.Draw(MyBBox.Width, " L ")
        End If

        cPreviewBase.g.Restore(gsBBNull)
        gsBBNull = cPreviewBase.g.Save()
        ' After the -90° rotation, local x points up the screen and local y points right. The
        ' translation therefore moves the start to the box's bottom edge and one gap to its left,
        ' and D runs upward along the left side.
        cPreviewBase.g.RotateTransform(-90)
        cPreviewBase.g.TranslateTransform(-gesamtdicke * cPreviewBase.s, -cDimensionLine.DimLinesGap)  'BBoxDimLineY_TOP_Bottom

        If Not gesamtdicke = 0 Then cDimensionLine.Draw(gesamtdicke, " D ")


    End Sub
    ''' <summary>
    ''' Draws the red dash-dot reference line at the layers' x = 0, using the same centring as
    ''' Draw_TOP so it lines up with the strips. It extends 0.75 gap above and below the box; with a
    ''' height of 22, s 2 and a gap of 20, it runs from -15 to 44 + 15 = 59.
    ''' </summary>
    Private Sub Draw_TOP_NullLine()

        cPreviewBase.g.ResetTransform()

        Dim gesamtdicke As Single = cPreviewBase.MyDataBox.LocalPosition.InputData.Geom_WandSandwich.WandSchichten.GesamtDicke
        Dim BBoxF As New RectangleF(0, 0, MyBBox.Width, gesamtdicke)

        BBoxF.X = BBoxF.X + cPreviewBase.PreviewAreaOffset.X
        BBoxF.Y = BBoxF.Y + cPreviewBase.PreviewAreaOffset.Y


        Dim PtF As New PointF(cPreviewBase.PreviewAreaOffset.X, cPreviewBase.PreviewAreaOffset.Y)  'Measures

        PtF.X = PtF.X + (cPreviewBase.previewArea.Width / 2 - MyBBox.Width / 2 * cPreviewBase.s)
        PtF.Y = PtF.Y + (cPreviewBase.previewArea.Height / 2 - BBoxF.Height / 2 * cPreviewBase.s)

        cPreviewBase.g.TranslateTransform(PtF.X, PtF.Y)

        'Nullinie
        cPreviewBase.g.TranslateTransform(-MyBBox.Left * cPreviewBase.s, 0)


        Dim dashPatternDef As Single() = New Single(3) {}

        ' Long dash 16, gap 2, dot 1, gap 2.
        dashPatternDef(0) = 16
        dashPatternDef(1) = 2
        dashPatternDef(2) = 1
        dashPatternDef(3) = 2


        Dim penNull As New System.Drawing.Pen(System.Drawing.Color.Red)

        penNull.DashPattern = dashPatternDef

        ptStart.X = 0
        ptStart.Y = -cDimensionLine.DimLinesGap * 0.75
        ptEnd.X = ptStart.X
        ptEnd.Y = ptStart.Y + ((BBoxF.Height * cPreviewBase.s) + (cDimensionLine.DimLinesGap * 1.5))
        cPreviewBase.g.DrawLine(penNull, ptStart, ptEnd)

        penNull.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        ' The pen is local to this method and disposed here.
        penNull.Dispose()

        cPreviewBase.g.ResetTransform()

    End Sub

    ''' <summary>
    ''' Paints only the filling of one front-view layer, leaving the openings empty, at exactly the
    ''' position Draw_FRONT uses, so the outlines drawn afterwards sit on it. The positioning block
    ''' (opening count, adjustYmid, overflow test) matches Draw_FRONT and has to be changed in both
    ''' places together.
    ''' </summary>
    Protected Sub Draw_FRONT_FillingOnly(ByVal elemType As cInputData.enElementTyp, ByVal wsIndex As Integer)
        'wird dazu verwendet, dass der Füllgrad einer Wallplatte in der Front- Top-Ansichten gross im Hintergrund erscheint zu einer Wallplatte

        Select Case elemType
            Case cInputData.enElementTyp.Wand_Sandwich

                With cPreviewBase.MyDataBox.LocalPosition.InputData.Geom_WandSandwich()


                    cPreviewBase.g.ResetTransform()

                    Dim breite As Single = .WandSchichten(wsIndex).BauteilBreite
                    Dim laenge As Single = .WandSchichten(wsIndex).BauteilLaenge
                    Dim nullOffset_X As Single = .WandSchichten(wsIndex).NullOffset_X
                    Dim nullOffset_Y As Single = .WandSchichten(wsIndex).NullOffset_Y

                    Dim adjustPt As New PointF(cPreviewBase.PreviewAreaOffset.X, cPreviewBase.PreviewAreaOffset.Y)

                    'Höhe berechnen der anzuzeigenden Aussparungen
                    Dim AnzahlAussparungenInSchicht As Integer = 0
                    ' Largest number of non-empty openings in any single layer; that many
                    ' dimension rows are reserved below the element. Layers with 2, 0 and 3 such
                    ' openings give 3.
                    Dim max As Integer = 0
                    For i As Integer = 0 To .WandSchichten.Count - 1
                        For Each Aussparung As cOpening In .WandSchichten(i).Aussparungen
                            If Aussparung.Laenge = 0 Or Aussparung.Breite = 0 Then Continue For
                            AnzahlAussparungenInSchicht += 1
                        Next
                        max = Math.Max(max, AnzahlAussparungenInSchicht)
                        AnzahlAussparungenInSchicht = 0
                    Next i

                    'auf höchster Schicht bauend
                    Dim anzAussp_Front As Integer = max



                    ' Horizontal centring of the whole front bounding box.
                    adjustPt.X += cPreviewBase.previewArea.Width / 2 - MyBBox.Width * cPreviewBase.s / 2

                    Dim adjustYmid As Single


                    ' adjustYmid is how far layer 2's NullOffset_Y lies above layer 0's, or 0 when
                    ' layer 0 is higher; offsets of 0 and 30 give 30. The stack height is reduced
                    ' by that amount and the origin moves up by half of it. Layer index 2 is read,
                    ' so at least three layers are required.
                    If .WandSchichten(0).NullOffset_Y > .WandSchichten(2).NullOffset_Y Then
                        adjustYmid = 0
                    Else
                        adjustYmid = Math.Abs(.WandSchichten(2).NullOffset_Y - .WandSchichten(0).NullOffset_Y)
                    End If

                    ' Pixel height of everything stacked in this view: the bounding box, the
                    ' hanging symbol, and two dimension gaps plus one per opening row, minus
                    ' adjustYmid.
                    Dim totalGehaengeHoehe As Single = MyBBox.Height * cPreviewBase.s + cGraphSymbol_Gehaenge.TotalHeight * cPreviewBase.s + 2 * cDimensionLine.DimLinesGap + cDimensionLine.DimLinesGap * anzAussp_Front - adjustYmid * cPreviewBase.s
                    'Gesamthöhe vom Element in einer Ansicht (Hoehe vom X-Träger wird noch nicht berücksichteigt)

                    If totalGehaengeHoehe > cPreviewBase.previewArea.Height Then
                        'Element höher als dargestellte Höhe (Tragrahmen ist Object ganz oben, das Element am Unteren rand)

                        cGraphSymbol_Gehaenge.IsExtendingBounds = True
                        ' Taller than the area: the hanging symbol gets the height that remains,
                        ' and the box's bottom edge sits just above the dimension rows at the
                        ' bottom of the area.
                        cGraphSymbol_Gehaenge.MaxHeight = cPreviewBase.previewArea.Height - (totalGehaengeHoehe - cGraphSymbol_Gehaenge.TotalHeight * cPreviewBase.s)
                        adjustPt.Y += (cPreviewBase.previewArea.Height - (2 * cDimensionLine.DimLinesGap + cDimensionLine.DimLinesGap * anzAussp_Front))   'ist der ElementHoehe grösser als der gezeigte Bereich, muss Position nicht verschoben werden
                    Else

                        cGraphSymbol_Gehaenge.IsExtendingBounds = False
                        ' Fits: adjustPt.Y becomes the box's bottom edge, placed so the whole
                        ' stack is centred, as in SetNullPt.
                        adjustPt.Y += cPreviewBase.previewArea.Height / 2 + MyBBox.Height * cPreviewBase.s / 2 + cGraphSymbol_Gehaenge.TotalHeight * cPreviewBase.s / 2 - (2 * cDimensionLine.DimLinesGap + cDimensionLine.DimLinesGap * anzAussp_Front) / 2 - adjustYmid * cPreviewBase.s / 2
                    End If

                    cPreviewBase.g.TranslateTransform(adjustPt.X, adjustPt.Y)

                    ' MyBBox.Top, the box's lowest coordinate, sits at adjustPt, so moving by Top
                    ' * s reaches coordinate 0; the next step, -NullOffset_Y * s, moves up to the
                    ' layer's bottom edge. With Top -10 and s 2, the first step moves 20 px up.
                    cPreviewBase.g.TranslateTransform(-MyBBox.Left * cPreviewBase.s, MyBBox.Top * cPreviewBase.s)

                    cPreviewBase.g.TranslateTransform(nullOffset_X * cPreviewBase.s, -nullOffset_Y * cPreviewBase.s)

                    gs = cPreviewBase.g.Save()      'verwendet für BBox
                    cPreviewBase.g.ScaleTransform(1, -1)       ' setzt den Null-Punkt links unten
                    cPreviewBase.gsNull = cPreviewBase.g.Save()

                    Dim aussparungen As Object = .WandSchichten(wsIndex).Aussparungen
                    Dim whiteBrush As New SolidBrush(Color.White)

                    ' Each opening is removed from the clip so the fill below skips it; ResetClip
                    ' afterwards lets later drawing cover the whole surface again.
                    For i As Integer = 0 To aussparungen.Count - 1
                        Dim rectF As New RectangleF(aussparungen(i).dX * cPreviewBase.s, aussparungen(i).dY * cPreviewBase.s, aussparungen(i).Laenge * cPreviewBase.s, aussparungen(i).Breite * cPreviewBase.s)
                        Dim myRegion As Region = New Region(rectF)
                        cPreviewBase.g.ExcludeClip(myRegion)
                        myRegion.Dispose()
                    Next


                    Dim rectF_Filling As New RectangleF(0, 0, laenge * cPreviewBase.s, breite * cPreviewBase.s)
                    cPreviewBase.g.FillRectangle(cPreviewBase.brushFilling, rectF_Filling)

                    cPreviewBase.g.ResetClip()

                End With

                cPreviewBase.g.ResetTransform()

            Case Else
                'do nothing
        End Select

    End Sub


    ''' <summary>
    ''' Draws one front-view layer: its outline (BauteilLaenge by BauteilBreite) and its opening
    ''' rectangles at the layer's null offsets. The selected pass adds the null point symbol, the
    ''' opening selection marker and the dimension lines. Unselected passes use a grey pen that
    ''' replaces cPreviewBase.penLine for the call and is disposed when the original pen is put
    ''' back. Layer 0 with valid results also draws the centre of gravity, the hangers and the
    ''' hanging gear.
    ''' </summary>
    Protected Overloads Sub Draw_FRONT(ByVal elemType As cInputData.enElementTyp, ByVal wsIndex As Integer, ByVal isSelected As Boolean)

        Select Case elemType
            Case cInputData.enElementTyp.Wand_Sandwich

                Dim DimLineVisibleTemp As Boolean = cDimensionLine.Visible
                Dim penTemp As System.Drawing.Pen = cPreviewBase.penLine

                If Not isSelected Then
                    cDimensionLine.Visible = False
                    cPreviewBase.penLine = New System.Drawing.Pen(System.Drawing.Color.FromArgb(165, 165, 165))
                End If

                With cPreviewBase.MyDataBox.LocalPosition.InputData.Geom_WandSandwich()


                    cPreviewBase.g.ResetTransform()

                    Dim breite As Single = .WandSchichten(wsIndex).BauteilBreite
                    Dim laenge As Single = .WandSchichten(wsIndex).BauteilLaenge
                    Dim nullOffset_X As Single = .WandSchichten(wsIndex).NullOffset_X
                    Dim nullOffset_Y As Single = .WandSchichten(wsIndex).NullOffset_Y


                    Dim adjustPt As New PointF(cPreviewBase.PreviewAreaOffset.X, cPreviewBase.PreviewAreaOffset.Y)

                    'Höhe berechnen der anzuzeigenden Aussparungen
                    Dim AnzahlAussparungenInSchicht As Integer = 0
                    Dim max As Integer = 0
                    For i As Integer = 0 To .WandSchichten.Count - 1
                        For Each Aussparung As cOpening In .WandSchichten(i).Aussparungen
                            If Aussparung.Laenge = 0 Or Aussparung.Breite = 0 Then Continue For
                            AnzahlAussparungenInSchicht += 1
                        Next
                        max = Math.Max(max, AnzahlAussparungenInSchicht)
                        AnzahlAussparungenInSchicht = 0
                    Next i


                    'auf höchster Schicht bauend
                    Dim anzAussp_Front As Integer = max


                    adjustPt.X += cPreviewBase.previewArea.Width / 2 - MyBBox.Width * cPreviewBase.s / 2


                    Dim adjustYmid As Single
                    If .WandSchichten(0).NullOffset_Y > .WandSchichten(2).NullOffset_Y Then
                        adjustYmid = 0
                    Else
                        adjustYmid = Math.Abs(.WandSchichten(2).NullOffset_Y - .WandSchichten(0).NullOffset_Y)
                    End If

                    Dim totalGehaengeHoehe As Single = MyBBox.Height * cPreviewBase.s + cGraphSymbol_Gehaenge.TotalHeight * cPreviewBase.s + 2 * cDimensionLine.DimLinesGap + cDimensionLine.DimLinesGap * anzAussp_Front - adjustYmid * cPreviewBase.s
                    'Gesamthöhe vom Element in einer Ansicht (Hoehe vom X-Träger wird noch nicht berücksichteigt)

                    If totalGehaengeHoehe > cPreviewBase.previewArea.Height Then
                        'Element höher als dargestellte Höhe (Tragrahmen ist Object ganz oben, das Element am Untern rand)

                        cGraphSymbol_Gehaenge.IsExtendingBounds = True
                        cGraphSymbol_Gehaenge.MaxHeight = cPreviewBase.previewArea.Height - (totalGehaengeHoehe - cGraphSymbol_Gehaenge.TotalHeight * cPreviewBase.s)
                        adjustPt.Y += (cPreviewBase.previewArea.Height - (2 * cDimensionLine.DimLinesGap + cDimensionLine.DimLinesGap * anzAussp_Front))   'ist der ElementHoehe grösser als der gezeigte Bereich, muss Position nicht verschoben werden
                    Else

                        cGraphSymbol_Gehaenge.IsExtendingBounds = False
                        adjustPt.Y += cPreviewBase.previewArea.Height / 2 + MyBBox.Height * cPreviewBase.s / 2 + cGraphSymbol_Gehaenge.TotalHeight * cPreviewBase.s / 2 - (2 * cDimensionLine.DimLinesGap + cDimensionLine.DimLinesGap * anzAussp_Front) / 2 - adjustYmid * cPreviewBase.s / 2
                    End If

                    cPreviewBase.g.TranslateTransform(adjustPt.X, adjustPt.Y)

                    ' gsBBNull is the box's bottom-left corner with y pointing down; every
                    ' dimension line of this view starts from it.
                    gsBBNull = cPreviewBase.g.Save()

                    cPreviewBase.g.TranslateTransform(-MyBBox.Left * cPreviewBase.s, MyBBox.Top * cPreviewBase.s)
                    ' The null point symbol marks coordinate 0, which all layers share; it is
                    ' drawn only on the selected pass.
                    If isSelected Then cNullPointSymbol.Draw()

                    cPreviewBase.g.TranslateTransform(nullOffset_X * cPreviewBase.s, -nullOffset_Y * cPreviewBase.s)

                    gs = cPreviewBase.g.Save()      'verwendet für BBox

                    ' The page coordinates of the layer's corner are passed to
                    ' FireNullChanged_TOP_Platte.
                    Dim aPt() As PointF = New PointF() {New PointF(0, 0)}
                    TransformPoints(cPreviewBase.g, Drawing2D.CoordinateSpace.Page, Drawing2D.CoordinateSpace.World, aPt)
                    FireNullChanged_TOP_Platte(aPt(0))

                    cPreviewBase.g.ScaleTransform(1, -1)       ' setzt den Null-Punkt links unten

                    cPreviewBase.gsNull = cPreviewBase.g.Save()


                    Dim rectF_Wall As New RectangleF(0, 0, laenge * cPreviewBase.s, breite * cPreviewBase.s)

                    cPreviewBase.g.DrawRectangle(cPreviewBase.penLine, rectF_Wall.X, rectF_Wall.Y, rectF_Wall.Width, rectF_Wall.Height)

                    With .WandSchichten(wsIndex).Aussparungen
                        Dim brshWhite As SolidBrush = New SolidBrush(Color.White)

                        For i As Integer = 0 To .Count - 1
                            Dim rectF As New RectangleF(.Item(i).dX * cPreviewBase.s, .Item(i).dY * cPreviewBase.s, .Item(i).Laenge * cPreviewBase.s, .Item(i).Breite * cPreviewBase.s)

                            cPreviewBase.g.DrawRectangle(cPreviewBase.penLine, rectF.X, rectF.Y, rectF.Width, rectF.Height)

                            ' Paints white over the opening edges that lie on the plate border, so
                            ' an opening at the edge shows as a notch instead of a closed
                            ' rectangle.
                            Me.EraseDoubleBorderLines(.Item(i))
                        Next


                        'Selektierte Aussparung mit Charly-Symbol markieren
                        'draw only if it is tpGeometrie (becomes visible) and only on this element
                        If isSelected AndAlso .Count > 0 AndAlso cOptions.OpeningsSelectionVisible AndAlso cPreviewBase.DataSectionName = "tpGeometrie" Then
                            Dim sInd As Integer = .SelectedIndex

                            Dim rectF As New RectangleF(.Item(sInd).dX * cPreviewBase.s, .Item(sInd).dY * cPreviewBase.s, .Item(sInd).Laenge * cPreviewBase.s, .Item(sInd).Breite * cPreviewBase.s)

                            Dim selectionPen As New Pen(Color.Red, 2)
                            selectionPen.Dispose()
                            cGraphSymbol_ItemSelection.Draw(New System.Drawing.RectangleF(rectF.X, rectF.Y, rectF.Width, rectF.Height))

                        End If
                    End With

                    If cPreviewBase.MyDataBox.LocalPosition.Results.IsValid Then

                        If wsIndex = 0 Then
                            Dim w As cWall = cPreviewBase.MyDataBox.LocalPosition.InputData.Geom_WandSandwich.WandSchichten(0)
                            Dim res As cResults = cPreviewBase.MyDataBox.LocalPosition.Results

                            'Heavines Center der Wallplate
                            cPreviewBase.g.Restore(cPreviewBase.gsNull)
                            cPreviewBase.gsNull = cPreviewBase.g.Save()
                            ' Centre of gravity in the front view: x = Schwerpunkt.X -
                            ' NullOffset_X and y = Schwerpunkt.Z - NullOffset_Y, both measured
                            ' from layer 0's bottom-left corner, y up.
                            cPreviewBase.g.TranslateTransform((res.Schwerpunkt.X * cPreviewBase.s) - w.NullOffset_X * cPreviewBase.s, (res.Schwerpunkt.Z - w.NullOffset_Y) * cPreviewBase.s)
                            cGraphSymbol_HeavinessCenter.Draw(-1)

                            res = Nothing

                            'Abhänger
                            DrawAnker(.WandSchichten(0).BauteilBreite, cPreviewBase.enViewType.Front)

                            'Gehänge
                            DrawGehaenge(adjustPt, .WandSchichten(0).BauteilBreite, .WandSchichten(0).BauteilLaenge, cPreviewBase.enViewType.Front)
                        End If

                    End If


                    If cDimensionLine.Visible Then

                        Dim location As Single
                        Dim idd As cInputData = cPreviewBase.MyDataBox.LocalPosition.InputData

                        AnzahlAussparungenInSchicht = 0
                        ' Each non-empty opening gets one horizontal row below the box (dX,
                        ' Laenge, rest) and one vertical row to the right of the box (dY, Breite,
                        ' rest), both n gaps out, where n counts only non-empty openings.
                        For i As Integer = 0 To .WandSchichten(wsIndex).Aussparungen.Count - 1

                            If .WandSchichten(wsIndex).Aussparungen(i).Laenge = 0 Or .WandSchichten(wsIndex).Aussparungen(i).Breite = 0 Then Continue For

                            AnzahlAussparungenInSchicht += 1
                            cPreviewBase.g.Restore(gsBBNull)
                            gsBBNull = cPreviewBase.g.Save()
                            cPreviewBase.g.TranslateTransform((-MyBBox.Left + nullOffset_X) * cPreviewBase.s, cDimensionLine.DimLinesGap * (AnzahlAussparungenInSchicht))

                            If Not .WandSchichten(wsIndex).Aussparungen(i).dX = 0 Then cDimensionLine.Draw(.WandSchichten(wsIndex).Aussparungen(i).dX, " dX" & (i + 1).ToString & " ")
                            cPreviewBase.g.TranslateTransform(.WandSchichten(wsIndex).Aussparungen(i).dX * cPreviewBase.s, 0)
                            If Not .WandSchichten(wsIndex).Aussparungen(i).Laenge = 0 Then cDimensionLine.Draw(.WandSchichten(wsIndex).Aussparungen(i).Laenge, " L" & (i + 1).ToString & " ")
                            cPreviewBase.g.TranslateTransform(.WandSchichten(wsIndex).Aussparungen(i).Laenge * cPreviewBase.s, 0)

                            location = laenge - .WandSchichten(wsIndex).Aussparungen(i).dX - .WandSchichten(wsIndex).Aussparungen(i).Laenge
                            If location <> 0 AndAlso location <> laenge Then cDimensionLine.Draw(location, "")


                            ' After the -90° rotation, local x runs up the screen. A local y of
                            ' Width * s + n gaps puts the row to the right of the box, and a local
                            ' x of (NullOffset_Y - Top) * s raises the start to the layer's bottom
                            ' edge.
                            cPreviewBase.g.Restore(gsBBNull)
                            gsBBNull = cPreviewBase.g.Save()
                            cPreviewBase.g.RotateTransform(-90)
                            cPreviewBase.g.TranslateTransform((-MyBBox.Top + nullOffset_Y) * cPreviewBase.s, MyBBox.Width * cPreviewBase.s + cDimensionLine.DimLinesGap * (AnzahlAussparungenInSchicht))

                            If Not .WandSchichten(wsIndex).Aussparungen(i).dY = 0 Then cDimensionLine.Draw(.WandSchichten(wsIndex).Aussparungen(i).dY, " dY" & (i + 1).ToString & " ")
                            cPreviewBase.g.TranslateTransform(.WandSchichten(wsIndex).Aussparungen(i).dY * cPreviewBase.s, 0)
                            If Not .WandSchichten(wsIndex).Aussparungen(i).Breite = 0 Then cDimensionLine.Draw(.WandSchichten(wsIndex).Aussparungen(i).Breite, " B" & (i + 1).ToString & " ")
                            cPreviewBase.g.TranslateTransform(.WandSchichten(wsIndex).Aussparungen(i).Breite * cPreviewBase.s, 0)

                            ' Example: breite 200, dY 40 and Breite 60 give 40, 60 and 100.
                            location = breite - .WandSchichten(wsIndex).Aussparungen(i).dY - .WandSchichten(wsIndex).Aussparungen(i).Breite
                            If location <> 0 AndAlso location <> breite Then cDimensionLine.Draw(location, "")

                        Next

                        cPreviewBase.g.Restore(gsBBNull)
                        gsBBNull = cPreviewBase.g.Save()

                        ' AnzahlAussparungenInSchicht now holds this layer's count of non-empty
                        ' openings, so the layer length row lands one gap below the last opening
                        ' row.
                        cPreviewBase.g.TranslateTransform(0, AnzahlAussparungenInSchicht * cDimensionLine.DimLinesGap + cDimensionLine.DimLinesGap)


                        location = Math.Abs(nullOffset_X - MyBBox.Left)
                        If location <> 0 Then cDimensionLine.Draw(location, "")
                        cPreviewBase.g.TranslateTransform(location * cPreviewBase.s, 0)


                        If laenge <> 0 Then cDimensionLine.Draw(laenge, " LS" & (wsIndex + 1).ToString)
                        cPreviewBase.g.TranslateTransform(laenge * cPreviewBase.s, 0)

                        location = MyBBox.Width - laenge - Math.Abs(nullOffset_X - MyBBox.Left)
                        If location <> 0 Then cDimensionLine.Draw(location, "")


                        ' Left side, one gap out: the distance from the box's bottom to the layer,
                        ' then the layer height labelled HS with its 1-based index, then the rest
                        ' up to the box's top.
                        cPreviewBase.g.Restore(gsBBNull)
                        gsBBNull = cPreviewBase.g.Save()
                        cPreviewBase.g.RotateTransform(-90)
                        cPreviewBase.g.TranslateTransform(0, -cDimensionLine.DimLinesGap)


                        location = Math.Abs(nullOffset_Y - MyBBox.Top)
                        If location <> 0 Then cDimensionLine.Draw(location, "")
                        cPreviewBase.g.TranslateTransform(location * cPreviewBase.s, 0)


                        If breite <> 0 Then cDimensionLine.Draw(breite, " HS" & (wsIndex + 1).ToString)
                        cPreviewBase.g.TranslateTransform(breite * cPreviewBase.s, 0)

                        location = MyBBox.Height - breite - Math.Abs(nullOffset_Y - MyBBox.Top)
                        If location <> 0 Then cDimensionLine.Draw(location, "")

                        ' addGap counts every opening in the list, empty ones included, one gap
                        ' each.
                        Dim addGap As Integer = 0
                        'dimlinen Ausssparungsmasse berechnen
                        For i As Integer = 0 To .WandSchichten(wsIndex).Aussparungen.Count - 1
                            addGap += cDimensionLine.DimLinesGap
                        Next

                        ' The anchor row lies below the box by two or three gaps, as in Draw_TOP,
                        ' plus addGap; a congruent flag with two openings and a gap of 20 gives 40
                        ' + 40 = 80.
                        Dim bBPosZeroLineY As Integer
                        If .WandSchichten.WandschichtenDeckungsgleich Then
                            bBPosZeroLineY = cDimensionLine.DimLinesGap * 2
                        Else
                            bBPosZeroLineY = cDimensionLine.DimLinesGap * 3
                        End If

                        'die addGap entspricht den Ausspargunsmaase-Masslinien und +1, damit kein Überlapp entsteht
                        bBPosZeroLineY += addGap

                        Dim dimLength As Single
                        ' Same anchor chain start as in Draw_TOP, taken from layers 0 and 2.
                        If .WandSchichten(0).NullOffset_X > 0 AndAlso .WandSchichten(2).NullOffset_X > 0 Then
                            dimLength = .WandSchichten(0).NullOffset_X
                        Else
                            If .WandSchichten(0).NullOffset_X > .WandSchichten(2).NullOffset_X Then
                                dimLength = Math.Abs(.WandSchichten(0).NullOffset_X - .WandSchichten(2).NullOffset_X)
                            Else
                                dimLength = 0
                            End If
                        End If


                        'Distanz der Tragrahmen-Schnapper zur Null-Pos der Wallplate (Höhe)
                        If idd.AnkerAnzahl = 2 AndAlso Not .WandSchichten(0).BauteilLaenge = 0 Then

                            cPreviewBase.g.Restore(gsBBNull)
                            gsBBNull = cPreviewBase.g.Save()
                            cPreviewBase.g.TranslateTransform(dimLength * cPreviewBase.s, bBPosZeroLineY)
                            cDimensionLine.Draw(idd.AnkerLage(0).dX, " <A1x ")

                            cPreviewBase.g.Restore(gsBBNull)
                            gsBBNull = cPreviewBase.g.Save()
                            cPreviewBase.g.TranslateTransform(dimLength * cPreviewBase.s + idd.AnkerLage(0).dX * cPreviewBase.s, bBPosZeroLineY)
                            cDimensionLine.Draw(idd.AnkerLage(1).dX - idd.AnkerLage(0).dX, " A1x<>A2x ")

                            cPreviewBase.g.Restore(gsBBNull)
                            gsBBNull = cPreviewBase.g.Save()
                            cPreviewBase.g.TranslateTransform(dimLength * cPreviewBase.s + idd.AnkerLage(1).dX * cPreviewBase.s, bBPosZeroLineY)
                            cDimensionLine.Draw(.WandSchichten(0).BauteilLaenge - idd.AnkerLage(1).dX, " A2x> ")
                        End If

                    End If

                End With

                ' Puts back the dimension-line switch and the original pen, disposing the grey pen
                ' created for this pass.
                If Not isSelected Then
                    cDimensionLine.Visible = DimLineVisibleTemp
                    cPreviewBase.penLine.Dispose()
                    cPreviewBase.penLine = penTemp
                End If

                cPreviewBase.g.ResetTransform()

        End Select

    End Sub


    ''' <summary>
    ''' Top-view bounding box. x runs from the smallest NullOffset_X to the largest NullOffset_X +
    ''' BauteilLaenge over all layers; y runs from 0 to GesamtDicke, which must already be current.
    ''' Offsets 0, -20 and 0 with lengths 300, 340 and 300 give Left -20 and Width 340.
    ''' </summary>
    Private Sub Draw_TOP_GetBoundingBox()

        With cPreviewBase.MyDataBox.LocalPosition.InputData.Geom_WandSandwich

            Dim minX As Single = .WandSchichten(0).NullOffset_X
            Dim maxX As Single = (.WandSchichten(0).BauteilLaenge + .WandSchichten(0).NullOffset_X)
            Dim minY As Single = 0
            Dim maxY As Single = .WandSchichten.GesamtDicke

            For i As Integer = 0 To .WandSchichten.Count - 1
                minX = Math.Min(minX, .WandSchichten(i).NullOffset_X)

                maxX = Math.Max(maxX, (.WandSchichten(i).BauteilLaenge + .WandSchichten(i).NullOffset_X))

            Next

            'Die X und Y Position entspricht dem NullOffset_X, NullOffset_Y für Front und Top, für Right vertauscht
            'Die Mindest- und Maxliche Bauteilbreiten und Laengen ergeben die bBox
            MyBBox = New RectangleF((minX), (minY), (maxX - minX), (maxY - minY))


        End With
    End Sub
    ''' <summary>
    ''' Right-view bounding box: x runs from 0 to GesamtDicke, and y from the smallest NullOffset_Y
    ''' to the largest NullOffset_Y + BauteilBreite over all layers.
    ''' </summary>
    Private Sub Draw_RIGHT_GetBoundingBox()

        With cPreviewBase.MyDataBox.LocalPosition.InputData.Geom_WandSandwich

            Dim minX As Single = 0
            Dim maxX As Single = .WandSchichten.GesamtDicke

            Dim minY As Single = .WandSchichten(0).NullOffset_Y
            Dim maxY As Single = (.WandSchichten(0).BauteilBreite + .WandSchichten(0).NullOffset_Y)

            For i As Integer = 0 To .WandSchichten.Count - 1
                minY = Math.Min(minY, .WandSchichten(i).NullOffset_Y)

                maxY = Math.Max(maxY, (.WandSchichten(i).BauteilBreite + .WandSchichten(i).NullOffset_Y))

            Next


            'Die X und Y Position entspricht dem NullOffset_Y, NullOffset_X für Front und Top, für Right vertauscht
            'Die Mindest- und Maxliche Bauteilbreiten und Laengen ergeben die bBox
            MyBBox = New RectangleF((minX), (minY), (maxX - minX), (maxY - minY))


        End With
    End Sub

    ''' <summary>
    ''' Front-view bounding box: the union of all layer rectangles placed at their null offsets,
    ''' with x from NullOffset_X and BauteilLaenge and y from NullOffset_Y and BauteilBreite.
    ''' </summary>
    Private Sub Draw_FRONT_GetBoundingBox()

        With cPreviewBase.MyDataBox.LocalPosition.InputData.Geom_WandSandwich

            Dim minX As Single = .WandSchichten(0).NullOffset_X
            Dim maxX As Single = (.WandSchichten(0).BauteilLaenge + .WandSchichten(0).NullOffset_X)
            Dim minY As Single = .WandSchichten(0).NullOffset_Y
            Dim maxY As Single = (.WandSchichten(0).BauteilBreite + .WandSchichten(0).NullOffset_Y)

            For i As Integer = 0 To .WandSchichten.Count - 1
                minX = Math.Min(minX, .WandSchichten(i).NullOffset_X)
                minY = Math.Min(minY, .WandSchichten(i).NullOffset_Y)

                maxX = Math.Max(maxX, (.WandSchichten(i).BauteilLaenge + .WandSchichten(i).NullOffset_X))
                maxY = Math.Max(maxY, (.WandSchichten(i).BauteilBreite + .WandSchichten(i).NullOffset_Y))

            Next

            'Die X und Y Position entspricht dem NullOffset_X, NullOffset_Y für Front und Top, für Right vertauscht
            'Die Mindest- und Maxliche Bauteilbreiten und Laengen ergeben die bBox
            MyBBox = New RectangleF((minX), (minY), (maxX - minX), (maxY - minY))

        End With
    End Sub

    ''' <summary>
    ''' Outlines MyBBox in magenta, with the origin at its bottom-left corner and y flipped, and
    ''' leaves gs and gsNull there. It translates without resetting first, so the shift adds to
    ''' whatever transform is current.
    ''' </summary>
    Private Sub Draw_FRONT_BoundingBox()
        Dim pt As New PointF(cPreviewBase.PreviewAreaOffset.X, cPreviewBase.PreviewAreaOffset.Y)


        pt.X = pt.X + (cPreviewBase.previewArea.Width / 2 - MyBBox.Width * cPreviewBase.s / 2)
        pt.Y = pt.Y + (cPreviewBase.previewArea.Height / 2 + MyBBox.Height * cPreviewBase.s / 2)

        cPreviewBase.g.TranslateTransform(pt.X, pt.Y)

        gs = cPreviewBase.g.Save()      'verwendet für BBox
        cPreviewBase.g.ScaleTransform(1, -1)       ' setzt den Null-Punkt links unten
        cPreviewBase.gsNull = cPreviewBase.g.Save()


        Dim rectF As New RectangleF(0, 0, MyBBox.Width * cPreviewBase.s, MyBBox.Height * cPreviewBase.s)

        cPreviewBase.g.DrawRectangle(New System.Drawing.Pen(System.Drawing.Color.Magenta), rectF.X, rectF.Y, rectF.Width, rectF.Height)

    End Sub

    ''' <summary>
    ''' Overall L and H lines for the front view, drawn only when dimension lines are on and
    ''' bGesamtMassNoetig is set. L lies (n + 2) gaps below the box, past the selected layer's
    ''' opening rows and its length row; H lies two gaps left of the box, outside the layer height
    ''' row. With 2 non-empty openings and a gap of 20, L sits 80 px below the box.
    ''' </summary>
    Protected Sub Draw_FRONT_BoundingBoxDimLines(ByVal wsIndex As Integer)

        If Not cDimensionLine.Visible Then Exit Sub
        If Not bGesamtMassNoetig Then Exit Sub


        With cPreviewBase.MyDataBox.LocalPosition.InputData.Geom_WandSandwich


            Dim anzAussp_Front As Integer = 0
            For i As Integer = 0 To .WandSchichten(wsIndex).Aussparungen.Count - 1
                If .WandSchichten(wsIndex).Aussparungen(i).Laenge = 0 Or .WandSchichten(wsIndex).Aussparungen(i).Breite = 0 Then Continue For
                anzAussp_Front += 1
            Next


            cPreviewBase.g.Restore(gsBBNull)
            gsBBNull = cPreviewBase.g.Save()
            cPreviewBase.g.TranslateTransform(0, cDimensionLine.DimLinesGap * anzAussp_Front + cDimensionLine.DimLinesGap * 2)   'BBoxDimLineY_TOP_Bottom
            If Not MyBBox.Width = 0 Then cDimensionLine.Draw(MyBBox.Width, " L ")

            cPreviewBase.g.Restore(gsBBNull)
            gsBBNull = cPreviewBase.g.Save()
            cPreviewBase.g.RotateTransform(-90)
            cPreviewBase.g.TranslateTransform(0, -cDimensionLine.DimLinesGap * 2)  'BBoxDimLineY_TOP_Left  

            If Not MyBBox.Height = 0 Then cDimensionLine.Draw(MyBBox.Height, " H ")

        End With

    End Sub


    ''' <summary>
    ''' Scale for the front bounding box, with equal dimension margins on all sides. It returns 0
    ''' for an empty box; for other element types the function ends without a Return, which yields
    ''' 0.
    ''' </summary>
    Protected Overloads Overrides Function SetScale(ByVal elemType As cInputData.enElementTyp) As Single

        Dim DimensionLinesMargin As Integer

        Select Case elemType
            Case cInputData.enElementTyp.Wand_Sandwich

                With cPreviewBase.MyDataBox.LocalPosition.InputData.Geom_WandSandwich

                    Draw_FRONT_GetBoundingBox()

                    If MyBBox.Width = 0 Or MyBBox.Height = 0 Then
                        cPreviewBase.s = 0
                    Else

                        If cDimensionLine.Visible Then

                            'get highest amount of openings of all wallplates
                            Dim anzAussp As Integer = 0
                            Dim maxAnzAussp As Integer = 0
                            For i As Integer = 0 To .WandSchichten.Count - 1
                                For Each Aussparung As cOpening In .WandSchichten(i).Aussparungen
                                    If Aussparung.Laenge = 0 Or Aussparung.Breite = 0 Then Continue For
                                    anzAussp += 1
                                Next
                                maxAnzAussp = Math.Max(maxAnzAussp, anzAussp)
                                anzAussp = 0
                            Next i

                            bGesamtMassNoetig = False
                            If Not .WandSchichten.WandschichtenDeckungsgleich Then

                                Dim ref_nullOffset_X As Single = .WandSchichten(0).NullOffset_X
                                Dim ref_nullOffset_Y As Single = .WandSchichten(0).NullOffset_Y
                                For i As Integer = 0 To .WandSchichten.Count - 1
                                    If Not .WandSchichten(i).NullOffset_X = ref_nullOffset_X Or Not .WandSchichten(i).NullOffset_Y = ref_nullOffset_Y Then
                                        bGesamtMassNoetig = True
                                        Exit For
                                    End If
                                Next

                                If Not bGesamtMassNoetig Then
                                    Dim ref_bauteilLaenge As Single = .WandSchichten(0).BauteilLaenge
                                    Dim ref_bauteilBreite As Single = .WandSchichten(0).BauteilBreite
                                    For i As Integer = 0 To .WandSchichten.Count - 1
                                        If Not .WandSchichten(i).BauteilLaenge = ref_bauteilLaenge Or Not .WandSchichten(i).BauteilBreite = ref_bauteilBreite Then
                                            bGesamtMassNoetig = True
                                            Exit For
                                        End If
                                    Next
                                End If
                            End If

                            'Dimline Margin =dimline width
                            If maxAnzAussp < 2 Then
                                ' Margin per side: with fewer than two opening rows, one gap, or
                                ' two when overall dimensions are needed; otherwise one gap per
                                ' row of the fullest layer.
                                If bGesamtMassNoetig Then DimensionLinesMargin = cDimensionLine.DimLinesGap * 2 Else DimensionLinesMargin = cDimensionLine.DimLinesGap
                            Else
                                DimensionLinesMargin = maxAnzAussp * cDimensionLine.DimLinesGap
                            End If
                        Else
                            DimensionLinesMargin = 0
                        End If

                        Dim PreviewAreaSize As New System.Drawing.SizeF

                        ' Available size is the area minus BBoxMargin and the dimension margin on
                        ' both sides. An area of 600 x 400, BBoxMargin 10, a margin of 40 and a
                        ' 200 x 300 box give 300 / 300 = 1 and 500 / 200 = 2.5; the smaller value,
                        ' 1, is used so the box fits both ways.
                        PreviewAreaSize.Height = cPreviewBase.previewArea.Height - 2 * BBoxMargin - 2 * DimensionLinesMargin
                        PreviewAreaSize.Width = cPreviewBase.previewArea.Width - 2 * BBoxMargin - 2 * DimensionLinesMargin


                        'Size soll den Aussparungsmasslinien angepasst werden
                        cPreviewBase.s = Math.Min((PreviewAreaSize.Height / MyBBox.Height), (PreviewAreaSize.Width / MyBBox.Width))

                        ' A margin larger than the area makes the available size negative; the
                        ' scale is then clamped to 0, which Draw treats as nothing to draw.
                        If cPreviewBase.s < 0 Then cPreviewBase.s = 0

                    End If

                    ' Me. writes the class member; the local variable of the same name only holds
                    ' the value during the computation.
                    Me.DimensionLinesMargin = DimensionLinesMargin

                End With

                Return cPreviewBase.s

        End Select

    End Function

    ''' <summary>
    ''' Scale for the given view. It sums the layer thicknesses into GesamtDicke, builds MyBBox with
    ''' the matching GetBoundingBox routine, sets bGesamtMassNoetig, subtracts per-view room for
    ''' dimension lines and fits the box. Finally it lowers the scale so a Traverse or
    ''' DoppelTraverse symbol is no taller than a tenth of the area height. For Iso, MyBBox keeps
    ''' whatever it held before.
    ''' </summary>
    Protected Overloads Overrides Function SetScale(ByVal elemType As cInputData.enElementTyp, ByVal viewType As cPreviewBase.enViewType) As Single

        Dim DimensionLinesMargin As Integer

        ' These heights are in model units; they are multiplied by s for the cap further below.
        Const speicherPlatz_Traversen As Single = 20 'Höhe einer Traverse (steht verkehrt herum, deshalt hier die Breite der Traverse)
        Const speicherPlatz_DopplTraverse As Single = 42 'Höhe einer Traverse (steht verkehrt herum, deshalt hier die Breite der Traverse)

        Select Case elemType
            Case cInputData.enElementTyp.Wand_Sandwich

                With cPreviewBase.MyDataBox.LocalPosition.InputData.Geom_WandSandwich

                    ' Has to run before the bounding box is built, since the top and right boxes
                    ' use GesamtDicke.
                    .WandSchichten.GesamtDicke = 0
                    For i As Integer = 0 To .WandSchichten.Count - 1
                        .WandSchichten.GesamtDicke += .WandSchichten(i).BauteilDicke
                    Next

                    Select Case viewType
                        Case cPreviewBase.enViewType.Top
                            Draw_TOP_GetBoundingBox()
                        Case cPreviewBase.enViewType.Front
                            Draw_FRONT_GetBoundingBox()
                        Case cPreviewBase.enViewType.Right
                            Draw_RIGHT_GetBoundingBox()
                    End Select


                    'überhaupt etwas zum zeichnen?
                    Dim bBHeight As Single = MyBBox.Height
                    Dim bBWidth As Single = MyBBox.Width
                    ' A zero width or height means there is nothing to draw, so the scale is 0.
                    If bBHeight = 0 Or bBWidth = 0 Then
                        cPreviewBase.s = 0
                    Else

                        'hier nur beachten, welches der anzuzeigende Maximalist (front, top)


                        'get highest amount of openings of all wallplates
                        Dim anzAussp As Integer = 0
                        Dim maxAnzAussp As Integer = 0
                        For i As Integer = 0 To .WandSchichten.Count - 1
                            For Each Aussparung As cOpening In .WandSchichten(i).Aussparungen
                                If Aussparung.Laenge = 0 Or Aussparung.Breite = 0 Then Continue For
                                anzAussp += 1
                            Next
                            maxAnzAussp = Math.Max(maxAnzAussp, anzAussp)
                            anzAussp = 0
                        Next i

                        bGesamtMassNoetig = False
                        If Not .WandSchichten.WandschichtenDeckungsgleich Then

                            Dim ref_nullOffset_X As Single = .WandSchichten(0).NullOffset_X
                            Dim ref_nullOffset_Y As Single = .WandSchichten(0).NullOffset_Y
                            For i As Integer = 0 To .WandSchichten.Count - 1
                                If Not .WandSchichten(i).NullOffset_X = ref_nullOffset_X Or Not .WandSchichten(i).NullOffset_Y = ref_nullOffset_Y Then
                                    bGesamtMassNoetig = True
                                    Exit For
                                End If
                            Next

                            If Not bGesamtMassNoetig Then
                                Dim ref_bauteilLaenge As Single = .WandSchichten(0).BauteilLaenge
                                Dim ref_bauteilBreite As Single = .WandSchichten(0).BauteilBreite
                                For i As Integer = 0 To .WandSchichten.Count - 1
                                    If Not .WandSchichten(i).BauteilLaenge = ref_bauteilLaenge Or Not .WandSchichten(i).BauteilBreite = ref_bauteilBreite Then
                                        bGesamtMassNoetig = True
                                        Exit For
                                    End If
                                Next
                            End If
                        End If

                        Dim offset_Dimesions As Integer = 0
                        Dim Offset_TR As Integer = 0

                        Dim PreviewAreaSize As New System.Drawing.SizeF


                        If viewType = cPreviewBase.enViewType.Front Then
                            'größter Wert von AnzahlAussparungen und AnzahlPlatten

                            If cDimensionLine.Visible Then
                                ' Front: the height offset is two gaps, plus one per opening row
                                ' of the fullest layer, plus one more gap; the width loses two
                                ' gaps, or (rows + 2) gaps when there are two or more rows. With a
                                ' gap of 20 and 3 rows, the offset is 40 + 60 + 20 = 120 and
                                ' Offset_TR is 100.
                                offset_Dimesions = 2 * cDimensionLine.DimLinesGap + maxAnzAussp * cDimensionLine.DimLinesGap       'Für Front oben und unten auf beide Seite (Oben max 1)
                                If maxAnzAussp < 2 Then
                                    Offset_TR = 2 * cDimensionLine.DimLinesGap
                                Else
                                    Offset_TR = (maxAnzAussp + 2) * cDimensionLine.DimLinesGap
                                End If
                                offset_Dimesions += cDimensionLine.DimLinesGap
                            End If
                            ' A quarter of the area height is also kept free. With an area of 600
                            ' x 400, BBoxMargin 10 and the example offsets, the result is 380 -
                            ' 120 - 100 = 160 high and 580 - 100 = 480 wide.
                            PreviewAreaSize.Height = (cPreviewBase.previewArea.Height - 2 * BBoxMargin) - offset_Dimesions - (cPreviewBase.previewArea.Height) / 4
                            PreviewAreaSize.Width = cPreviewBase.previewArea.Width - 2 * BBoxMargin - (Offset_TR)

                        ElseIf viewType = cPreviewBase.enViewType.Right Then


                            If cDimensionLine.Visible Then
                                ' Right: two gaps of height for the dimension rows, and the same
                                ' width rule as the front view.
                                offset_Dimesions = cDimensionLine.DimLinesGap
                                If maxAnzAussp < 2 Then
                                    Offset_TR = 2 * cDimensionLine.DimLinesGap
                                Else
                                    Offset_TR = (maxAnzAussp + 2) * cDimensionLine.DimLinesGap
                                End If
                                offset_Dimesions += cDimensionLine.DimLinesGap
                            End If
                            PreviewAreaSize.Height = (cPreviewBase.previewArea.Height - 2 * BBoxMargin) - offset_Dimesions - (cPreviewBase.previewArea.Height) / 4
                            PreviewAreaSize.Width = cPreviewBase.previewArea.Width - 2 * BBoxMargin - (Offset_TR)


                        ElseIf viewType = cPreviewBase.enViewType.Top Then

                            If cDimensionLine.Visible Then
                                ' Top: with fewer than two opening rows, one gap, or two when
                                ' overall dimensions are needed; otherwise rows + 2 gaps. One more
                                ' gap is added for the layer dimension row, and the height loses
                                ' twice the offset because rows lie both above and below the
                                ' strips.
                                If maxAnzAussp < 2 Then     'Wenn AnzahlAussparungen und AnzahlPlatten= 0 --> Plattendurchmesser noch berücksichtigen
                                    If Me.bGesamtMassNoetig Then
                                        offset_Dimesions = cDimensionLine.DimLinesGap * 2   'Für Top unten auf beide Seite
                                    Else
                                        offset_Dimesions = cDimensionLine.DimLinesGap   'Für Top unten auf beide Seite
                                    End If
                                Else
                                    offset_Dimesions = (maxAnzAussp + 2) * cDimensionLine.DimLinesGap     'Für Top unten auf beide Seite
                                End If

                                Offset_TR = 2 * cDimensionLine.DimLinesGap       'für Top respektive Front

                                offset_Dimesions += cDimensionLine.DimLinesGap 'für Top (darunter befinden sich die Wallplatten- und nicht die Beaulfarg-Masslinien)
                                Offset_TR += cDimensionLine.DimLinesGap 'für Top (darunter befinden sich die Wallplatten- und nicht die Beaulfarg-Masslinien)
                            End If

                            PreviewAreaSize.Height = cPreviewBase.previewArea.Height - 2 * BBoxMargin - 2 * offset_Dimesions
                            PreviewAreaSize.Width = cPreviewBase.previewArea.Width - 2 * BBoxMargin - Offset_TR

                        Else

                            ' Any other view keeps four gaps per side.
                            PreviewAreaSize.Height = cPreviewBase.previewArea.Height - 2 * BBoxMargin - 2 * cDimensionLine.DimLinesGap * 2
                            PreviewAreaSize.Width = cPreviewBase.previewArea.Width - 2 * BBoxMargin - 2 * cDimensionLine.DimLinesGap * 2

                        End If

                        'Größe der Objektansichten soll verkleinert werden, damit die Bemassungen breit werden
                        DimensionLinesMargin = offset_Dimesions


                        'Size soll den Aussparungsmasslinien angepasst werden
                        cPreviewBase.s = Math.Min((PreviewAreaSize.Height / bBHeight), (PreviewAreaSize.Width / bBWidth))


                        'Prüfung der Backexhöhe
                        Dim id As cInputData = cPreviewBase.MyDataBox.LocalPosition.InputData
                        Dim bldMaxHeight As Single = 0
                        ' The hanging gear symbol may take at most a tenth of the area height.
                        ' With an area height of 400 the limit is 40 px; DoppelTraverse (42) at s
                        ' 1.5 would need 63 px, so s drops to 40 / 42 ≈ 0.95 and the whole drawing
                        ' shrinks. SeilKette sets no limit.
                        Dim maxHeight As Single = cPreviewBase.previewArea.Height / 10
                        Select Case id.GehaengeTyp
                            Case cInputData.enGehaengeTyp.SeilKette
                                'NIX
                            Case cInputData.enGehaengeTyp.Traverse
                                bldMaxHeight = speicherPlatz_Traversen
                            Case cInputData.enGehaengeTyp.DoppelTraverse
                                bldMaxHeight = speicherPlatz_DopplTraverse
                        End Select

                        If bldMaxHeight > 0 Then

                            If bldMaxHeight * cPreviewBase.s > maxHeight Then
                                cPreviewBase.s = maxHeight / bldMaxHeight
                            End If
                        End If



                        ' Clamped as in the other overload, so Draw reads 0 as nothing to draw.
                        If cPreviewBase.s < 0 Then cPreviewBase.s = 0

                    End If

                    ' Stored on the class, as in the other overload.
                    Me.DimensionLinesMargin = DimensionLinesMargin

                End With

                Return cPreviewBase.s

        End Select

    End Function

    ''' <summary>
    ''' Paints white over each opening edge that lies on the parent plate's border. These are the
    ''' edge at dX = 0, the edge at dY = 0, the edge where dY + Breite equals BauteilBreite, and the
    ''' edge where dX + Laenge equals BauteilLaenge. Draw_FRONT calls it right after drawing the
    ''' opening rectangle, so an opening at the border reads as a notch; the comparisons are exact.
    ''' </summary>
    Protected Overloads Sub EraseDoubleBorderLines(ByVal openning As cOpening)

        With cPreviewBase.MyDataBox.LocalPosition.InputData.Geom_WandSandwich


            Dim parentWidth As Single = openning.ParentElement.BauteilBreite
            Dim parentLength As Single = openning.ParentElement.BauteilLaenge

            Dim drawingPen As New Pen(Color.White)

            Dim rectF As New RectangleF(openning.dX * cPreviewBase.s, openning.dY * cPreviewBase.s, openning.Laenge * cPreviewBase.s, openning.Breite * cPreviewBase.s)

            If openning.dX = 0 Then cPreviewBase.g.DrawLine(drawingPen, rectF.Left, rectF.Top, rectF.Left, rectF.Bottom)
            If openning.dY = 0 Then cPreviewBase.g.DrawLine(drawingPen, rectF.Left, rectF.Top, rectF.Right, rectF.Top)
            If openning.dY + openning.Breite = parentWidth Then cPreviewBase.g.DrawLine(drawingPen, rectF.Left, rectF.Bottom, rectF.Right, rectF.Bottom)
            If openning.dX + openning.Laenge = parentLength Then cPreviewBase.g.DrawLine(drawingPen, rectF.Right, rectF.Bottom, rectF.Right, rectF.Top)
            drawingPen.Dispose()

        End With

    End Sub


    ''' <summary>
    ''' Routes mouse presses by view for sandwich walls only; the top view goes to the wall handler,
    ''' and the right and iso views ignore the mouse.
    ''' </summary>
    Public Overrides Sub MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        Select Case cPreviewBase.MyDataBox.LocalPosition.InputData.ElementTyp
            Case cInputData.enElementTyp.Wand_Sandwich
                Select Case cPreviewBase.ViewType
                    Case cPreviewBase.enViewType.Top
                        MouseDown_TOP_Wall(cPreviewBase.MyDataBox.LocalPosition.InputData.ElementTyp, sender, e)
                    Case cPreviewBase.enViewType.Front
                        ' SetScale runs first so that MyBBox and the scale belong to the front
                        ' view before MouseDown_TOP uses them.
                        Me.SetScale(cPreviewBase.MyDataBox.LocalPosition.InputData.ElementTyp, enViewType.Front)
                        MouseDown_TOP(cPreviewBase.MyDataBox.LocalPosition.InputData.ElementTyp, sender, e)
                    Case cPreviewBase.enViewType.Right
                    Case cPreviewBase.enViewType.Iso
                    Case Else
                End Select

            Case Else
        End Select
    End Sub

    Public Overrides Sub MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        Select Case cPreviewBase.MyDataBox.LocalPosition.InputData.ElementTyp
            Case cInputData.enElementTyp.Wand_Sandwich
                Select Case cPreviewBase.ViewType
                    Case cPreviewBase.enViewType.Top
                        MouseUp_TOP_Wall(cPreviewBase.MyDataBox.LocalPosition.InputData.ElementTyp, sender, e)
                        ' After a drag ends, the data are recomputed: in automatic anchor mode the
                        ' anchor positions come first, then Calculate, so the next Draw can show
                        ' the new results.
                        If cPreviewBase.MyDataBox.LocalPosition.InputData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.automatisch Then cPreviewBase.MyDataBox.Calculation.CalculateAnchorPositions_AutoMode()
                        cPreviewBase.MyDataBox.Calculation.Calculate()

                    Case cPreviewBase.enViewType.Front

                        MouseUp_TOP(cPreviewBase.MyDataBox.LocalPosition.InputData.ElementTyp, sender, e)
                        With cPreviewBase.MyDataBox.LocalPosition.InputData.Geom_WandSandwich
                            ' In the front view, layers flagged congruent are aligned again
                            ' together with their openings, before the anchors and the calculation
                            ' run.
                            If .WandSchichten.WandschichtenDeckungsgleich Then
                                .WandSchichten.SetWandschichtenUndAussparungenDeckungsgleich()
                            Else
                                'nur Ausparungen angeglichen?
                            End If
                        End With

                        If cPreviewBase.MyDataBox.LocalPosition.InputData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.automatisch Then cPreviewBase.MyDataBox.Calculation.CalculateAnchorPositions_AutoMode()
                        cPreviewBase.MyDataBox.Calculation.Calculate()


                    Case cPreviewBase.enViewType.Right
                    Case cPreviewBase.enViewType.Iso
                    Case Else
                End Select

            Case Else
        End Select

    End Sub

    ''' <summary>
    ''' Draws one right-view layer as a strip BauteilDicke wide and BauteilBreite high, stacked
    ''' leftward from the box's right edge with layer 0 rightmost. The strip shows lines where
    ''' openings cross it; layer 0 with valid results also shows the centre of gravity, hangers and
    ''' hanging gear. The selected pass adds filling and dimension lines. Positioning matches
    ''' Draw_RIGHT_NullLine.
    ''' </summary>
    Protected Overloads Sub Draw_RIGHT(ByVal elemType As cInputData.enElementTyp, ByVal wsIndex As Integer, ByVal isSelected As Boolean)
        Select Case elemType
            Case cInputData.enElementTyp.Wand_Sandwich

                Dim DimLineVisibleTemp As Boolean = cDimensionLine.Visible
                If Not isSelected Then cDimensionLine.Visible = False

                With cPreviewBase.MyDataBox.LocalPosition.InputData.Geom_WandSandwich() 'Element

                    cPreviewBase.g.ResetTransform()


                    Dim Breite As Single = .WandSchichten(wsIndex).BauteilBreite
                    Dim Dicke As Single = .WandSchichten(wsIndex).BauteilDicke
                    Dim nullOffset_X As Single = .WandSchichten(wsIndex).NullOffset_X
                    Dim nullOffset_Y As Single = .WandSchichten(wsIndex).NullOffset_Y
                    Dim aussparungen As cOpeningsList = .WandSchichten(wsIndex).Aussparungen

                    .WandSchichten.GesamtDicke = 0
                    For i As Integer = 0 To .WandSchichten.Count - 1
                        .WandSchichten.GesamtDicke += .WandSchichten(i).BauteilDicke
                    Next

                    Dim BBoxF As New RectangleF(0, 0, .WandSchichten.GesamtDicke, MyBBox.Height)

                    BBoxF.X = BBoxF.X + cPreviewBase.PreviewAreaOffset.X
                    BBoxF.Y = BBoxF.Y + cPreviewBase.PreviewAreaOffset.Y

                    Dim PtF As New PointF(cPreviewBase.PreviewAreaOffset.X, cPreviewBase.PreviewAreaOffset.Y)  'Measures

                    ' PtF.X is the box's right edge, not its left.
                    PtF.X = PtF.X + (cPreviewBase.previewArea.Width / 2 + BBoxF.Width * cPreviewBase.s / 2)

                    Dim adjustYmid As Single
                    If .WandSchichten(0).NullOffset_Y > .WandSchichten(2).NullOffset_Y Then
                        adjustYmid = 0
                    Else
                        adjustYmid = Math.Abs(.WandSchichten(2).NullOffset_Y - .WandSchichten(0).NullOffset_Y)
                    End If

                    ' Same stacking test as in the front view, but without opening rows, because
                    ' in this view those lie beside the box.
                    Dim totalGehaengeHoehe As Single = MyBBox.Height * cPreviewBase.s + cGraphSymbol_Gehaenge.TotalHeight * cPreviewBase.s + 2 * cDimensionLine.DimLinesGap - adjustYmid * cPreviewBase.s
                    'Gesamthöhe vom Element in einer Ansicht (Hoehe vom X-Träger wird noch nicht berücksichteigt)

                    If totalGehaengeHoehe > cPreviewBase.previewArea.Height Then
                        'Element höher als dargestellte Höhe (Tragrahmen ist Object ganz oben, das Element am Untern rand)

                        cGraphSymbol_Gehaenge.IsExtendingBounds = True
                        cGraphSymbol_Gehaenge.MaxHeight = cPreviewBase.previewArea.Height - (totalGehaengeHoehe - cGraphSymbol_Gehaenge.TotalHeight * cPreviewBase.s)
                        PtF.Y = PtF.Y + (cPreviewBase.previewArea.Height - 2 * cDimensionLine.DimLinesGap)   'ist der ElementHoehe grösser als der gezeigte Bereich, muss Position nicht verschoben werden
                    Else
                        cGraphSymbol_Gehaenge.IsExtendingBounds = False
                        PtF.Y = PtF.Y + (cPreviewBase.previewArea.Height / 2 + MyBBox.Height * cPreviewBase.s / 2 + cGraphSymbol_Gehaenge.TotalHeight * cPreviewBase.s / 2 - 2 * cDimensionLine.DimLinesGap / 2 - adjustYmid * cPreviewBase.s / 2)
                    End If

                    cPreviewBase.g.TranslateTransform(PtF.X, PtF.Y)

                    ' gsBBNull is the box's bottom-right corner, y down.
                    gsBBNull = cPreviewBase.g.Save()

                    cPreviewBase.g.TranslateTransform(0, MyBBox.Top * cPreviewBase.s)
                    Dim graphStateTemp As System.Drawing.Drawing2D.GraphicsState = cPreviewBase.g.Save()

                    Dim sumDicke As Single = 0
                    For i As Integer = 0 To wsIndex
                        sumDicke += .WandSchichten(i).BauteilDicke
                    Next

                    ' sumDicke includes this layer, so the strip spans from -sumDicke to
                    ' -(sumDicke - Dicke). Thicknesses 8, 4 and 10 with s 2 and wsIndex 2 give x
                    ' from -44 to -24.
                    cPreviewBase.g.TranslateTransform(-sumDicke * cPreviewBase.s, -nullOffset_Y * cPreviewBase.s)

                    gs = cPreviewBase.g.Save()      'verwendet für BBox
                    cPreviewBase.g.ScaleTransform(1, -1)       ' setzt den Null-Punkt links unten
                    cPreviewBase.gsNull = cPreviewBase.g.Save()
                    Dim rectF_Wall As New RectangleF(0, 0, Dicke * cPreviewBase.s, Breite * cPreviewBase.s)


                    If isSelected Then cPreviewBase.g.FillRectangle(cPreviewBase.brushFilling, rectF_Wall)
                    cPreviewBase.g.DrawRectangle(cPreviewBase.penLine, rectF_Wall.X, rectF_Wall.Y, rectF_Wall.Width, rectF_Wall.Height)

                    Dim whiteBrush As New SolidBrush(Color.White)


                    'direkt die Outlines des Bauteils und alle Aussparungen zeichnen
                    Dim dashPatternDef As Single() = New Single(3) {}

                    dashPatternDef(0) = 4
                    dashPatternDef(1) = 2
                    dashPatternDef(2) = 4
                    dashPatternDef(3) = 2


                    For i As Integer = 0 To .WandSchichten(wsIndex).Aussparungen.Count - 1

                        ' Openings show as two lines across the strip, at dY and at dY + Breite.
                        ' An opening whose dX + Laenge reaches BauteilLaenge is drawn solid; the
                        ' others are dashed.
                        If Not (.WandSchichten(wsIndex).Aussparungen(i).dX + .WandSchichten(wsIndex).Aussparungen(i).Laenge = .WandSchichten(wsIndex).BauteilLaenge) Then
                            ' es sei den, die untere Kante der Aussparung ist gleich die Unterkante der Platte, dann soll die Linea Durchgezogen sein
                            cPreviewBase.penLine.DashPattern = dashPatternDef
                        Else
                            cPreviewBase.penLine.DashStyle = Drawing2D.DashStyle.Solid
                        End If
                        ptStart.X = 0
                        ptStart.Y = .WandSchichten(wsIndex).Aussparungen(i).dY * cPreviewBase.s
                        ptEnd.X = Dicke * cPreviewBase.s
                        ptEnd.Y = ptStart.Y
                        cPreviewBase.g.DrawLine(cPreviewBase.penLine, ptStart, ptEnd)

                        ' und die gegenseitige Seite Aussparung auch zeichnen... die Oberkannte der Platte ist immer durchgehend, der Rest Gestrichelt
                        ptStart.X = 0
                        ptStart.Y = (.WandSchichten(wsIndex).Aussparungen(i).dY + .WandSchichten(wsIndex).Aussparungen(i).Breite) * cPreviewBase.s
                        ptEnd.X = Dicke * cPreviewBase.s
                        ptEnd.Y = ptStart.Y
                        cPreviewBase.g.DrawLine(cPreviewBase.penLine, ptStart, ptEnd)

                        cPreviewBase.penLine.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid

                    Next

                    If cPreviewBase.MyDataBox.LocalPosition.Results.IsValid Then

                        If wsIndex = 0 Then
                            Dim w As cWall = cPreviewBase.MyDataBox.LocalPosition.InputData.Geom_WandSandwich.WandSchichten(0)
                            Dim res As cResults = cPreviewBase.MyDataBox.LocalPosition.Results


                            cPreviewBase.g.Restore(cPreviewBase.gsNull)
                            cPreviewBase.gsNull = cPreviewBase.g.Save()
                            ' Centre of gravity: x = BauteilDicke - Schwerpunkt.Y, measured from
                            ' the strip's left edge, and y = Schwerpunkt.Z - NullOffset_Y.
                            cPreviewBase.g.TranslateTransform((w.BauteilDicke * cPreviewBase.s) - res.Schwerpunkt.Y * cPreviewBase.s, (res.Schwerpunkt.Z - w.NullOffset_Y) * cPreviewBase.s)
                            cGraphSymbol_HeavinessCenter.Draw(-1)

                            res = Nothing


                            'Draw Abhänger
                            DrawAnker(.WandSchichten(0).BauteilBreite, cPreviewBase.enViewType.Right)
                            DrawGehaenge(PtF, .WandSchichten(0).BauteilBreite, .WandSchichten(0).BauteilDicke, cPreviewBase.enViewType.Right)

                        End If
                    End If

                    If cDimensionLine.Visible Then
                        ' Draw all DimLines


                        Dim location As Single
                        Dim idd As cInputData = cPreviewBase.MyDataBox.LocalPosition.InputData

                        'Ausparung 

                        'Draw all Aussparungen dimLines
                        Dim i3 As Integer = 0
                        ' Each non-empty opening gets one vertical row, i3 gaps to the right of
                        ' the box: dY, Breite and the rest of the layer height.
                        For i As Integer = 0 To aussparungen.Count - 1

                            If aussparungen(i).Laenge = 0 Or aussparungen(i).Breite = 0 Then Continue For

                            i3 += 1
                            cPreviewBase.g.Restore(gsBBNull)
                            gsBBNull = cPreviewBase.g.Save()
                            ' After the rotation, local y points right, so i3 gaps move the row to
                            ' the right of the right edge; local x raises the start to the layer's
                            ' bottom edge.
                            cPreviewBase.g.RotateTransform(-90)
                            cPreviewBase.g.TranslateTransform((-MyBBox.Top + nullOffset_Y) * cPreviewBase.s, cDimensionLine.DimLinesGap * (i3))

                            If Not aussparungen(i).dY = 0 Then cDimensionLine.Draw(aussparungen(i).dY, " dY" & (i + 1).ToString & " ")
                            cPreviewBase.g.TranslateTransform(aussparungen(i).dY * cPreviewBase.s, 0)
                            If Not aussparungen(i).Breite = 0 Then cDimensionLine.Draw(aussparungen(i).Breite, " B" & (i + 1).ToString & " ")
                            cPreviewBase.g.TranslateTransform(aussparungen(i).Breite * cPreviewBase.s, 0)

                            location = Breite - aussparungen(i).dY - aussparungen(i).Breite
                            If location <> 0 AndAlso location <> Breite Then cDimensionLine.Draw(location, "")

                        Next


                        'Breite der Aussparung
                        cPreviewBase.g.Restore(gsBBNull)
                        gsBBNull = cPreviewBase.g.Save()
                        cPreviewBase.g.RotateTransform(-90)
                        ' The layer height row sits left of the box: the total thickness plus one
                        ' gap, measured from the right edge.
                        cPreviewBase.g.TranslateTransform(0, -BBoxF.Width * cPreviewBase.s - cDimensionLine.DimLinesGap)


                        location = Math.Abs(nullOffset_Y - MyBBox.Top)
                        If location <> 0 Then cDimensionLine.Draw(location, "")
                        cPreviewBase.g.TranslateTransform(location * cPreviewBase.s, 0)

                        If Breite <> 0 Then cDimensionLine.Draw(Breite, " HS" & (wsIndex + 1).ToString)
                        cPreviewBase.g.TranslateTransform(Breite * cPreviewBase.s, 0)

                        location = MyBBox.Height - Breite - Math.Abs(nullOffset_Y - MyBBox.Top)
                        If location <> 0 Then cDimensionLine.Draw(location, "")

                    End If

                End With


                If Not isSelected Then cDimensionLine.Visible = DimLineVisibleTemp

                cPreviewBase.g.ResetTransform()

        End Select


    End Sub


    ''' <summary>
    ''' Outlines the right-view box in magenta, with the origin at its bottom-left corner, and
    ''' leaves gs and gsNull there; GesamtDicke is recomputed first.
    ''' </summary>
    Private Sub Draw_RIGHT_BoundingBox()

        With cPreviewBase.MyDataBox.LocalPosition.InputData.Geom_WandSandwich

            .WandSchichten.GesamtDicke = 0


            For i As Integer = 0 To .WandSchichten.Count - 1
                .WandSchichten.GesamtDicke += .WandSchichten(i).BauteilDicke
            Next

            Dim BBoxF As New RectangleF(0, 0, .WandSchichten.GesamtDicke, MyBBox.Height)

            BBoxF.X = BBoxF.X + cPreviewBase.PreviewAreaOffset.X
            BBoxF.Y = BBoxF.Y + cPreviewBase.PreviewAreaOffset.Y

            Dim PtF As New PointF(cPreviewBase.PreviewAreaOffset.X, cPreviewBase.PreviewAreaOffset.Y)  'Measures

            PtF.X = PtF.X + (cPreviewBase.previewArea.Width / 2 - BBoxF.Width * cPreviewBase.s / 2)
            PtF.Y = PtF.Y + (cPreviewBase.previewArea.Height / 2 + BBoxF.Height * cPreviewBase.s / 2)

            cPreviewBase.g.TranslateTransform(PtF.X, PtF.Y)

            gs = cPreviewBase.g.Save()      'verwendet für BBox
            cPreviewBase.g.ScaleTransform(1, -1)       ' setzt den Null-Punkt links unten
            cPreviewBase.gsNull = cPreviewBase.g.Save()

            Dim rectF As New RectangleF(0, 0, BBoxF.Width * cPreviewBase.s, BBoxF.Height * cPreviewBase.s)

            cPreviewBase.g.DrawRectangle(New System.Drawing.Pen(System.Drawing.Color.Magenta), rectF.X, rectF.Y, rectF.Width, rectF.Height)

        End With
    End Sub


    ''' <summary>
    ''' Draws a red dash-dot line along the layers' y = 0, using Draw_RIGHT's positioning. It starts
    ''' 1.5 gaps left of the box and ends 1.5 gaps right of it; with a width of 22, s 2 and a gap of
    ''' 20, it runs from -74 to 30.
    ''' </summary>
    Private Sub Draw_RIGHT_NullLine()

        With cPreviewBase.MyDataBox.LocalPosition.InputData.Geom_WandSandwich

            cPreviewBase.g.ResetTransform()

            Dim gesamtdicke As Single = cPreviewBase.MyDataBox.LocalPosition.InputData.Geom_WandSandwich.WandSchichten.GesamtDicke

            Dim BBoxF As New RectangleF(0, 0, gesamtdicke, MyBBox.Height)

            BBoxF.X = BBoxF.X + cPreviewBase.PreviewAreaOffset.X
            BBoxF.Y = BBoxF.Y + cPreviewBase.PreviewAreaOffset.Y

            Dim PtF As New PointF(cPreviewBase.PreviewAreaOffset.X, cPreviewBase.PreviewAreaOffset.Y)  'Measures

            PtF.X = PtF.X + (cPreviewBase.previewArea.Width / 2 + BBoxF.Width * cPreviewBase.s / 2)

            Dim adjustYmid As Single
            If .WandSchichten(0).NullOffset_Y > .WandSchichten(2).NullOffset_Y Then
                adjustYmid = 0
            Else
                adjustYmid = Math.Abs(.WandSchichten(2).NullOffset_Y - .WandSchichten(0).NullOffset_Y)
            End If

            Dim totalGehaengeHoehe As Single = MyBBox.Height * cPreviewBase.s + cGraphSymbol_Gehaenge.TotalHeight * cPreviewBase.s + 2 * cDimensionLine.DimLinesGap - adjustYmid * cPreviewBase.s
            'Gesamthöhe vom Element in einer Ansicht (Hoehe vom X-Träger wird noch nicht berücksichteigt)

            If totalGehaengeHoehe > cPreviewBase.previewArea.Height Then
                'Element höher als dargestellte Höhe (Tragrahmen ist Object ganz oben, das Element am Untern rand)

                cGraphSymbol_Gehaenge.IsExtendingBounds = True
                cGraphSymbol_Gehaenge.MaxHeight = cPreviewBase.previewArea.Height - (totalGehaengeHoehe - cGraphSymbol_Gehaenge.TotalHeight * cPreviewBase.s)
                PtF.Y = PtF.Y + (cPreviewBase.previewArea.Height - 2 * cDimensionLine.DimLinesGap)   'ist der ElementHoehe grösser als der gezeigte Bereich, muss Position nicht verschoben werden
            Else
                cGraphSymbol_Gehaenge.IsExtendingBounds = False
                PtF.Y = PtF.Y + (cPreviewBase.previewArea.Height / 2 + MyBBox.Height * cPreviewBase.s / 2 + cGraphSymbol_Gehaenge.TotalHeight * cPreviewBase.s / 2 - 2 * cDimensionLine.DimLinesGap / 2 - adjustYmid * cPreviewBase.s / 2)
            End If

            cPreviewBase.g.TranslateTransform(PtF.X, PtF.Y)

            'Nullinie
            cPreviewBase.g.TranslateTransform(0, MyBBox.Top * cPreviewBase.s)

            Dim dashPatternDef As Single() = New Single(3) {}

            dashPatternDef(0) = 16
            dashPatternDef(1) = 2
            dashPatternDef(2) = 1
            dashPatternDef(3) = 2


            Dim penNull As New System.Drawing.Pen(System.Drawing.Color.Red)
            penNull.DashPattern = dashPatternDef

            ptStart.X = -((BBoxF.Width * cPreviewBase.s) + cDimensionLine.DimLinesGap * 1.5)
            ptStart.Y = 0
            ptEnd.X = ptStart.X + ((BBoxF.Width * cPreviewBase.s) + cDimensionLine.DimLinesGap * 3)
            ptEnd.Y = ptStart.Y
            cPreviewBase.g.DrawLine(penNull, ptStart, ptEnd)

            penNull.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
            penNull.Dispose()

            cPreviewBase.g.ResetTransform()

        End With
    End Sub

    ''' <summary>
    ''' Overall right-view dimensions, drawn from gsBBNull. The total thickness D goes one gap below
    ''' the box, starting at its left edge; when bGesamtMassNoetig is set, the height H goes two
    ''' gaps to the left of the box.
    ''' </summary>
    Protected Sub Draw_RIGHT_BoundingBoxDimLines()

        If Not cDimensionLine.Visible Then Exit Sub

        Dim gesamtDicke As Single = cPreviewBase.MyDataBox.LocalPosition.InputData.Geom_WandSandwich.WandSchichten.GesamtDicke

        cPreviewBase.g.Restore(gsBBNull)
        gsBBNull = cPreviewBase.g.Save()
        cPreviewBase.g.TranslateTransform(-gesamtDicke * cPreviewBase.s, cDimensionLine.DimLinesGap)  'BBoxDimLineY_TOP_Bottom
        If Not gesamtDicke = 0 Then cDimensionLine.Draw(gesamtDicke, " D ")


        If Me.bGesamtMassNoetig Then


            cPreviewBase.g.Restore(gsBBNull)
            gsBBNull = cPreviewBase.g.Save()
            cPreviewBase.g.RotateTransform(-90)
            cPreviewBase.g.TranslateTransform(0, -gesamtDicke * cPreviewBase.s - cDimensionLine.DimLinesGap * 2)  'BBoxDimLineY_TOP_Left  
            If Not MyBBox.Height = 0 Then cDimensionLine.Draw(MyBBox.Height, " H ")

        End If

    End Sub

    Protected Overloads Sub Draw_TOP(ByVal elemType As cInputData.enElementTyp, ByVal wsIndex As Integer)
        Dim id As cInputData = cPreviewBase.MyDataBox.LocalPosition.InputData

    End Sub
End Class
