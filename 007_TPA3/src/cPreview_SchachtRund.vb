' Draws the top, front and right previews of the Geom_SchachtRund geometry: concentric circles in
' top view, and in the side views a shaded rectangle with dashed inner walls, plus point loads,
' anchors, the Schwerpunkt symbol, the Gehaenge and dimension lines. SetScale derives the scale s
' from DurchmesserAussen and BauteilDicke, and the draw methods multiply every model length by
' that s. SetNullPt (or Draw_TOP itself) moves the origin, saves gs, flips Y and saves gsNull.
' Each symbol restores gsNull and saves it again before its own translation, and each dimension
' line does the same with gs. Every draw method ends with ResetTransform so the next view starts
' from an identity transform.
Option Strict Off
Option Explicit On
Imports System.Math
Imports System.Drawing.Drawing2D

''' <summary>
''' None of the overrides in this class reads its elemType argument; geometry always comes from the
''' Geom_SchachtRund of the current input data.
''' </summary>
Public Class cPreview_SchachtRund
    Inherits cPreview_PlatteStd

    ''' <summary>
    ''' Returns the drawing origin in page units and leaves it applied as a translation; Draw_FRONT
    ''' and Draw_RIGHT pass that value on as ptPic to DrawGehaenge.
    ''' </summary>
    Protected Overrides Function SetNullPt(ByRef MyObj As IGeometryBasics, ByVal elemHeight As Single, ByVal elemLength As Single) As PointF
        Dim ptMinSpace As Single  'Minimal space between bottom of element and bottom of available area

        With MyDataBox.LocalPosition.InputData
            ' Only the SchachtKasten_InSohleInnen arrangement is placed here; every other
            ' arrangement falls through to the base placement.
            If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
                Dim result As New PointF(PreviewAreaOffset.X, PreviewAreaOffset.Y)
                ' Counts only Aussparungen with both Laenge and Breite nonzero, because each one
                ' adds a row of dimension lines that needs vertical room; for example three
                ' entries, one with Breite 0, give 2.
                Dim CountOfAussp As Integer = 0
                For jj = 0 To MyObj.Aussparungen.Count - 1
                    If MyObj.Aussparungen(jj).Laenge = 0 Or MyObj.Aussparungen(jj).Breite = 0 Then Continue For
                    CountOfAussp += 1
                Next
                ' Centres the element horizontally: with a width of 400, elemLength 2 and s 100, X
                ' moves by 200 - 100 = 100.
                result.X += ((previewArea.Width / 2) - (elemLength * s) / 2)
                ' Room needed below the element so the Gehaenge symbol fits: its TotalHeight minus
                ' the part that can sit inside the wall (BauteilDicke - DeckelDicke); for example
                ' 3 - (2 - 0.2) = 1.2 model units.
                ptMinSpace = (cGraphSymbol_Gehaenge.TotalHeight - (.Geom_SchachtRund.BauteilDicke - .Geom_SchachtRund.DeckelDicke))
                ' A Gehaenge shorter than that inner height needs no extra room, so a negative
                ' result is clamped to 0 rather than shrinking the layout.
                If ptMinSpace < 0 Then ptMinSpace = 0
                ' Total pixel height = element + Gehaenge room + one DimLinesGap per counted
                ' Aussparung plus two; with elemHeight 2, s 50, ptMinSpace 1.2, gap 20 and one
                ' Aussparung this is 100 + 60 + 60 = 220.
                Dim totalHeigth = elemHeight * s + ptMinSpace * s + cDimensionLine.DimLinesGap * (CountOfAussp + 2)
                ' If the stack does not fit, the Gehaenge symbol is told to shrink instead of
                ' shrinking the element.
                If totalHeigth > previewArea.Height Then
                    cGraphSymbol_Gehaenge.IsExtendingBounds = True
                    ' The Gehaenge gets whatever height is left after the element and dimension
                    ' rows: with the numbers above and a height of 200, MaxHeight = 200 - (220 -
                    ' 60) = 40.
                    cGraphSymbol_Gehaenge.MaxHeight = previewArea.Height - (totalHeigth - ptMinSpace * s)
                    ' In the overflow case the origin sits just above the reserved dimension rows,
                    ' 200 - 60 = 140 below the top of the area.
                    result.Y += previewArea.Height - (cDimensionLine.DimLinesGap * (CountOfAussp + 2))
                Else
                    cGraphSymbol_Gehaenge.IsExtendingBounds = False
                    ' When everything fits, the origin is placed so the whole stack is centred:
                    ' with a height of 300 it is 150 + 50 + 30 - 30 = 200 below the top; after the
                    ' Y flip the element then rises 100 px from there.
                    result.Y += (previewArea.Height / 2) + (elemHeight * s) / 2 + (ptMinSpace * s) / 2 - (cDimensionLine.DimLinesGap * (CountOfAussp + 2)) / 2
                End If
                ' gs is saved before the flip so dimension lines drawn later from gs use unflipped
                ' text orientation.
                g.TranslateTransform(result.X, result.Y)
                gs = g.Save()
                ' After this flip positive Y runs upward from the origin, so model heights are
                ' drawn above the point returned here.
                g.ScaleTransform(1, -1) 'Drawing orientation make nice
                ' gsNull is the flipped origin state that every symbol restores before applying
                ' its own offset.
                gsNull = g.Save()
                Return result
            Else
                ' Other arrangements use the placement of cPreview_PlatteStd.
                Return MyBase.SetNullPt(MyObj, elemHeight, elemLength)
            End If
        End With

    End Function

    ''' <summary>
    ''' Chooses one scale s for the current element so that it fits inside the preview area minus
    ''' BBoxMargin and, when dimension lines are shown, one DimLinesGap on every side.
    ''' </summary>
    Protected Overrides Function SetScale(ByVal elemType As cInputData.enElementTyp) As Single
        Dim nullRefPtOffset As Integer
        Dim MyCurrentData As cInputData
        Dim currentGeometrie As cGeometrie_SchachtRund
        MyCurrentData = MyDataBox.LocalPosition.InputData
        With MyCurrentData
            currentGeometrie = .Geom_SchachtRund
            With currentGeometrie
                Dim currentElementHeight As Single = .BauteilDicke
                Dim currentElementLength As Single = .DurchmesserAussen
                ' A zero BauteilDicke or DurchmesserAussen yields s = 0 instead of dividing by
                ' zero, and all drawn sizes then collapse to 0.
                If currentElementHeight <> 0 And currentElementLength <> 0 Then
                    ' One DimLinesGap is reserved per side only while dimension lines are visible;
                    ' the same value is stored in DimensionLinesMargin below.
                    If cDimensionLine.Visible = True Then
                        nullRefPtOffset = cDimensionLine.DimLinesGap
                    Else
                        nullRefPtOffset = 0
                    End If
                    Dim areaTot As New SizeF
                    ' Example: an area of 400 x 300, BBoxMargin 10 and gap 20 leave 240 in height
                    ' and 340 in width.
                    areaTot.Height = previewArea.Height - (2 * BBoxMargin) - (2 * nullRefPtOffset)
                    areaTot.Width = previewArea.Width - (2 * BBoxMargin) - (2 * nullRefPtOffset)
                    ' For a tall element (DurchmesserAussen 2, BauteilDicke 3) s = Min(240 / 3,
                    ' 340 / 2) = 80; otherwise DurchmesserAussen bounds both directions, e.g. 4
                    ' gives Min(60, 85) = 60, so the same s also fits the DurchmesserAussen square
                    ' drawn in Draw_TOP.
                    If currentGeometrie.DurchmesserAussen < currentGeometrie.BauteilDicke Then
                        s = Min(areaTot.Height / currentElementHeight, areaTot.Width / currentElementLength)
                    Else
                        s = Min(areaTot.Height / currentGeometrie.DurchmesserAussen, areaTot.Width / currentGeometrie.DurchmesserAussen)
                    End If
                    ' A preview area smaller than its margins makes areaTot negative (height 30
                    ' gives 30 - 20 - 40 = -30), and the clamp keeps s at 0 rather than mirroring
                    ' the drawing.
                    If s < 0 Then s = 0
                Else
                    s = 0
                End If
                ' Records the per-side gap that was actually reserved, 0 when dimension lines are
                ' hidden.
                DimensionLinesMargin = nullRefPtOffset
                Return s
            End With
        End With
    End Function

    ''' <summary>
    ''' The per-view variant only chooses which two lengths describe the view and leaves the fitting
    ''' to CalculateScale.
    ''' </summary>
    Protected Overrides Function SetScale(ByVal elemType As cInputData.enElementTyp, ByVal viewType As enViewType) As Single
        Dim MyCurrentData As cInputData
        Dim currentGeometrie As cGeometrie_SchachtRund
        Dim currentElementHeight, currentElementLength As Single

        MyCurrentData = MyDataBox.LocalPosition.InputData
        With MyCurrentData
            currentGeometrie = .Geom_SchachtRund
            With currentGeometrie
                ' Top view is the DurchmesserAussen square; front and right views are both
                ' BauteilDicke high and DurchmesserAussen wide. A view type not listed leaves both
                ' lengths at 0.
                Select Case viewType
                    Case enViewType.Top
                        currentElementHeight = .DurchmesserAussen
                        currentElementLength = .DurchmesserAussen
                    Case enViewType.Front
                        currentElementHeight = .BauteilDicke
                        currentElementLength = .DurchmesserAussen
                    Case enViewType.Right
                        currentElementHeight = .BauteilDicke
                        currentElementLength = .DurchmesserAussen
                End Select
                ' The geometry and view are passed along as well, so CalculateScale can use more
                ' than the two lengths.
                Return CalculateScale(currentElementHeight, currentElementLength, currentGeometrie, viewType)
            End With
        End With
    End Function


    '#########################################################################################################
    'Name:              Draw_TOP
    'Funktion:          Zeichnet die Draufsicht des runden Schachts
    '#########################################################################################################

    Protected Overrides Sub Draw_TOP(ByVal elemType As cInputData.enElementTyp)

        ' Draw_TOP does not call SetNullPt; it places its own origin but saves gs and gsNull in
        ' the same order, so Restore(gs) and Restore(gsNull) mean the same thing in all three
        ' views.
        Dim MyCurrentData As cInputData
        Dim currentGeometrie As cGeometrie_SchachtRund
        Dim currentElementHeight, currentElementLength As Single

        MyCurrentData = MyDataBox.LocalPosition.InputData
        With MyCurrentData
            currentGeometrie = .Geom_SchachtRund
            currentElementHeight = currentGeometrie.DurchmesserAussen
            currentElementLength = currentGeometrie.DurchmesserAussen
            ' Starts from an identity transform so the translation below is absolute and not added
            ' to a previous view's origin.
            g.ResetTransform()

            'fill grid with 60% grey and lined black -----------------------------------------
            Dim boxwidth As Single = currentElementLength
            ' Used only for the inner disc when DeckelModus is Unten; the outer ring uses the
            ' shared brushFilling.
            Dim colorFilling As Color = Color.FromArgb(150, 150, 140)
            Dim ptPic As New PointF(PreviewAreaOffset.X, PreviewAreaOffset.Y)
            ' Origin at the bottom-left corner of the circle's bounding square: with an area of
            ' 400 x 300, DurchmesserAussen 2 and s 100 it moves by (100, 250) from
            ' PreviewAreaOffset.
            ptPic.X += ((previewArea.Width / 2) - (boxwidth * s) / 2)
            ptPic.Y += ((previewArea.Height / 2) + (currentElementHeight * s) / 2)
            g.TranslateTransform(ptPic.X, ptPic.Y)
            ' Unflipped origin state, restored later by the dimension-line block.
            gs = g.Save()
            Dim ptFirstNull(0) As PointF 'Record Origin of coordinate system in device units
            ptFirstNull(0) = New PointF(0, 0) 'With null-reference-point
            ' Converts the origin (0, 0) after the translation but before the flip, so
            ' FireNullChanged_TOP_Platte receives the translated corner.
            TransformPoints(g, CoordinateSpace.Page, CoordinateSpace.World, ptFirstNull)
            'Fire Origin of coordinate system in device units to ScreenPreview-Form
            FireNullChanged_TOP_Platte(ptFirstNull(0))

            ' With Y flipped, the ellipse bounding rectangles below extend upward from the origin,
            ' as in the side views.
            g.ScaleTransform(1, -1) 'Drawing orientation make nice
            gsNull = g.Save()
            Dim gridRect As New RectangleF(0, 0, boxwidth * s, currentElementHeight * s)
            ' Fills and outlines the outer circle first so the inner circle drawn next lies on top
            ' of it.
            g.FillEllipse(brushFilling, gridRect)
            g.DrawEllipse(penLine, gridRect.X, gridRect.Y, gridRect.Width, gridRect.Height)
            ' Shifts by half the wall thickness in both axes so the inner circle is concentric:
            ' DurchmesserAussen 2, DurchmesserInnen 1.6 and s 100 give a 20 px shift and a 160 px
            ' inner circle.
            g.TranslateTransform((currentGeometrie.DurchmesserAussen - currentGeometrie.DurchmesserInnen) / 2 * s, (currentGeometrie.DurchmesserAussen - currentGeometrie.DurchmesserInnen) / 2 * s)
            gridRect = New RectangleF(0, 0, currentGeometrie.DurchmesserInnen * s, currentGeometrie.DurchmesserInnen * s)
            ' The inner disc is painted in colorFilling for Unten and in white for Kein; for Oben
            ' it keeps the outer fill and only its outline changes.
            If currentGeometrie.DeckelModus = cInputData.enDeckelModus.Unten Then
                Using brushLid As New SolidBrush(colorFilling)
                    g.FillEllipse(brushLid, gridRect)
                End Using
            ElseIf currentGeometrie.DeckelModus = cInputData.enDeckelModus.Kein Then
                Using brushOpen As New SolidBrush(Color.White)
                    g.FillEllipse(brushOpen, gridRect)
                End Using
            End If
            ' For Oben the inner circle outline is drawn with an 8-on, 4-off dash pattern.
            If currentGeometrie.DeckelModus = cInputData.enDeckelModus.Oben Then
                Dim myDash() As Single = {8.0!, 4.0!, 8.0!, 4.0!}
                penLine.DashPattern = myDash
            End If
            g.DrawEllipse(penLine, gridRect.X, gridRect.Y, gridRect.Width, gridRect.Height)
            ' penLine is shared with later drawing, so its style is set back to solid after the
            ' dashed outline.
            penLine.DashStyle = DashStyle.Solid

            'Grafische Elemente - Einfachsymbole - Punktlasten
            Dim MyExstingLoads As cPointLoadList = MyCurrentData.GetCurrentGeometry.Punktlasten
            ' Each load restores gsNull and saves it again because restoring a saved state drops
            ' it from the stack; the fresh save keeps gsNull usable and makes every translation
            ' start at the flipped origin instead of adding up.
            For index As Integer = 0 To MyExstingLoads.Count - 1
                g.Restore(gsNull)
                gsNull = g.Save()
                g.TranslateTransform(MyExstingLoads(index).dX * s, MyExstingLoads(index).dY * s)
                ' Colours are set again before each Draw call, so any colour left on these members
                ' by other drawing code is replaced with green here.
                cGraphSymbol_PointLoad.penAxe = New Pen(Color.Green)
                cGraphSymbol_PointLoad.penSymbol = New Pen(Color.DarkGreen)
                cGraphSymbol_PointLoad.brushSymbol = New SolidBrush(Color.Green)
                cGraphSymbol_PointLoad.Draw(index)
                ' The selection frame is drawn only for the selected load and only while the
                ' "tpGewicht" section is active.
                If index = MyExstingLoads.SelectedIndex AndAlso Me.DataSectionName = "tpGewicht" Then
                    cGraphSymbol_ItemSelection.Draw(New SizeF(cGraphSymbol_PointLoad.AxeLenght, cGraphSymbol_PointLoad.AxeLenght))
                End If
            Next

            'Grafische Elemente - Komplexsymbole ------------------------------------------------------
            If MyDataBox.LocalPosition.Results.IsValid Then
                'Draw Traverse in background -> before lines and anchors
                If MyCurrentData.GehaengeTyp = cInputData.enGehaengeTyp.Traverse Then
                    ' The traverse, Seilen, Schwerpunkt and anchor symbols are drawn only when
                    ' Results.IsValid; a traverse is drawn only for the Traverse and
                    ' DoppelTraverse Gehaenge types.
                    g.Restore(gsNull)
                    gsNull = g.Save()
                    cGraphSymbol_Traverse.Draw(s, enViewType.Top)
                ElseIf MyCurrentData.GehaengeTyp = cInputData.enGehaengeTyp.DoppelTraverse Then
                    g.Restore(gsNull)
                    gsNull = g.Save()
                    cGraphSymbol_DoppelTraverse.Draw(s)
                End If
                'always
                g.Restore(gsNull)
                gsNull = g.Save()
                ' Seilen are drawn for every Gehaenge type, and after any traverse so they lie on
                ' top of it.
                cGraphSymbol_Seilen.Draw(s)

                'Schwerpunkt Symbol einzeichnen
                With MyDataBox.LocalPosition.Results
                    g.Restore(gsNull)
                    gsNull = g.Save()
                    ' The centre symbol is placed at the Schwerpunkt X and Y, scaled by s,
                    ' relative to the bottom-left corner of the circle.
                    g.TranslateTransform(.Schwerpunkt.X * s, .Schwerpunkt.Y * s)
                    cGraphSymbol_HeavinessCenter.Draw(0)
                End With

                '###########################################################################
                '### Print Verankerungen
                '###########################################################################
                Dim LiftPointsLoads As Boolean = True
                ' LiftPointsLoads stays True when every AnkerLage has dX = 0 and dY = 0, including
                ' an empty list; the first anchor with any nonzero offset clears it and stops the
                ' scan.
                With MyDataBox.LocalPosition.InputData
                    For kk = 0 To .AnkerLage.Count - 1
                        If (.AnkerLage(kk).dX <> 0 OrElse .AnkerLage(kk).dY <> 0) Then
                            LiftPointsLoads = False
                            Exit For
                        End If
                    Next
                End With

                ' Anchor symbols and the anchor circle are skipped entirely when all anchors sit
                ' at the origin.
                If Not LiftPointsLoads Then

                    '#######################################
                    '###### Draw  Anchor - Symbols
                    '#######################################
                    With MyDataBox.LocalPosition.InputData
                        For iAnkerPos = 0 To .AnkerLage.Count - 1

                            g.Restore(gsNull)
                            gsNull = g.Save()
                            ' Each anchor is translated from the flipped origin by its own dX and
                            ' dY, scaled by s.
                            g.TranslateTransform(.AnkerLage(iAnkerPos).dX * s, .AnkerLage(iAnkerPos).dY * s)

                            ' Valid anchors are blue and invalid ones red; new pens and brushes
                            ' are assigned for every anchor so one anchor's colour never carries
                            ' over to the next.
                            If .AnkerLage(iAnkerPos).Valid Then
                                cGraphSymbol_Anchor.penAxe = New Pen(Color.Blue)
                                cGraphSymbol_Anchor.penSymbol = New Pen(Color.Blue)
                                cGraphSymbol_Anchor.brushSymbol = New SolidBrush(Color.Blue)
                            Else
                                cGraphSymbol_Anchor.penAxe = New Pen(Color.Red)
                                cGraphSymbol_Anchor.penSymbol = New Pen(Color.Red)
                                cGraphSymbol_Anchor.brushSymbol = New SolidBrush(Color.Red)
                            End If

                            cGraphSymbol_Anchor.Draw(iAnkerPos)
                            ' The selection frame appears only in manuell mode, only for the
                            ' selected AnkerLage, and only while the "tpAnkerAnordnung" section is
                            ' active.
                            If MyDataBox.LocalPosition.InputData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.manuell AndAlso iAnkerPos = MyDataBox.LocalPosition.InputData.AnkerLage.SelectedIndex AndAlso DataSectionName = "tpAnkerAnordnung" Then
                                cGraphSymbol_ItemSelection.Draw(New SizeF(cGraphSymbol_Anchor.AxeLenght, cGraphSymbol_Anchor.AxeLenght))
                            End If
                        Next
                    End With

                    'AnkerAnordnungsRadius
                    Dim anchorRadius As Single = MyDataBox.LocalPosition.Results.AnkerAnordnungsRadius

                    '#######################################
                    '###### Draw  Anchor - Circle
                    '#######################################
                    With MyDataBox.LocalPosition.Results
                        ' The dotted anchor circle is drawn only in automatisch mode, with exactly
                        ' three anchors, and when the Schwerpunkt lies within 0.01 of the circle
                        ' centre in both X and Y.
                        Select Case MyDataBox.LocalPosition.InputData.AnkerAnordnungsModus
                            Case cInputData.enAnkerAnordnungsModus.automatisch
                                If MyDataBox.LocalPosition.InputData.AnkerLage.Count = 3 Then
                                    ' The centre of the DurchmesserAussen square is
                                    ' (DurchmesserAussen / 2, DurchmesserAussen / 2); with
                                    ' DurchmesserAussen 2 and a Schwerpunkt of (1.005, 0.998) both
                                    ' differences are below 0.01, so the circle is drawn.
                                    Dim diffX As Single = Abs(MyCurrentData.Geom_SchachtRund.DurchmesserAussen / 2 - .Schwerpunkt.X)
                                    Dim diffY As Single = Abs(MyCurrentData.Geom_SchachtRund.DurchmesserAussen / 2 - .Schwerpunkt.Y)
                                    If diffX < 0.01 AndAlso diffY < 0.01 Then
                                        g.Restore(gsNull)
                                        gsNull = g.Save()
                                        ' Moves to the corner of the circle's bounding square:
                                        ' Schwerpunkt (1, 1), radius 0.7 and s 100 give (30, 30),
                                        ' and the 140 px square is then centred on (100, 100).
                                        g.TranslateTransform((.Schwerpunkt.X - .AnkerAnordnungsRadius) * s, (.Schwerpunkt.Y - .AnkerAnordnungsRadius) * s)
                                        Dim circleDash(3) As Single
                                        circleDash(0) = 1
                                        circleDash(1) = 6
                                        circleDash(2) = 1
                                        circleDash(3) = 6
                                        Dim penCircle As New Pen(Color.DimGray)
                                        penCircle.DashPattern = circleDash
                                        ' Smoothing is raised only for this circle and set back to
                                        ' Default right after, so the other drawing keeps its
                                        ' normal mode.
                                        g.SmoothingMode = SmoothingMode.HighQuality
                                        g.DrawEllipse(penCircle, New RectangleF(0, 0, anchorRadius * 2 * s, anchorRadius * 2 * s))
                                        g.SmoothingMode = SmoothingMode.Default
                                        ' This pen is created locally for the circle and disposed
                                        ' here after its single use.
                                        penCircle.Dispose()
                                    End If
                                End If
                        End Select
                    End With
                End If
            End If

        End With

        '### Add Another Measurement to Dimension Line Object###
        If cDimensionLine.Visible = True Then
            ' Dimension lines are drawn whether or not Results is valid, depending only on
            ' cDimensionLine.Visible.
            MyCurrentData = MyDataBox.LocalPosition.InputData
            ' Restoring gs also drops the gsNull state saved after it, which is why every
            ' gsNull-based symbol is drawn before this block.
            g.Restore(gs)
            gs = g.Save()
            ' Rotating by -90 degrees puts the measured direction along the drawing's vertical
            ' axis, and the -DimLinesGap shift moves the line one gap away from the circle.
            g.RotateTransform(-90)
            g.TranslateTransform(0, -cDimensionLine.DimLinesGap)
            ' In this view currentElementHeight and currentElementLength are both
            ' DurchmesserAussen, so the da dimension is drawn only when that diameter is nonzero.
            If currentElementHeight <> 0 AndAlso currentElementLength <> 0 Then
                cDimensionLine.Draw(currentElementLength, " da ")
            End If

            'Lines
            g.DrawLine(penDimLine, 0, 0, 0, currentGeometrie.DurchmesserAussen / 2 * s + cDimensionLine.DimLinesGap)
            ' Extension lines run from the dimension line to half the diameter plus one gap, i.e.
            ' as far as the circle's horizontal centre line.
            g.DrawLine(penDimLine, currentGeometrie.DurchmesserAussen * s, 0, currentGeometrie.DurchmesserAussen * s, currentGeometrie.DurchmesserAussen / 2 * s + cDimensionLine.DimLinesGap)

            '-----------------------------------------------------------------------------
            g.Restore(gs)
            ' Places the di dimension one gap beyond the far side of the DurchmesserAussen square,
            ' then shifts it by half the wall thickness so it starts at the inner circle's edge.
            gs = g.Save()
            g.RotateTransform(-90)
            g.TranslateTransform(0, currentGeometrie.DurchmesserAussen * s + cDimensionLine.DimLinesGap)
            g.TranslateTransform((currentGeometrie.DurchmesserAussen - currentGeometrie.DurchmesserInnen) / 2 * s, 0)
            ' di is skipped when DurchmesserInnen is 0, but its extension lines below are drawn in
            ' every case.
            If currentElementHeight <> 0 AndAlso currentGeometrie.DurchmesserInnen <> 0 Then
                cDimensionLine.Draw(currentGeometrie.DurchmesserInnen, " di ")
            End If

            'Lines
            g.DrawLine(penDimLine, 0, 0, 0, -currentGeometrie.DurchmesserAussen / 2 * s - cDimensionLine.DimLinesGap)
            ' These extension lines point back toward the circle, hence the negative lengths.
            g.DrawLine(penDimLine, currentGeometrie.DurchmesserInnen * s, 0, currentGeometrie.DurchmesserInnen * s, -currentGeometrie.DurchmesserAussen / 2 * s - cDimensionLine.DimLinesGap)
            '#####################################################################################################
            '###     Draw additional dimensionlines for anchors
            '#####################################################################################################

            If MyCurrentData.AnkerAnzahl = 4 Then

                '#####################################################################################################
                '### Horizontal
                If currentElementHeight <> 0 AndAlso MyCurrentData.AnkerLage(0).dX <> 0 Then
                    ' Four-anchor chains need AnkerLage entries 0, 1 and 2, and are drawn only
                    ' when the first anchor's dX is nonzero. Each piece starts where the last one
                    ' ended: DurchmesserAussen 2 with dX values 0.5 and 1.5 gives 0.5, 1.0 and
                    ' 0.5, which add up to 2.
                    g.Restore(gs) 'Reset Scaling and Translations
                    gs = g.Save()
                    g.TranslateTransform(0, cDimensionLine.DimLinesGap * 1)
                    cDimensionLine.Draw(MyCurrentData.AnkerLage(0).dX, " <A1x ")

                    g.Restore(gs)
                    gs = g.Save()
                    g.TranslateTransform(MyCurrentData.AnkerLage(0).dX * s, cDimensionLine.DimLinesGap * 1)
                    cDimensionLine.Draw(MyCurrentData.AnkerLage(1).dX - MyCurrentData.AnkerLage(0).dX, " A1x<>A2x ")

                    g.Restore(gs)
                    gs = g.Save()
                    g.TranslateTransform(MyCurrentData.AnkerLage(1).dX * s, cDimensionLine.DimLinesGap * 1)
                    ' The last piece closes at currentElementHeight, which in this view equals
                    ' DurchmesserAussen.
                    cDimensionLine.Draw(currentElementHeight - MyCurrentData.AnkerLage(1).dX, " A2x> ")
                End If

                '#####################################################################################################
                '### Vertikal
                If currentElementHeight <> 0 AndAlso MyCurrentData.AnkerLage(0).dY <> 0 Then
                    ' The vertical chain uses AnkerLage 0 and 2 on the rotated axis, two gaps from
                    ' the circle, so it clears the da line at one gap.
                    g.Restore(gs) 'Reset Scaling and Translations
                    gs = g.Save()
                    g.RotateTransform(-90)
                    g.TranslateTransform(0, -cDimensionLine.DimLinesGap * 2)
                    cDimensionLine.Draw(MyCurrentData.AnkerLage(0).dY, " <A1y ")

                    g.Restore(gs)
                    gs = g.Save()
                    g.RotateTransform(-90)
                    g.TranslateTransform(MyCurrentData.AnkerLage(0).dY * s, -cDimensionLine.DimLinesGap * 2)
                    ' Measures from anchor 1 to anchor 3 in Y; a third anchor with a smaller dY
                    ' than the first gives a negative length.
                    cDimensionLine.Draw(MyCurrentData.AnkerLage(2).dY - MyCurrentData.AnkerLage(0).dY, " A1y<>A3y ")

                    g.Restore(gs)
                    gs = g.Save()
                    g.RotateTransform(-90)
                    g.TranslateTransform(MyCurrentData.AnkerLage(2).dY * s, -cDimensionLine.DimLinesGap * 2)
                    cDimensionLine.Draw(currentElementHeight - MyCurrentData.AnkerLage(2).dY, " A3y> ")
                End If
            End If

            ' With three anchors each offset is measured from the origin, not chained, and each
            ' anchor gets its own row (gaps 1 to 3 for X, 2 to 4 for Y) so the labels do not
            ' overlap.
            If MyCurrentData.AnkerAnzahl = 3 Then

                '#####################################################################################################
                '### Horizontal
                g.Restore(gs) 'Reset Scaling and Translations
                gs = g.Save()
                g.TranslateTransform(0, cDimensionLine.DimLinesGap * 1)
                ' The currentElementHeight guard skips every anchor dimension when
                ' DurchmesserAussen is 0.
                If currentElementHeight <> 0 Then cDimensionLine.Draw(MyCurrentData.AnkerLage(0).dX, " A1x ")

                g.Restore(gs)
                gs = g.Save()
                g.TranslateTransform(0, cDimensionLine.DimLinesGap * 2)
                If currentElementHeight <> 0 Then cDimensionLine.Draw(MyCurrentData.AnkerLage(1).dX, " A2x ")

                g.Restore(gs)
                gs = g.Save()
                g.TranslateTransform(0, cDimensionLine.DimLinesGap * 3)
                If currentElementHeight <> 0 Then cDimensionLine.Draw(MyCurrentData.AnkerLage(2).dX, " A3x ")
                '#####################################################################################################
                '### Vertikal
                g.Restore(gs) 'Reset Scaling and Translations
                gs = g.Save()
                ' The vertical rows begin at two gaps because the da dimension already occupies
                ' the first gap on this side.
                g.RotateTransform(-90)
                g.TranslateTransform(0, -cDimensionLine.DimLinesGap * 2)
                If currentElementHeight <> 0 Then cDimensionLine.Draw(MyCurrentData.AnkerLage(0).dY, " A1y ")

                g.Restore(gs)
                gs = g.Save()
                g.RotateTransform(-90)
                g.TranslateTransform(0, -cDimensionLine.DimLinesGap * 3)
                If currentElementHeight <> 0 Then cDimensionLine.Draw(MyCurrentData.AnkerLage(1).dY, " A2y ")

                g.Restore(gs)
                gs = g.Save()
                g.RotateTransform(-90)
                g.TranslateTransform(0, -cDimensionLine.DimLinesGap * 4)
                If currentElementHeight <> 0 Then cDimensionLine.Draw(MyCurrentData.AnkerLage(2).dY, " A3y ")
            End If

        End If

        ' Leaves an identity transform for whatever draws next.
        g.ResetTransform()

    End Sub

    '#########################################################################################################
    'Name:              Draw_FRONT (sub)
    'Funktion:          Zeichnet die Vorderansicht des runden Schachts
    '#########################################################################################################

    Protected Overrides Sub Draw_FRONT(ByVal elemType As cInputData.enElementTyp)

        Dim MyCurrentData As cInputData
        Dim currentGeometrie As cGeometrie_SchachtRund
        Dim currentElementHeight, currentElementLength As Single

        ' Front view: the element is BauteilDicke high and DurchmesserAussen wide; the origin, gs
        ' and gsNull come from SetNullPt, so that call must come before any drawing here.
        MyCurrentData = MyDataBox.LocalPosition.InputData
        With MyCurrentData
            currentGeometrie = .Geom_SchachtRund
            ' The reset comes before SetNullPt because SetNullPt adds its translation to the
            ' current transform.
            g.ResetTransform()
            currentElementHeight = currentGeometrie.BauteilDicke
            currentElementLength = currentGeometrie.DurchmesserAussen

            ' ptPic keeps the origin for DrawGehaenge, which is called after other translations
            ' have been applied.
            Dim ptPic As PointF = Me.SetNullPt(currentGeometrie, currentElementHeight, currentElementLength)

            'fill grid with gradient grey background -----------------------------------------
            Dim gridRect As New RectangleF(0, 0, currentElementLength * s, currentElementHeight * s)
            Dim colorFilling As Color = Color.FromArgb(110, 110, 100)
            Dim brushFilling As Drawing2D.LinearGradientBrush
            Dim myRectangle As Rectangle
            ' The body is filled as two half-width gradients: the left half with angle 180 and the
            ' right half with angle 0, so both are white at the centre line and shade to
            ' colorFilling toward the outer edges. CInt rounds the half width, e.g. 2 / 2 * 100.7
            ' gives 101.
            myRectangle = New Rectangle(0, 0, CInt(currentElementLength / 2 * s), CInt(currentElementHeight * s))
            brushFilling = New LinearGradientBrush(myRectangle, Color.White, colorFilling, 180)
            g.FillRectangle(brushFilling, myRectangle)
            brushFilling.Dispose()
            myRectangle = New Rectangle(CInt(currentElementLength / 2 * s), 0, CInt(currentElementLength / 2 * s), CInt(currentElementHeight * s))
            brushFilling = New LinearGradientBrush(myRectangle, Color.White, colorFilling, 0)
            brushFilling.WrapMode = WrapMode.TileFlipXY
            g.FillRectangle(brushFilling, myRectangle)
            brushFilling.Dispose()

            ' The outline uses the unrounded gridRect, so it follows the true scaled size even
            ' where the rounded fills are a pixel off.
            g.DrawRectangle(penLine, gridRect.X, gridRect.Y, gridRect.Width, gridRect.Height)

            Dim myDash(3) As Single
            myDash(0) = 8
            myDash(1) = 4
            myDash(2) = 8
            myDash(3) = 4
            Dim penRohr As New Pen(Color.Black)
            penRohr.DashPattern = myDash
            ' Inner wall lines are drawn at half the wall thickness from each side:
            ' DurchmesserAussen 2, DurchmesserInnen 1.6 and s 100 put them at 20 and 180 px.
            ptStart.X = (currentGeometrie.DurchmesserAussen - currentGeometrie.DurchmesserInnen) / 2 * s
            ptEnd.X = ptStart.X
            ' Y runs upward from the bottom here; with BauteilDicke 2, DeckelDicke 0.2 and s 100
            ' the wall lines span 20 to 200 for Unten, 0 to 180 for Oben, and the full 0 to 200
            ' otherwise.
            If currentGeometrie.DeckelModus = cInputData.enDeckelModus.Unten Then
                ptStart.Y = currentGeometrie.DeckelDicke * s
                ptEnd.Y = currentElementHeight * s
            ElseIf currentGeometrie.DeckelModus = cInputData.enDeckelModus.Oben Then
                ptStart.Y = 0
                ptEnd.Y = currentElementHeight * s - currentGeometrie.DeckelDicke * s
            Else
                ptStart.Y = 0
                ptEnd.Y = currentElementHeight * s
            End If
            g.DrawLine(penRohr, ptStart, ptEnd)

            ' The mirrored wall line uses the same Y range as the first one.
            ptStart.X = currentElementLength * s - (currentGeometrie.DurchmesserAussen - currentGeometrie.DurchmesserInnen) / 2 * s
            ptEnd.X = ptStart.X
            g.DrawLine(penRohr, ptStart, ptEnd)

            ptStart.X = (currentGeometrie.DurchmesserAussen - currentGeometrie.DurchmesserInnen) / 2 * s
            ptEnd.X = currentElementLength * s - (currentGeometrie.DurchmesserAussen - currentGeometrie.DurchmesserInnen) / 2 * s
            ' A horizontal line between the two walls marks the inner face of the lid: at
            ' DeckelDicke from the bottom for Unten and from the top for Oben; Kein draws none.
            If currentGeometrie.DeckelModus = cInputData.enDeckelModus.Unten Then
                ptStart.Y = currentGeometrie.DeckelDicke * s
                ptEnd.Y = ptStart.Y
                g.DrawLine(penRohr, ptStart, ptEnd)
            ElseIf currentGeometrie.DeckelModus = cInputData.enDeckelModus.Oben Then
                ptStart.Y = currentElementHeight * s - currentGeometrie.DeckelDicke * s
                ptEnd.Y = ptStart.Y
                g.DrawLine(penRohr, ptStart, ptEnd)
            End If
            ' penRohr is local and disposed here; the shared penLine is not changed in this view.
            penRohr.Dispose()

            With MyDataBox.LocalPosition
                If .Results.IsValid Then
                    g.Restore(gsNull)
                    gsNull = g.Save()
                    ' Front view plots the Schwerpunkt by its X and Z components.
                    g.TranslateTransform(.Results.Schwerpunkt.X * s, .Results.Schwerpunkt.Z * s)
                    cGraphSymbol_HeavinessCenter.Draw(-1)

                    ' Anchors and the Gehaenge are drawn only when Results is valid, after the
                    ' centre symbol; DrawGehaenge receives the origin that SetNullPt returned.
                    DrawAnker(currentElementHeight, enViewType.Front)
                    DrawGehaenge(ptPic, currentElementHeight, currentElementLength, cPreviewBase.enViewType.Front)
                End If
            End With

        End With

        '### Add Another Measurement to Dimension Line Object###
        If cDimensionLine.Visible = True Then
            MyCurrentData = MyDataBox.LocalPosition.InputData
            ' As in the top view, restoring gs ends the gsNull state, so everything saved from
            ' gsNull must be drawn before this point.
            g.Restore(gs)
            gs = g.Save()
            g.TranslateTransform(0, cDimensionLine.DimLinesGap)
            ' The da dimension runs along the bottom, one gap below the element; the height H runs
            ' along the rotated side one gap out.
            If currentElementLength <> 0 Then cDimensionLine.Draw(currentElementLength, " da ")

            g.Restore(gs)
            gs = g.Save()
            g.RotateTransform(-90)
            g.TranslateTransform(0, -cDimensionLine.DimLinesGap)
            If currentElementHeight <> 0 Then cDimensionLine.Draw(currentElementHeight, " H ")

            '-----------------------------------------------------------------------------
            g.Restore(gs)
            gs = g.Save()
            g.RotateTransform(-90)
            ' The BauteilDicke split is placed on the opposite side, one gap beyond the
            ' DurchmesserAussen width.
            g.TranslateTransform(0, currentGeometrie.DurchmesserAussen * s + cDimensionLine.DimLinesGap)
            ' The split follows the lid position: BauteilDicke 2 and DeckelDicke 0.2 give 0.2 (db)
            ' then 1.8 for Unten, 1.8 then 0.2 for Oben, and a single 2 for any other mode.
            ' Zero-length pieces are skipped, except in that last case.
            If currentGeometrie.DeckelModus = cInputData.enDeckelModus.Unten Then
                If currentGeometrie.DeckelDicke <> 0 Then cDimensionLine.Draw(currentGeometrie.DeckelDicke, " db ")
                g.TranslateTransform(currentGeometrie.DeckelDicke * s, 0)
                Dim ElemL As Single = currentGeometrie.BauteilDicke - currentGeometrie.DeckelDicke
                If ElemL <> 0 Then cDimensionLine.Draw(ElemL, "")
            ElseIf currentGeometrie.DeckelModus = cInputData.enDeckelModus.Oben Then
                Dim ElemL As Single = currentGeometrie.BauteilDicke - currentGeometrie.DeckelDicke
                If ElemL <> 0 Then cDimensionLine.Draw(ElemL, "")
                g.TranslateTransform(ElemL * s, 0)
                If currentGeometrie.DeckelDicke <> 0 Then cDimensionLine.Draw(currentGeometrie.DeckelDicke, " db ")
            Else
                cDimensionLine.Draw(currentGeometrie.BauteilDicke, "")
            End If
            '#####################################################################################################
            '###     Draw additional dimensionlines for anchors
            '#####################################################################################################

            If MyCurrentData.AnkerAnzahl = 4 Then

                '#####################################################################################################
                '### Horizontal
                If currentElementLength <> 0 AndAlso MyCurrentData.AnkerLage(0).dX <> 0 Then
                    ' Four-anchor X chain: 0 to A1x, A1x to A2x, then A2x to DurchmesserAussen. It
                    ' is placed two gaps below because the da line takes the first gap, and it
                    ' needs the first anchor's dX to be nonzero.
                    g.Restore(gs) 'Reset Scaling and Translations
                    gs = g.Save()
                    g.TranslateTransform(0, cDimensionLine.DimLinesGap * 2)
                    cDimensionLine.Draw(MyCurrentData.AnkerLage(0).dX, " <A1x ")

                    g.Restore(gs)
                    gs = g.Save()
                    g.TranslateTransform(MyCurrentData.AnkerLage(0).dX * s, cDimensionLine.DimLinesGap * 2)
                    cDimensionLine.Draw(MyCurrentData.AnkerLage(1).dX - MyCurrentData.AnkerLage(0).dX, " A1x<>A2x ")

                    g.Restore(gs)
                    gs = g.Save()
                    g.TranslateTransform(MyCurrentData.AnkerLage(1).dX * s, cDimensionLine.DimLinesGap * 2)
                    ' Closes at currentElementLength, so the three pieces always add up to
                    ' DurchmesserAussen.
                    cDimensionLine.Draw(currentElementLength - MyCurrentData.AnkerLage(1).dX, " A2x> ")
                End If

                '#####################################################################################################
                '### Vertikal
                If currentElementHeight <> 0 AndAlso MyCurrentData.AnkerLage(0).dZ <> 0 Then
                    ' Vertical chain along the height, split only at the first anchor's dZ: dZ 0.5
                    ' with BauteilDicke 2 gives 0.5 and 1.5.
                    g.Restore(gs) 'Reset Scaling and Translations
                    gs = g.Save()
                    g.RotateTransform(-90)
                    g.TranslateTransform(0, -cDimensionLine.DimLinesGap * 2)
                    cDimensionLine.Draw(MyCurrentData.AnkerLage(0).dZ, " <A1z ")

                    g.Restore(gs)
                    gs = g.Save()
                    g.RotateTransform(-90)
                    g.TranslateTransform(MyCurrentData.AnkerLage(0).dZ * s, -cDimensionLine.DimLinesGap * 2)
                    cDimensionLine.Draw(currentElementHeight - MyCurrentData.AnkerLage(0).dZ, " A1z> ")
                End If
            End If

            ' With three anchors the X offsets get separate rows at gaps 2 to 4, each measured
            ' from 0.
            If MyCurrentData.AnkerAnzahl = 3 Then

                '#####################################################################################################
                '### Horizontal
                g.Restore(gs) 'Reset Scaling and Translations
                gs = g.Save()
                g.TranslateTransform(0, cDimensionLine.DimLinesGap * 2)
                If currentElementLength <> 0 Then cDimensionLine.Draw(MyCurrentData.AnkerLage(0).dX, " A1x ")

                g.Restore(gs)
                gs = g.Save()
                g.TranslateTransform(0, cDimensionLine.DimLinesGap * 3)
                If currentElementLength <> 0 Then cDimensionLine.Draw(MyCurrentData.AnkerLage(1).dX, " A2x ")

                g.Restore(gs)
                gs = g.Save()
                g.TranslateTransform(0, cDimensionLine.DimLinesGap * 4)
                If currentElementLength <> 0 Then cDimensionLine.Draw(MyCurrentData.AnkerLage(2).dX, " A3x ")

                '#####################################################################################################
                '### Vertikal
                If currentElementHeight <> 0 AndAlso MyCurrentData.AnkerLage(0).dZ <> 0 Then
                    ' Only the first anchor's dZ splits the height here, just as in the
                    ' four-anchor case.
                    g.Restore(gs) 'Reset Scaling and Translations
                    gs = g.Save()
                    g.RotateTransform(-90)
                    g.TranslateTransform(0, -cDimensionLine.DimLinesGap * 2)
                    cDimensionLine.Draw(MyCurrentData.AnkerLage(0).dZ, " <A1z ")

                    g.Restore(gs)
                    gs = g.Save()
                    g.RotateTransform(-90)
                    g.TranslateTransform(MyCurrentData.AnkerLage(0).dZ * s, -cDimensionLine.DimLinesGap * 2)
                    cDimensionLine.Draw(currentElementHeight - MyCurrentData.AnkerLage(0).dZ, " A1z> ")
                End If

            End If
        End If

        ' Leaves an identity transform after the front view.
        g.ResetTransform()


    End Sub

    '#########################################################################################################
    'Name:              Draw_RIGHT (sub)
    'Funktion:          Zeichnet die Seitenansicht des runden Schachts
    '#########################################################################################################

    Protected Overrides Sub Draw_RIGHT(ByVal elemType As cInputData.enElementTyp)

        Dim MyCurrentData As cInputData
        Dim currentGeometrie As cGeometrie_SchachtRund
        Dim currentElementHeight, currentElementLength As Single

        ' The right view is built exactly like Draw_FRONT; only the Schwerpunkt components and the
        ' anchor offsets used in the dimensions differ.
        MyCurrentData = MyDataBox.LocalPosition.InputData
        With MyCurrentData
            currentGeometrie = .Geom_SchachtRund
            g.ResetTransform()
            currentElementHeight = currentGeometrie.BauteilDicke
            currentElementLength = currentGeometrie.DurchmesserAussen

            ' Must run before drawing, since it sets the origin, gs and gsNull for this view.
            Dim ptPic As PointF = Me.SetNullPt(currentGeometrie, currentElementHeight, currentElementLength)

            'fill grid with gradient grey background -----------------------------------------
            Dim gridRect As New RectangleF(0, 0, currentElementLength * s, currentElementHeight * s)
            Dim colorFilling As Color = Color.FromArgb(110, 110, 100)
            Dim brushFilling As Drawing2D.LinearGradientBrush
            Dim myRectangle As Rectangle
            ' Same two-half gradient as in the front view: white at the centre line, colorFilling
            ' at the outer edges.
            myRectangle = New Rectangle(0, 0, CInt(currentElementLength / 2 * s), CInt(currentElementHeight * s))
            brushFilling = New LinearGradientBrush(myRectangle, Color.White, colorFilling, 180)
            g.FillRectangle(brushFilling, myRectangle)
            brushFilling.Dispose()
            myRectangle = New Rectangle(CInt(currentElementLength / 2 * s), 0, CInt(currentElementLength / 2 * s), CInt(currentElementHeight * s))
            brushFilling = New LinearGradientBrush(myRectangle, Color.White, colorFilling, 0)
            brushFilling.WrapMode = WrapMode.TileFlipXY
            g.FillRectangle(brushFilling, myRectangle)
            brushFilling.Dispose()

            g.DrawRectangle(penLine, gridRect.X, gridRect.Y, gridRect.Width, gridRect.Height)

            Dim myDash(3) As Single
            myDash(0) = 8
            myDash(1) = 4
            myDash(2) = 8
            myDash(3) = 4
            Dim penRohr As New Pen(Color.Black)
            penRohr.DashPattern = myDash
            ptStart.X = (currentGeometrie.DurchmesserAussen - currentGeometrie.DurchmesserInnen) / 2 * s
            ptEnd.X = ptStart.X
            ' Same wall and lid geometry as the front view, because the shaft measures
            ' DurchmesserAussen across in both views.
            If currentGeometrie.DeckelModus = cInputData.enDeckelModus.Unten Then
                ptStart.Y = currentGeometrie.DeckelDicke * s
                ptEnd.Y = currentElementHeight * s
            ElseIf currentGeometrie.DeckelModus = cInputData.enDeckelModus.Oben Then
                ptStart.Y = 0
                ptEnd.Y = currentElementHeight * s - currentGeometrie.DeckelDicke * s
            Else
                ptStart.Y = 0
                ptEnd.Y = currentElementHeight * s
            End If
            g.DrawLine(penRohr, ptStart, ptEnd)

            ptStart.X = currentElementLength * s - (currentGeometrie.DurchmesserAussen - currentGeometrie.DurchmesserInnen) / 2 * s
            ptEnd.X = ptStart.X
            g.DrawLine(penRohr, ptStart, ptEnd)

            ptStart.X = (currentGeometrie.DurchmesserAussen - currentGeometrie.DurchmesserInnen) / 2 * s
            ptEnd.X = currentElementLength * s - (currentGeometrie.DurchmesserAussen - currentGeometrie.DurchmesserInnen) / 2 * s
            If currentGeometrie.DeckelModus = cInputData.enDeckelModus.Unten Then
                ptStart.Y = currentGeometrie.DeckelDicke * s
                ptEnd.Y = ptStart.Y
                g.DrawLine(penRohr, ptStart, ptEnd)
            ElseIf currentGeometrie.DeckelModus = cInputData.enDeckelModus.Oben Then
                ptStart.Y = currentElementHeight * s - currentGeometrie.DeckelDicke * s
                ptEnd.Y = ptStart.Y
                g.DrawLine(penRohr, ptStart, ptEnd)
            End If
            penRohr.Dispose()

            With MyDataBox.LocalPosition
                If .Results.IsValid Then
                    g.Restore(gsNull)
                    gsNull = g.Save()
                    ' The right view plots the Schwerpunkt by its Y and Z components.
                    g.TranslateTransform(.Results.Schwerpunkt.Y * s, .Results.Schwerpunkt.Z * s)
                    cGraphSymbol_HeavinessCenter.Draw(-1)

                    'draw anchors and mounts
                    DrawAnker(currentElementHeight, enViewType.Right)
                    ' Uses the ptPic returned by SetNullPt for this view.
                    DrawGehaenge(ptPic, currentElementHeight, currentElementLength, cPreviewBase.enViewType.Right)
                End If
            End With

        End With

        '### Add Another Measurement to Dimension Line Object###
        If cDimensionLine.Visible = True Then
            MyCurrentData = MyDataBox.LocalPosition.InputData
            g.Restore(gs)
            gs = g.Save()
            g.TranslateTransform(0, cDimensionLine.DimLinesGap)
            ' The da and H dimensions occupy the first gap on their sides, as in the front view.
            If currentElementLength <> 0 Then cDimensionLine.Draw(currentElementLength, " da ")

            g.Restore(gs)
            gs = g.Save()
            g.RotateTransform(-90)
            g.TranslateTransform(0, -cDimensionLine.DimLinesGap)
            If currentElementHeight <> 0 Then cDimensionLine.Draw(currentElementHeight, " H ")

            '-----------------------------------------------------------------------------
            g.Restore(gs)
            gs = g.Save()
            g.RotateTransform(-90)
            ' Same BauteilDicke and DeckelDicke split as in the front view, one gap beyond the far
            ' side.
            g.TranslateTransform(0, currentGeometrie.DurchmesserAussen * s + cDimensionLine.DimLinesGap)
            If currentGeometrie.DeckelModus = cInputData.enDeckelModus.Unten Then
                If currentGeometrie.DeckelDicke <> 0 Then cDimensionLine.Draw(currentGeometrie.DeckelDicke, " db ")
                g.TranslateTransform(currentGeometrie.DeckelDicke * s, 0)
                Dim ElemL As Single = currentGeometrie.BauteilDicke - currentGeometrie.DeckelDicke
                If ElemL <> 0 Then cDimensionLine.Draw(ElemL, "")
            ElseIf currentGeometrie.DeckelModus = cInputData.enDeckelModus.Oben Then
                Dim ElemL As Single = currentGeometrie.BauteilDicke - currentGeometrie.DeckelDicke
                If ElemL <> 0 Then cDimensionLine.Draw(ElemL, "")
                g.TranslateTransform(ElemL * s, 0)
                If currentGeometrie.DeckelDicke <> 0 Then cDimensionLine.Draw(currentGeometrie.DeckelDicke, " db ")
            Else
                cDimensionLine.Draw(currentGeometrie.BauteilDicke, "")
            End If

            '#####################################################################################################
            '###     Draw additional dimensionlines for anchors
            '#####################################################################################################

            If MyCurrentData.AnkerAnzahl = 4 Then

                '#####################################################################################################
                '### Horizontal
                If currentElementLength <> 0 AndAlso MyCurrentData.AnkerLage(1).dY <> 0 Then
                    ' In this view the four-anchor chain uses the Y offsets of anchors 2 and 3: 0
                    ' to A2y, A2y to A3y, then A3y to DurchmesserAussen; it is drawn only when
                    ' anchor 2's dY is nonzero.
                    g.Restore(gs) 'Reset Scaling and Translations
                    gs = g.Save()
                    g.TranslateTransform(0, cDimensionLine.DimLinesGap * 2)
                    cDimensionLine.Draw(MyCurrentData.AnkerLage(1).dY, " <A2y ")

                    g.Restore(gs)
                    gs = g.Save()
                    g.TranslateTransform(MyCurrentData.AnkerLage(1).dY * s, cDimensionLine.DimLinesGap * 2)
                    cDimensionLine.Draw(MyCurrentData.AnkerLage(2).dY - MyCurrentData.AnkerLage(1).dY, " A2y<>A3y ")

                    g.Restore(gs)
                    gs = g.Save()
                    g.TranslateTransform(MyCurrentData.AnkerLage(2).dY * s, cDimensionLine.DimLinesGap * 2)
                    ' Closes the chain at currentElementLength, i.e. DurchmesserAussen.
                    cDimensionLine.Draw(currentElementLength - MyCurrentData.AnkerLage(2).dY, " A3y> ")
                End If

                '#####################################################################################################
                '### Vertikal
                If currentElementHeight <> 0 AndAlso MyCurrentData.AnkerLage(1).dZ <> 0 Then
                    ' The height split uses the second anchor's dZ here, whereas the front view
                    ' uses the first.
                    g.Restore(gs) 'Reset Scaling and Translations
                    gs = g.Save()
                    g.RotateTransform(-90)
                    g.TranslateTransform(0, -cDimensionLine.DimLinesGap * 2)
                    cDimensionLine.Draw(MyCurrentData.AnkerLage(1).dZ, " <A2z ")

                    g.Restore(gs)
                    gs = g.Save()
                    g.RotateTransform(-90)
                    g.TranslateTransform(MyCurrentData.AnkerLage(1).dZ * s, -cDimensionLine.DimLinesGap * 2)
                    cDimensionLine.Draw(currentElementHeight - MyCurrentData.AnkerLage(1).dZ, " A2z> ")
                End If
            End If

            ' With three anchors each dY is measured from 0 on its own row, at gaps 2 to 4.
            If MyCurrentData.AnkerAnzahl = 3 Then

                '#####################################################################################################
                '### Horizontal
                g.Restore(gs) 'Reset Scaling and Translations
                gs = g.Save()
                g.TranslateTransform(0, cDimensionLine.DimLinesGap * 2)
                If currentElementLength <> 0 Then cDimensionLine.Draw(MyCurrentData.AnkerLage(0).dY, " A1y ")

                g.Restore(gs)
                gs = g.Save()
                g.TranslateTransform(0, cDimensionLine.DimLinesGap * 3)
                If currentElementLength <> 0 Then cDimensionLine.Draw(MyCurrentData.AnkerLage(1).dY, " A2y ")

                g.Restore(gs)
                gs = g.Save()
                g.TranslateTransform(0, cDimensionLine.DimLinesGap * 4)
                If currentElementLength <> 0 Then cDimensionLine.Draw(MyCurrentData.AnkerLage(2).dY, " A3y ")

                '#####################################################################################################
                '### Vertikal
                If currentElementHeight <> 0 AndAlso MyCurrentData.AnkerLage(0).dZ <> 0 Then
                    ' The height split again uses the first anchor's dZ and is skipped when it is
                    ' 0.
                    g.Restore(gs) 'Reset Scaling and Translations
                    gs = g.Save()
                    g.RotateTransform(-90)
                    g.TranslateTransform(0, -cDimensionLine.DimLinesGap * 2)
                    cDimensionLine.Draw(MyCurrentData.AnkerLage(0).dZ, " <A1z ")

                    g.Restore(gs)
                    gs = g.Save()
                    g.RotateTransform(-90)
                    g.TranslateTransform(MyCurrentData.AnkerLage(0).dZ * s, -cDimensionLine.DimLinesGap * 2)
                    cDimensionLine.Draw(currentElementHeight - MyCurrentData.AnkerLage(0).dZ, " A1z> ")
                End If

            End If
        End If

        ' Leaves an identity transform after the right view.
        g.ResetTransform()

    End Sub


End Class
