' Renders a scaled 2D preview of the current element in top, front or right view on the shared
' Graphics g, and turns top-view mouse drags of anchors, point loads, linear loads and openings
' into new input positions. Draw gets the shared scale s and DimensionLinesMargin from SetScale
' and CalculateScale, then calls the routine for the view; the front and right views place their
' origin with SetNullPt before DrawAnker and DrawGehaenge run. Every routine restores and re-saves
' the shared states gs (Y down, for dimension lines) and gsNull (Y flipped up, for symbols), so
' each translation starts at the element origin. MouseDown_TOP records the picked object and grab
' offset, Draw_TOP_Moving paints its gray copy while bMoving is set, and MouseUp_TOP writes the
' clamped position, recalculates and requests a repaint.
Imports meldeFen

Public Class cPreview_PlatteStd : Inherits cPreviewBase
    Protected Shared MIN_GEHAENGEHOEHE_INVIEW As Integer = 50
    ' Symbol pens and brushes of the views, created once and reused on every redraw.
    Protected Shared ReadOnly penAnkerAxeValid As New Pen(Color.Blue)
    Protected Shared ReadOnly penAnkerSymbolValid As New Pen(Color.Blue)
    Protected Shared ReadOnly brushAnkerValid As New SolidBrush(Color.Blue)
    Protected Shared ReadOnly penAnkerAxeInvalid As New Pen(Color.Red)
    Protected Shared ReadOnly penAnkerSymbolInvalid As New Pen(Color.Red)
    Protected Shared ReadOnly brushAnkerInvalid As New SolidBrush(Color.Red)
    Protected Shared ReadOnly penPointLoadAxe As New Pen(Color.Green)
    Protected Shared ReadOnly penPointLoadSymbol As New Pen(Color.DarkGreen)
    Protected Shared ReadOnly brushPointLoadSymbol As New SolidBrush(Color.Green)
#Region "Construction"

#End Region
    ''' <summary>
    ''' Entry point for one repaint of this view. After the view name it fits the element with
    ''' SetScale and hands over to the routine for the current view. It returns early, with only the
    ''' view name drawn, when the scale is zero for a non-iso view. The iso view always reaches
    ''' Draw_ISO, because SetScale has no extents for it.
    ''' </summary>
    Public Overrides Sub Draw()
        ' Starts from the identity transform, so DrawViewName and the scale calculation are not
        ' affected by transforms left behind by earlier drawing or by the mouse handlers, which
        ' change g's transform too.
        g.ResetTransform()
        Me.DrawViewName()
        ' The element type is read once and passed to each view routine, which looks up the
        ' matching geometry through GetGeometryObj.
        Dim elemTyp As cInputData.enElementTyp = MyDataBox.LocalPosition.InputData.ElementTyp
        ' SetScale returns 0 when either extent of the element in this view is zero or the preview
        ' is too small. Example: a front view of an element with BauteilDicke 0 gives s = 0, so
        ' nothing but the view name is drawn. The iso view has no case in SetScale, its extents
        ' stay 0 and its scale is always 0, yet it still goes on to Draw_ISO.
        If Me.SetScale(elemTyp, Me.ViewType) = 0 Then
            If Me.ViewType = enViewType.iso Then

            Else
                Exit Sub
            End If
        End If

        Select Case Me.ViewType
            Case enViewType.Top
                ' Draw_TOP does not call SetNullPt; it centres the element itself and reports its
                ' origin for the mouse routines.
                Draw_TOP(elemTyp)
                ' The moving copy is painted after Draw_TOP so it lies over the finished plan.
                ' Draw_TOP ends with ResetTransform, and Draw_TOP_Moving builds its own transform
                ' from ptNull_TOP_Platte.
                If bMoving Then Draw_TOP_Moving(elemTyp)
            Case enViewType.Front
                Draw_FRONT(elemTyp)
            Case enViewType.Right
                Draw_RIGHT(elemTyp)
            Case enViewType.iso
                Draw_ISO(elemTyp)
            ' Any other view value leaves only the view name on screen and skips the final reset.
            Case Else
                Exit Sub
        End Select
        ' Leaves g with the identity transform for whatever paints next, since Draw_TOP_Moving
        ' does not undo its own translation and flip.
        g.ResetTransform()

    End Sub

    ''' <summary>
    ''' Draws one anchor symbol per AnkerLage entry in the front or right view, relative to the
    ''' element origin stored in gsNull (Y pointing up). The front view places an anchor at dX, the
    ''' right view at dY, both at height dZ, raised by elemHeight when the placement principle
    ''' measures from the top face. The colour follows each anchor's Valid flag, and the description
    ''' flags of the shared cGraphSymbol_Anchor are set per index so labels of neighbouring anchors
    ''' are placed apart. Called by Draw_FRONT and Draw_RIGHT after SetNullPt.
    ''' </summary>
    Protected Overridable Sub DrawAnker(elemHeight As Single, viewtype As enViewType)
        Dim bAllAnchorPositionsUndefined As Boolean = True
        With MyDataBox.LocalPosition
            With .InputData
                'Test if all anchorplacements are undefined (xy=0|0) - In this case not each anchor will be drawn
                For i As Integer = 0 To .AnkerLage.Count - 1
                    If .AnkerLage(i).dX <> 0 OrElse .AnkerLage(i).dY <> 0 Then
                        bAllAnchorPositionsUndefined = False
                        Exit For
                    End If
                Next i
                If bAllAnchorPositionsUndefined Then Exit Sub

                For i As Integer = 0 To .AnkerLage.Count - 1
                    ' Going back to gsNull and saving again makes each anchor's translation start
                    ' from the element origin instead of adding onto the previous anchor's offset.
                    ' gsNull therefore has to be set by SetNullPt before this method runs.
                    g.Restore(gsNull)
                    gsNull = g.Save

                    ' Front view: horizontal offset dX, vertical offset dZ. Balken_Binder, the
                    ' cross-through column, shaft walls on the wall side, the shaft inner bottom
                    ' and the pipe ImKaempfer use dZ as it is; the other listed principles and all
                    ' remaining element types add elemHeight. Example: elemHeight 200, s 0.5, dZ 0
                    ' gives a Y offset of 100, the top face. A Stuetze, shaft or Rohr with a
                    ' principle not listed here gets no translation and is drawn at the origin.
                    If viewtype = enViewType.Front Then
                        If .ElementTyp = cInputData.enElementTyp.Balken_Binder Then
                            g.TranslateTransform(.AnkerLage(i).dX * s, .AnkerLage(i).dZ * s)
                        ElseIf .ElementTyp = cInputData.enElementTyp.Stuetze Then
                            If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.Stuetze_QuerDurch Then
                                g.TranslateTransform(.AnkerLage(i).dX * s, .AnkerLage(i).dZ * s)
                            ElseIf .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.Stuetze_ImKopf Then
                                g.TranslateTransform(.AnkerLage(i).dX * s, .AnkerLage(i).dZ * s + (elemHeight * s))
                            End If
                        ElseIf (.ElementTyp = cInputData.enElementTyp.SchachtKasten_Rund) Or (.ElementTyp = cInputData.enElementTyp.SchachtKasten_Rechteckig) Then
                            If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenStirnseitig Or .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleAussen Then
                                g.TranslateTransform(.AnkerLage(i).dX * s, .AnkerLage(i).dZ * s + (elemHeight * s))
                            ElseIf .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig Then
                                g.TranslateTransform(.AnkerLage(i).dX * s, .AnkerLage(i).dZ * s)
                            ElseIf .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
                                g.TranslateTransform(.AnkerLage(i).dX * s, .AnkerLage(i).dZ * s)
                            End If
                        ElseIf .ElementTyp = cInputData.enElementTyp.Rohr Then
                            If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.Rohr_ImScheitel Then
                                g.TranslateTransform(.AnkerLage(i).dX * s, .AnkerLage(i).dZ * s + (elemHeight * s))
                            ElseIf .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.Rohr_ImKaempfer Then
                                g.TranslateTransform(.AnkerLage(i).dX * s, .AnkerLage(i).dZ * s)
                            End If
                        Else
                            g.TranslateTransform(.AnkerLage(i).dX * s, .AnkerLage(i).dZ * s + (elemHeight * s))
                        End If
                    End If
                    ' The right view repeats the same choice of vertical offset, but takes dY as
                    ' the horizontal offset because this view runs across the element width.
                    If viewtype = enViewType.Right Then

                        If .ElementTyp = cInputData.enElementTyp.Balken_Binder Then
                            g.TranslateTransform(.AnkerLage(i).dY * s, .AnkerLage(i).dZ * s)
                        ElseIf .ElementTyp = cInputData.enElementTyp.Stuetze Then
                            If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.Stuetze_QuerDurch Then
                                g.TranslateTransform(.AnkerLage(i).dY * s, .AnkerLage(i).dZ * s)
                            ElseIf .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.Stuetze_ImKopf Then
                                g.TranslateTransform(.AnkerLage(i).dY * s, .AnkerLage(i).dZ * s + (elemHeight * s))
                            End If
                        ElseIf (.ElementTyp = cInputData.enElementTyp.SchachtKasten_Rund) Or (.ElementTyp = cInputData.enElementTyp.SchachtKasten_Rechteckig) Then
                            If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenStirnseitig Or .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleAussen Then
                                g.TranslateTransform(.AnkerLage(i).dY * s, .AnkerLage(i).dZ * s + (elemHeight * s))
                            ElseIf .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig Then
                                g.TranslateTransform(.AnkerLage(i).dY * s, .AnkerLage(i).dZ * s)
                            ElseIf .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
                                g.TranslateTransform(.AnkerLage(i).dY * s, .AnkerLage(i).dZ * s)
                            End If
                        ElseIf .ElementTyp = cInputData.enElementTyp.Rohr Then
                            If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.Rohr_ImScheitel Then
                                g.TranslateTransform(.AnkerLage(i).dY * s, .AnkerLage(i).dZ * s + (elemHeight * s))
                            ElseIf .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.Rohr_ImKaempfer Then
                                g.TranslateTransform(.AnkerLage(i).dY * s, .AnkerLage(i).dZ * s)
                            End If
                        Else
                            g.TranslateTransform(.AnkerLage(i).dY * s, .AnkerLage(i).dZ * s + (elemHeight * s))
                        End If
                    End If
                    ' The pens and brush are assigned to Shared members of cGraphSymbol_Anchor and
                    ' stay set for any later user of that symbol until reassigned.
                    If .AnkerLage(i).Valid Then
                        cGraphSymbol_Anchor.penAxe = penAnkerAxeValid
                        cGraphSymbol_Anchor.penSymbol = penAnkerSymbolValid
                        cGraphSymbol_Anchor.brushSymbol = brushAnkerValid
                    Else
                        cGraphSymbol_Anchor.penAxe = penAnkerAxeInvalid
                        cGraphSymbol_Anchor.penSymbol = penAnkerSymbolInvalid
                        cGraphSymbol_Anchor.brushSymbol = brushAnkerInvalid
                    End If
                    ' Descriptions are switched off for every anchor drawn in the side views.
                    cGraphSymbol_Anchor.ShowDescription = False
                    ' In the front view the description flags are only set here, not cleared per
                    ' anchor (apart from the two-anchor cross-through column), so a True set for
                    ' one index stays in effect for the following anchors until the reset after
                    ' the loop.
                    If viewtype = enViewType.Front Then
                        Select Case .ElementTyp
                            ' Walls leave the flags unchanged.
                            Case cInputData.enElementTyp.Wand_Standard, cInputData.enElementTyp.Wand_Sandwich
                            Case cInputData.enElementTyp.Stuetze
                                ' With exactly two cross-through anchors, the first is mirrored
                                ' and the second explicitly not, so the pair gets opposite
                                ' settings.
                                If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.Stuetze_QuerDurch Then
                                    If .AnkerLage.Count = 2 Then
                                        If i = 0 Then cGraphSymbol_Anchor.MirrorDescription = True
                                        If i = 1 Then cGraphSymbol_Anchor.MirrorDescription = False
                                    End If
                                ElseIf .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.Stuetze_ImKopf Then
                                End If
                            Case cInputData.enElementTyp.SchachtKasten_Rund, cInputData.enElementTyp.SchachtKasten_Rechteckig
                                'Die Beschriftung für den Anker 3 und 4 (rechter Kastenteil)wird gespiegelt 
                                If ((i = 2) Or (i = 3)) AndAlso .AnkerLage.Count > 3 Then cGraphSymbol_Anchor.MirrorDescription = True
                            ' Pipes: with more than one anchor in the ImKaempfer principle, the
                            ' second anchor (i = 1) is mirrored.
                            Case cInputData.enElementTyp.Rohr
                                If .AnkerLage.Count > 1 Then
                                    If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.Rohr_ImKaempfer Then
                                        If i = 1 Then cGraphSymbol_Anchor.MirrorDescription = True
                                    End If
                                End If
                            Case Else
                                'Die Beschriftung für den Anker 3 und 4 (oberes Wandteil) wird gespiegelt. 
                                If ((i = 2) Or (i = 3)) AndAlso .AnkerLage.Count > 3 Then cGraphSymbol_Anchor.MirrorDescription = True
                                'Spezialfall: 3 Anker (untere Ankerreihe liegt oberhalb der Wanddicken-Mitte)
                                'Beschriftungsverdoppelung (= höchste Diagonalkraft) verhindern - ruft nur beim oberen Anker die Kraft ab....
                                If .AnkerLage.Count = 3 Then
                                    ' With exactly three anchors, an anchor is mirrored when its
                                    ' dX equals the previous one's, e.g. dX values 400, 400, 900
                                    ' mirror the anchor at i = 1. The comparison is exact, so
                                    ' values that differ only by rounding are treated as
                                    ' different.
                                    If i > 0 Then 'Spezialfall nur für den oberen BG-Anker abfragen!
                                        If .AnkerLage(i).dX = .AnkerLage(i - 1).dX Then cGraphSymbol_Anchor.MirrorDescription = True
                                    End If
                                End If
                        End Select
                    End If
                    ' Right view: the Binder branch assigns MoveDescription or MirrorDescription
                    ' for every anchor after the first, while the other branches again only set
                    ' flags to True.
                    If viewtype = enViewType.Right Then
                        Select Case .ElementTyp
                            ' Walls and rectangular or double-T beams: every anchor after the
                            ' first gets MoveDescription; the first anchor does not change it.
                            Case cInputData.enElementTyp.Wand_Standard, cInputData.enElementTyp.Wand_Sandwich, cInputData.enElementTyp.Balken_Rechteck, cInputData.enElementTyp.Balken_Doppel_T_Traeger
                                'die erste Beschriftung auf der linken Seite, die Folgebeschriftungen auf der rechten Seite, ev. ineinander fressende Beschriftungen auf die linke Seite verschieben
                                If i > 0 Then cGraphSymbol_Anchor.MoveDescription = True
                            Case cInputData.enElementTyp.Balken_Binder
                                'die erste Beschriftung auf der linken Seite, die Folgebeschriftungen auf die rechte Seite, 
                                'ausser bei in den Sporn hineingerückte bzw. an der Achssymetrie liegende Anker. Sie werden auf die linke Seite gespiegelt.
                                If i > 0 Then
                                    ' bDescriptionMoved becomes True when any earlier anchor lies
                                    ' at the same height, within 0.01 in dZ. The result is written
                                    ' to MoveDescription, or to MirrorDescription when KnickAchse
                                    ' lies at half the length.
                                    Dim bDescriptionMoved As Boolean = False
                                    Dim fDeltaZ As Single
                                    Dim bHoeheStartMittEndeGleich As Boolean = False
                                    ' The Binder counts as uniform only when its start, middle and
                                    ' end heights are exactly equal.
                                    If .Geom_BalkenBinder.BinderHoeheStart = .Geom_BalkenBinder.BinderHoeheMitte AndAlso .Geom_BalkenBinder.BinderHoeheMitte = .Geom_BalkenBinder.BinderHoeheEnde Then bHoeheStartMittEndeGleich = True
                                    If bHoeheStartMittEndeGleich Then
                                        'Hier noch überprüfen ob der Anker untereinander liegt und so ineinander fressen könnte. In diesem Fall auf die linke Seite verschieben
                                        For j = 0 To i - 1
                                            ' Compares the current anchor with every earlier one;
                                            ' for example dZ 350 and 350.004 differ by 0.004 and
                                            ' count as stacked.
                                            fDeltaZ = Math.Abs(.AnkerLage(i).dZ - .AnkerLage(j).dZ)
                                            If fDeltaZ < 0.01 Then
                                                bDescriptionMoved = True
                                                Exit For
                                            End If
                                        Next j
                                        cGraphSymbol_Anchor.MoveDescription = bDescriptionMoved
                                    Else 'Absatz vorhanden
                                        ' With differing heights, the test is whether KnickAchse
                                        ' sits at half of BauteilLaenge within 0.01. Example:
                                        ' BauteilLaenge 12000 and KnickAchse 6000 give 0, so a
                                        ' stacked anchor is mirrored instead of moved. Otherwise
                                        ' the same stacked-anchor test drives MoveDescription.
                                        If Math.Abs(.Geom_BalkenBinder.BauteilLaenge / 2 - .Geom_BalkenBinder.KnickAchse) < 0.01 Then
                                            'Hier noch überprüfen ob der Anker untereinander liegt und so ineinander fressen könnte. In diesem Fall auf die linke Seite verschieben
                                            For j = 0 To i - 1
                                                fDeltaZ = Math.Abs(.AnkerLage(i).dZ - .AnkerLage(j).dZ)
                                                If fDeltaZ < 0.01 Then
                                                    bDescriptionMoved = True
                                                    Exit For
                                                End If
                                            Next j
                                            cGraphSymbol_Anchor.MirrorDescription = bDescriptionMoved
                                        Else
                                            'Hier noch überprüfen ob der Anker untereinander liegt und so ineinander fressen könnte. In diesem Fall auf die linke Seite verschieben
                                            For j = 0 To i - 1
                                                fDeltaZ = Math.Abs(.AnkerLage(i).dZ - .AnkerLage(j).dZ)
                                                If fDeltaZ < 0.01 Then
                                                    bDescriptionMoved = True
                                                    Exit For
                                                End If
                                            Next j
                                            cGraphSymbol_Anchor.MoveDescription = bDescriptionMoved

                                        End If
                                    End If
                                End If
                            ' Columns mirror as in the front view.
                            Case cInputData.enElementTyp.Stuetze
                                If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.Stuetze_QuerDurch Then
                                    If .AnkerLage.Count = 2 Then
                                        If i = 0 Then cGraphSymbol_Anchor.MirrorDescription = True
                                        If i = 1 Then cGraphSymbol_Anchor.MirrorDescription = False
                                    End If
                                ElseIf .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.Stuetze_ImKopf Then
                                End If
                            ' In the right view the second pipe anchor is mirrored whenever there
                            ' is more than one anchor, without the principle check used in the
                            ' front view.
                            Case cInputData.enElementTyp.Rohr
                                If .AnkerLage.Count > 1 Then
                                    If i = 1 Then cGraphSymbol_Anchor.MirrorDescription = True
                                End If
                            ' For more than three anchors the second and fourth (i = 1 and 3) are
                            ' mirrored here, whereas the front view mirrors the third and fourth
                            ' (i = 2 and 3).
                            Case cInputData.enElementTyp.SchachtKasten_Rund, cInputData.enElementTyp.SchachtKasten_Rechteckig 'nur 4 Anker
                                If ((i = 1) Or (i = 3)) AndAlso .AnkerLage.Count > 3 Then cGraphSymbol_Anchor.MirrorDescription = True          'Die Beschriftung für den Anker 3 und 4 (rechter Kastenteil)wird gespiegelt 
                                'Die eigentliche Beschriftung (Kurzname des Ankers), 
                                'die sich jeweils unterhalb befindet, muss für die Anker 2 und 4 (rechter Kastenteil) gespiegelt werden 
                                If .AnkerLage.Count = 3 Then
                                    ' With three anchors, an anchor whose dY equals the previous
                                    ' one's exactly is mirrored.
                                    If i > 0 Then 'Spezialfall nur für den untersten BG-Anker 2 abfragen!
                                        If .AnkerLage(i).dY = (.AnkerLage(i - 1).dY) Then cGraphSymbol_Anchor.MirrorDescription = True
                                    End If
                                End If
                            ' Remaining element types follow the shaft rule: i = 1 and 3 are
                            ' mirrored above three anchors, and with three anchors a repeated dY
                            ' mirrors the later anchor.
                            Case Else
                                'Die Beschriftung für den Anker 3 und 4"wird gespiegelt 
                                If (i = 1 Or i = 3) AndAlso .AnkerLage.Count > 3 Then cGraphSymbol_Anchor.MirrorDescription = True
                                'Die eigentliche Beschriftung (Kurzname des Ankers), die sich jeweils unterhalb befindet, muss für die Anker 2 und 4 gespiegelt werden 
                                If .AnkerLage.Count = 3 Then
                                    If i > 0 Then 'Spezialfall nur für den untersten BG-Anker 2 abfragen!
                                        If .AnkerLage(i).dY = (.AnkerLage(i - 1).dY) Then cGraphSymbol_Anchor.MirrorDescription = True
                                    End If
                                End If
                        End Select
                    End If
                    ' The symbol is drawn at the origin of the translation made above; the index
                    ' tells it which anchor it belongs to.
                    cGraphSymbol_Anchor.Draw(i)
                Next i
                ' Clearing both flags once all anchors are drawn keeps them from affecting the
                ' next caller of the shared anchor symbol.
                cGraphSymbol_Anchor.MirrorDescription = False
                cGraphSymbol_Anchor.MoveDescription = False
            End With
        End With
    End Sub
    ''' <summary>
    ''' Draws the Gehaenge symbol for the front and right views. When SetNullPt found the preview
    ''' too short (IsExtendingBounds), the symbol is split: its lower part is drawn from the real
    ''' element origin and clipped, its upper part from a second origin pushed down so the symbol
    ''' top fits, and dashed lines mark both cut edges. Afterwards the transforms are rebuilt at
    ''' nullPt, so gs and gsNull hold the same states SetNullPt produced, which the dimension rows
    ''' in Draw_FRONT and Draw_RIGHT depend on.
    ''' </summary>
    Protected Overridable Sub DrawGehaenge(nullPt As PointF, elemHeight As Single, elemLength As Single, viewType As enViewType)
        'Prüfung ob verkürzt gezeichnet werden muss... --> nullPt erneut berechnen etc...
        With MyDataBox.LocalPosition
            With .InputData
                'Einfügepunkt der Geometrie berechnen
                'Set Offset to proper value
                cGraphSymbol_Gehaenge.OffsetY = elemHeight

                If cGraphSymbol_Gehaenge.IsExtendingBounds Then
                    ' Dash pattern for the cut lines: 32 on, 8 off, in pen widths.
                    Dim stGehaengePos() As Single = {32.0!, 8.0!, 32.0!, 8.0!}
                    ' Starts the lower part from the element origin with Y pointing up.
                    g.Restore(gsNull)
                    gsNull = g.Save()

                    Dim GraphicState As Drawing2D.GraphicsState = g.Save
                    Dim PointsNullPt() As PointF = {New PointF(0, 0)}
                    ' The transformed origin's X, negated, becomes the left edge of the clip
                    ' rectangle, and its width is the whole previewArea.Width, so the clip covers
                    ' the symbol however far it reaches sideways.
                    TransformPoints(g, Drawing2D.CoordinateSpace.Page, Drawing2D.CoordinateSpace.World, PointsNullPt)

                    Dim DrawingArea As Rectangle
                    ' First region, for the lower part: both cases end at the same height,
                    ' elemHeight*s + MaxHeight/2 - OffsetToAxe_SchnittLinien - OffsetTop/2.
                    ' Binder, pipe and shafts clip from 0, including the element's own area; other
                    ' types start at the top face. Example with MaxHeight 100, OffsetToAxe 10,
                    ' OffsetTop 20 and elemHeight*s 60: a wall's region runs from Y 60 to 90.
                    ' Rectangle takes integers, so these bounds are rounded.
                    Select Case .ElementTyp
                        Case cInputData.enElementTyp.Balken_Binder, cInputData.enElementTyp.Rohr, cInputData.enElementTyp.SchachtKasten_Rund, cInputData.enElementTyp.SchachtKasten_Rechteckig
                            DrawingArea = New Rectangle(-PointsNullPt(0).X, 0, previewArea.Width, cGraphSymbol_Gehaenge.MaxHeight / 2 - cGraphSymbol_Gehaenge.OffsetToAxe_SchnittLinien - cGraphSymbol_Gehaenge.OffsetTop / 2 + (elemHeight * s))
                        Case Else
                            DrawingArea = New Rectangle(-PointsNullPt(0).X, elemHeight * s, previewArea.Width, cGraphSymbol_Gehaenge.MaxHeight / 2 - cGraphSymbol_Gehaenge.OffsetToAxe_SchnittLinien - cGraphSymbol_Gehaenge.OffsetTop / 2)
                    End Select
                    ' penLine is shared, so its dash pattern is set just for the cut line and set
                    ' back to solid right after.
                    penLine.DashPattern = stGehaengePos

                    'Soll auch die Richtung Z+ (nach oben) der Sandwichwand abgebildet werden, verschiebt man den unteren Strich nach unten damit er noch zu sehen ist
                    If (.ElementTyp = cInputData.enElementTyp.Wand_Sandwich) AndAlso (viewType = enViewType.Right) Then
                        ' The cut line is extended to the left by zDeltaWand, the combined
                        ' thickness of layers 1 and 2, matching the right-view shift of the
                        ' sandwich origin computed further down.
                        Dim zDeltaWand As Single
                        zDeltaWand = .Geom_WandSandwich.WandSchichten(1).BauteilDicke * s + .Geom_WandSandwich.WandSchichten(2).BauteilDicke * s
                        g.DrawLine(penLine, -zDeltaWand, DrawingArea.Bottom, elemLength * s, DrawingArea.Bottom)  'Linie - oberer Teil - RECHTS
                    Else
                        ' In this flipped space Rectangle.Bottom (Y + Height) is the upper edge of
                        ' the region, where the lower part of the symbol ends.
                        g.DrawLine(penLine, 0, DrawingArea.Bottom, elemLength * s, DrawingArea.Bottom)  'Linie - oberer Teil
                    End If

                    penLine.DashStyle = Drawing2D.DashStyle.Solid

                    ' gsNull is re-saved with the clip active, so any restore to gsNull while the
                    ' symbol draws keeps the clip in place.
                    g.SetClip(DrawingArea)
                    gsNull = g.Save()

                    ' Bottom selects the lower part of the symbol for this first pass.
                    cGraphSymbol_Gehaenge.ClipBoundsPartToDraw = DockStyle.Bottom
                    cGraphSymbol_Gehaenge.Draw(s, viewType)

                    ' The clip is dropped and the transform reset, because the second origin is
                    ' built in device coordinates.
                    g.ResetClip()
                    gsNull = g.Save()
                    g.ResetTransform()

                    Dim nullPtGehaenge As PointF
                    ' Second origin: the element origin is placed TotalHeight*s plus the element
                    ' height (for shafts with InSohleInnen, plus the cover thickness DeckelDicke
                    ' instead) below PreviewAreaOffset.Y, so the full symbol measured from there
                    ' begins at the preview top.
                    If ((.ElementTyp = cInputData.enElementTyp.SchachtKasten_Rund) Or (.ElementTyp = cInputData.enElementTyp.SchachtKasten_Rechteckig)) AndAlso .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
                        If .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rund Then
                            nullPtGehaenge = New PointF(PreviewAreaOffset.X, PreviewAreaOffset.Y + cGraphSymbol_Gehaenge.TotalHeight * s + .Geom_SchachtRund.DeckelDicke * s)
                        ElseIf .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rechteckig Then
                            nullPtGehaenge = New PointF(PreviewAreaOffset.X, PreviewAreaOffset.Y + cGraphSymbol_Gehaenge.TotalHeight * s + .Geom_SchachtRechteckig.DeckelDicke * s)
                        End If
                    Else
                        nullPtGehaenge = New PointF(PreviewAreaOffset.X, PreviewAreaOffset.Y + cGraphSymbol_Gehaenge.TotalHeight * s + (elemHeight * s))
                    End If

                    'Die X Offsetverschiebung noch Korrigieren
                    If .ElementTyp = cInputData.enElementTyp.Wand_Sandwich Then
                        If viewType = enViewType.Front Then
                            nullPtGehaenge.X += (previewArea.Width / 2 - elemLength * s / 2) + (.Geom_WandSandwich.WandSchichten(0).NullOffset_X * s / 2)
                        ElseIf viewType = enViewType.Right Then
                            nullPtGehaenge.X += (previewArea.Width / 2 - .Geom_WandSandwich.WandSchichten.GesamtDicke * s / 2) + (.Geom_WandSandwich.WandSchichten(2).BauteilDicke * s + .Geom_WandSandwich.WandSchichten(1).BauteilDicke * s)
                        End If
                    Else
                        nullPtGehaenge.X += (previewArea.Width / 2 - elemLength * s / 2)
                    End If

                    ' Same translate, save gs, flip, save gsNull sequence as SetNullPt, here
                    ' around the second origin.
                    g.TranslateTransform(nullPtGehaenge.X, nullPtGehaenge.Y)
                    gs = g.Save
                    g.ScaleTransform(1, -1)
                    gsNull = g.Save  'Update the "NullStatus"

                    ' The page position of the second origin is needed again to start the second
                    ' clip rectangle at the same left edge.
                    Dim PointsNullPt2() As PointF = {New PointF(0, 0)}
                    TransformPoints(g, Drawing2D.CoordinateSpace.Page, Drawing2D.CoordinateSpace.World, PointsNullPt2)
                    ' Second region, for the upper part: its top edge lies at the element height
                    ' plus TotalHeight*s, the symbol top, and it reaches down by MaxHeight/2 +
                    ' OffsetTop/2 - OffsetToAxe_SchnittLinien. For shafts with InSohleInnen the
                    ' cover thickness takes the place of the element height.
                    If (.ElementTyp = cInputData.enElementTyp.SchachtKasten_Rund) Or (.ElementTyp = cInputData.enElementTyp.SchachtKasten_Rechteckig) Then
                        If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
                            If (.ElementTyp = cInputData.enElementTyp.SchachtKasten_Rund) Then
                                DrawingArea = New Rectangle(-PointsNullPt2(0).X, .Geom_SchachtRund.DeckelDicke * s + cGraphSymbol_Gehaenge.TotalHeight * s - cGraphSymbol_Gehaenge.MaxHeight / 2 - cGraphSymbol_Gehaenge.OffsetTop / 2 + cGraphSymbol_Gehaenge.OffsetToAxe_SchnittLinien, previewArea.Width, cGraphSymbol_Gehaenge.MaxHeight / 2 + cGraphSymbol_Gehaenge.OffsetTop / 2 - cGraphSymbol_Gehaenge.OffsetToAxe_SchnittLinien)
                            ElseIf (.ElementTyp = cInputData.enElementTyp.SchachtKasten_Rechteckig) Then
                                DrawingArea = New Rectangle(-PointsNullPt2(0).X, .Geom_SchachtRechteckig.DeckelDicke * s + cGraphSymbol_Gehaenge.TotalHeight * s - cGraphSymbol_Gehaenge.MaxHeight / 2 - cGraphSymbol_Gehaenge.OffsetTop / 2 + cGraphSymbol_Gehaenge.OffsetToAxe_SchnittLinien, previewArea.Width, cGraphSymbol_Gehaenge.MaxHeight / 2 + cGraphSymbol_Gehaenge.OffsetTop / 2 - cGraphSymbol_Gehaenge.OffsetToAxe_SchnittLinien)
                            End If
                        Else
                            DrawingArea = New Rectangle(-PointsNullPt2(0).X, (elemHeight * s) + cGraphSymbol_Gehaenge.TotalHeight * s - cGraphSymbol_Gehaenge.MaxHeight / 2 - cGraphSymbol_Gehaenge.OffsetTop / 2 + cGraphSymbol_Gehaenge.OffsetToAxe_SchnittLinien, previewArea.Width, cGraphSymbol_Gehaenge.MaxHeight / 2 + cGraphSymbol_Gehaenge.OffsetTop / 2 - cGraphSymbol_Gehaenge.OffsetToAxe_SchnittLinien)
                        End If
                    Else
                        DrawingArea = New Rectangle(-PointsNullPt2(0).X, (elemHeight * s) + cGraphSymbol_Gehaenge.TotalHeight * s - cGraphSymbol_Gehaenge.MaxHeight / 2 - cGraphSymbol_Gehaenge.OffsetTop / 2 + cGraphSymbol_Gehaenge.OffsetToAxe_SchnittLinien, previewArea.Width, cGraphSymbol_Gehaenge.MaxHeight / 2 + cGraphSymbol_Gehaenge.OffsetTop / 2 - cGraphSymbol_Gehaenge.OffsetToAxe_SchnittLinien)
                    End If

                    penLine.DashPattern = stGehaengePos

                    'Soll auch die Richtung Z+ (nach oben) der Sandwichwand abgebildet werden, verschiebt man den unteren Strich nach unten damit er noch zu sehen ist
                    If (.ElementTyp = cInputData.enElementTyp.Wand_Sandwich) AndAlso (viewType = enViewType.Right) Then
                        Dim zDeltaWand As Single
                        zDeltaWand = .Geom_WandSandwich.WandSchichten(1).BauteilDicke * s + .Geom_WandSandwich.WandSchichten(2).BauteilDicke * s
                        g.DrawLine(penLine, -zDeltaWand, DrawingArea.Top, elemLength * s, DrawingArea.Top)  'Linie - unterer Teil - RECHTS
                    Else
                        ' Rectangle.Top is the lower edge of the region in this flipped space, so
                        ' this cut line marks where the upper part begins.
                        g.DrawLine(penLine, 0, DrawingArea.Top, elemLength * s, DrawingArea.Top)  'Linie - unterer Teil
                    End If
                    penLine.DashStyle = Drawing2D.DashStyle.Solid

                    g.SetClip(DrawingArea)
                    gsNull = g.Save()

                    ' Top selects the upper part of the symbol for this second pass.
                    cGraphSymbol_Gehaenge.ClipBoundsPartToDraw = DockStyle.Top
                    cGraphSymbol_Gehaenge.Draw(s, viewType)

                    g.ResetClip()
                    gsNull = g.Save()
                    g.ResetTransform()

                    ' Rebuilds the SetNullPt transforms at nullPt, so the dimension rows drawn
                    ' afterwards restore gs at the real element origin.
                    g.TranslateTransform(nullPt.X, nullPt.Y)
                    gs = g.Save
                    g.ScaleTransform(1, -1)
                    gsNull = g.Save  'Update the "NullStatus"
                Else
                    ' With enough room the symbol is drawn once, unclipped, from the current
                    ' transform state.
                    cGraphSymbol_Gehaenge.Draw(s, viewType)
                End If

                ' Cleared after drawing; SetNullPt sets it again on the next front or right draw.
                cGraphSymbol_Gehaenge.IsExtendingBounds = False
            End With
        End With
    End Sub
    ''' <summary>
    ''' Places the element origin for the front and right views, decides whether the Gehaenge symbol
    ''' fits, and sets up the transforms: gs with Y down for dimension rows and gsNull with Y
    ''' flipped up for the element and symbols. Returns the origin in device coordinates, which
    ''' DrawGehaenge needs to rebuild the same state. It relies on s and DimensionLinesMargin from
    ''' CalculateScale in the same draw.
    ''' </summary>
    Protected Overridable Function SetNullPt(ByRef MyObj As IGeometryBasics, elemHeight As Single, elemLength As Single) As PointF
        'Den Null-Punkt bestimmen
        'Anzahl der Aussparungen, wird gebraucht für die Position der Masslinie
        Dim iOpenningNbr As Integer = 0
        For i As Integer = 0 To MyObj.Aussparungen.Count - 1
            ' Openings with zero length or zero width are not counted.
            If MyObj.Aussparungen(i).Laenge = 0 Or MyObj.Aussparungen(i).Breite = 0 Then Continue For
            iOpenningNbr += 1
        Next i
        Dim iAdditionalLine As Integer = 0 '0 = no additional dimension line over the jacking points (Q-size). 1 = additional dimension line over the jacking points (Only for beams: H vs hWy or DP...)
        With MyDataBox.LocalPosition.InputData
            ' Binder elements add one unit to the margin below.
            If .ElementTyp = cInputData.enElementTyp.Balken_Binder Then iAdditionalLine = 1
        End With
        'Der 1. X=... Y=... T=... (oberste Masslinie)
        Dim iDimensionsLinesMargin = cDimensionLine.DimLinesGap * (iOpenningNbr + 2 + iAdditionalLine)
        ' The margin used is the dimension-line width reserved by CalculateScale plus two gaps
        ' plus iAdditionalLine. Example: DimensionLinesMargin 60, DimLinesGap 20, a Binder: 60 +
        ' 40 + 1 = 101.
        iDimensionsLinesMargin = DimensionLinesMargin + cDimensionLine.DimLinesGap * 2 + iAdditionalLine '(jetzt Berechnung benötigter Randbreite durch CalculateScale() erfolgt) 2 -> 1x DimLine for the A1-A2 (A3y-A4y)-distance and then 1x DimLine for the complete height (width). + iAdditionalLine

        Dim nullPt As New PointF(PreviewAreaOffset.X, PreviewAreaOffset.Y)
        ' Centres the element horizontally; with width 600 and elemLength*s 300 the origin sits
        ' 150 to the right of PreviewAreaOffset.X.
        nullPt.X += (previewArea.Width / 2 - elemLength * s / 2)
        ' Needed height, all in device units: scaled element, full Gehaenge symbol and the margin.
        Dim totalHeight As Single = elemHeight * s + cGraphSymbol_Gehaenge.TotalHeight * s + iDimensionsLinesMargin
        If totalHeight > previewArea.Height Then
            'We miss some space for the Gehaenge symbol. Correct the preview area.
            cGraphSymbol_Gehaenge.IsExtendingBounds = True
            ' MaxHeight becomes what is left for the symbol after the element and margin,
            ' previewArea.Height - elemHeight*s - margin. The origin, the element's bottom edge,
            ' is put the margin above the preview bottom, and DrawGehaenge then splits the symbol.
            cGraphSymbol_Gehaenge.MaxHeight = previewArea.Height - (totalHeight - cGraphSymbol_Gehaenge.TotalHeight * s)
            nullPt.Y += (previewArea.Height - iDimensionsLinesMargin)
        Else
            'We have space enough to fit the Gehaenge symbol. Center the object in the preview area.
            cGraphSymbol_Gehaenge.IsExtendingBounds = False
            ' Centres the block of element, symbol and margin. Example: height 400, elemHeight*s
            ' 100, symbol 150, margin 50: total 300 fits, Y = 200 + 50 + 75 - 25 = 300, so the
            ' element spans 200..300, the symbol reaches up to 50 and the margin fills 300..350,
            ' leaving 50 free above and below.
            nullPt.Y += (previewArea.Height / 2 + elemHeight * s / 2 + cGraphSymbol_Gehaenge.TotalHeight * s / 2 - iDimensionsLinesMargin / 2)
        End If
        ' gs is saved before the flip, so dimension rows use Y down from the element's bottom-left
        ' corner; gsNull is saved after it, so symbols use Y up.
        g.TranslateTransform(nullPt.X, nullPt.Y)
        gs = g.Save
        g.ScaleTransform(1, -1)
        gsNull = g.Save  'Update the "NullStatus"

        Return nullPt

    End Function
    ''' <summary>
    ''' Computes the shared scale s so the element fits the preview together with the dimension-line
    ''' margin, and stores that margin in DimensionLinesMargin for SetNullPt. Front and right views
    ''' give up a quarter of the height and may shrink s further so a Traverse or DoppelTraverse
    ''' fits into an eighth of the height. Returns 0, with a zero margin, when either extent is
    ''' zero.
    ''' </summary>
    Protected Overridable Function CalculateScale(elemHeightInView As Single, elemLengthInView As Single, myGeometry As IGeometryBasics, viewType As enViewType) As Single
        With MyDataBox.LocalPosition
            With .InputData

                Dim iFreeMarge As Integer
                ' Zero extents skip the fitting and yield s = 0 and a margin of 0.
                If elemHeightInView <> 0 And elemLengthInView <> 0 Then

                    'Calculates the free space in the BoundingBox to allow the drawing of the DimensionLines
                    If cDimensionLine.Visible Then
                        Dim iOpenningNbr As Integer = 0
                        For Each oP In myGeometry.Aussparungen
                            If oP.Laenge = 0 Or oP.Breite = 0 Then Continue For
                            iOpenningNbr += 1
                        Next
                        ' Margin per side: one gap per real opening, plus four gaps for three
                        ' anchors or two otherwise, at least one gap, and one more for Binder
                        ' elements. Example: two openings, four anchors, gap 20: 40 + 40 = 80.
                        iFreeMarge = iOpenningNbr * cDimensionLine.DimLinesGap
                        If .AnkerAnzahl = 3 Then              'free space for the distance of 4 lines A3x<>L and A4x<>L (3 anchor preview)
                            iFreeMarge += 4 * cDimensionLine.DimLinesGap
                        Else
                            iFreeMarge += 2 * cDimensionLine.DimLinesGap
                        End If
                        If .ElementTyp = cInputData.enElementTyp.Balken_Rechteck Then      'Separation of the Anchordistance A1x<->A2x and the entire beam length
                            If iFreeMarge < cDimensionLine.DimLinesGap Then iFreeMarge = cDimensionLine.DimLinesGap
                            If .ElementTyp = cInputData.enElementTyp.Balken_Binder Then iFreeMarge += cDimensionLine.DimLinesGap 'with binder +1 lines for D and hWy minimum 
                        Else
                            If iFreeMarge < cDimensionLine.DimLinesGap Then iFreeMarge = cDimensionLine.DimLinesGap
                            If .ElementTyp = cInputData.enElementTyp.Balken_Binder Then iFreeMarge += cDimensionLine.DimLinesGap 'with binder +1 lines for D and hWy minimum
                        End If
                    Else
                        ' Without dimension lines no margin is reserved.
                        iFreeMarge = 0
                    End If

                    'Calculates the maximum available space of the BoundingBox (also reduces this free space available on the jacking points (Anchorpositions (A..x / A..y)).
                    Dim maxSpace As New SizeF
                    ' The margin is taken on both sides. Front and right views also give up a
                    ' quarter of the preview height; example: height 400, BBoxMargin 10, margin
                    ' 80: 400 - 20 - 160 - 100 = 120.
                    If viewType = enViewType.front OrElse viewType = enViewType.right Then
                        maxSpace.Height = (previewArea.Height - 2 * BBoxMargin - 2 * iFreeMarge) - previewArea.Height / (4)
                        maxSpace.Width = previewArea.Width - 2 * BBoxMargin - 2 * iFreeMarge
                    Else
                        maxSpace.Height = previewArea.Height - 2 * BBoxMargin - 2 * iFreeMarge
                        maxSpace.Width = previewArea.Width - 2 * BBoxMargin - 2 * iFreeMarge
                    End If

                    'Calculated the zoom factor applied on the element (Ratio between the element geometry and the available space).
                    s = Math.Min(maxSpace.Height / elemHeightInView, maxSpace.Width / elemLengthInView)

                    'Reduction of the zoomfactor if the pick drift (=Hook elevation inside an element well) touches the bg.modele and the well termination).
                    If viewType = enViewType.front OrElse viewType = enViewType.right Then
                        Dim bHidePickDrift As Boolean = False
                        ' For a shaft hung at the inner bottom, no cap is applied when HakenHoehe
                        ' is below the wall height minus the cover thickness, BauteilDicke -
                        ' DeckelDicke.
                        If ((.ElementTyp = cInputData.enElementTyp.SchachtKasten_Rund) Or (.ElementTyp = cInputData.enElementTyp.SchachtKasten_Rechteckig)) AndAlso .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
                            If (.ElementTyp = cInputData.enElementTyp.SchachtKasten_Rund) Then
                                If MyDataBox.LocalPosition.Results.HakenHoehe < .Geom_SchachtRund.BauteilDicke - .Geom_SchachtRund.DeckelDicke Then bHidePickDrift = True
                            ElseIf (.ElementTyp = cInputData.enElementTyp.SchachtKasten_Rechteckig) Then
                                If MyDataBox.LocalPosition.Results.HakenHoehe < .Geom_SchachtRechteckig.BauteilDicke - .Geom_SchachtRechteckig.DeckelDicke Then bHidePickDrift = True
                            End If
                        End If
                        If Not bHidePickDrift Then
                            Dim gehaengeHeight As Single = 0
                            ' The symbol heights 20 for Traverse and 42 for DoppelTraverse are in
                            ' element units before scaling; SeilKette and any other type keep 0
                            ' and never reduce s.
                            Dim FreeSpaceForPickDrift As Single = previewArea.Height / (8)           'With this value (half the maxSpace for the height of the BoundingBox i.e the bottom space).
                            Select Case .GehaengeTyp
                                Case cInputData.enGehaengeTyp.SeilKette
                                Case cInputData.enGehaengeTyp.Traverse
                                    gehaengeHeight = 20
                                Case cInputData.enGehaengeTyp.DoppelTraverse
                                    gehaengeHeight = 42
                            End Select
                            ' Caps s so the symbol height fits into an eighth of the preview.
                            ' Example: height 400 gives 50; a DoppelTraverse at s = 2 would need
                            ' 84, so s becomes 50 / 42, about 1.19.
                            If gehaengeHeight > 0 AndAlso gehaengeHeight * s > FreeSpaceForPickDrift Then
                                s = FreeSpaceForPickDrift / gehaengeHeight
                            End If
                        End If
                    End If
                    ' A preview smaller than its margins makes maxSpace negative; s is clamped to
                    ' 0, which makes Draw stop for non-iso views.
                    If s < 0 Then s = 0

                Else
                    s = 0
                End If

                ' Written in both branches; after the zero-extent branch iFreeMarge still holds
                ' its default 0.
                DimensionLinesMargin = iFreeMarge
                Return s
            End With
        End With
    End Function

    ''' <summary>Skaliert das Element in einen verfügbaren Bereich. Dies richtete sich nach dem aktuell grössten Wert der Geometry (Weiteste Ausdehnung des Elementes)</summary>
    ''' <param name="elemType">Der Elementtyp</param>
    ''' <returns>Der Skalierungsfaktor (gleich in X und Y Richtung)</returns>
    ''' <remarks>s wird hier berechnet</remarks>
    Protected Overridable Function SetScale(elemType As cInputData.enElementTyp) As Single

        ' This overload sizes the element by its plan extents BauteilBreite and BauteilLaenge over
        ' the full preview area; unlike CalculateScale it neither gives up a quarter of the height
        ' nor caps s for a Traverse. The margin rule and the zero handling are the same.
        With MyDataBox.LocalPosition
            With .InputData

                'Berechnet den freien Platz rund um die BoundingBox
                Dim iFreeMarge As Integer
                Dim myGeometry As IGeometryBasics = GetGeometryObj(elemType)
                Dim elemHeightInView As Single = myGeometry.BauteilBreite
                Dim elemLengthInView As Single = myGeometry.BauteilLaenge
                If elemHeightInView <> 0 And elemLengthInView <> 0 Then

                    'Berechnet den freien Platz rund um die BoundingBox
                    If cDimensionLine.Visible Then
                        Dim iOpenningNbr As Integer = 0
                        For Each oP In myGeometry.Aussparungen
                            If oP.Laenge = 0 Or oP.Breite = 0 Then Continue For
                            iOpenningNbr += 1
                        Next
                        iFreeMarge = iOpenningNbr * cDimensionLine.DimLinesGap
                        If .AnkerAnzahl = 3 Then              'Zusätzlicher Platz für die Distanz-Masslinien der oberen Ankerreihe (A3x<>L und A4x<>L. 3 Anker-Vorschau)
                            iFreeMarge += 4 * cDimensionLine.DimLinesGap
                        Else
                            iFreeMarge += 2 * cDimensionLine.DimLinesGap
                        End If
                        If .ElementTyp = cInputData.enElementTyp.Balken_Rechteck Then      'Trennung der Ankerdistanz A1x<->A2x und weiterer Platzreserve
                            If iFreeMarge < cDimensionLine.DimLinesGap Then iFreeMarge = cDimensionLine.DimLinesGap
                            If .ElementTyp = cInputData.enElementTyp.Balken_Binder Then iFreeMarge += cDimensionLine.DimLinesGap 'Binder +1 Masslinie für Binderhöhe hWy/3
                        Else
                            If iFreeMarge < cDimensionLine.DimLinesGap Then iFreeMarge = cDimensionLine.DimLinesGap
                            If .ElementTyp = cInputData.enElementTyp.Balken_Binder Then iFreeMarge += cDimensionLine.DimLinesGap 'Binder +1 Masslinie für Binderhöhe hWy/3
                        End If
                    Else
                        iFreeMarge = 0
                    End If

                    'Returnt den verfügbaren maximalen Platz
                    Dim maxSpace As New SizeF
                    ' Margins are taken on both sides of both axes.
                    maxSpace.Height = previewArea.Height - 2 * BBoxMargin - 2 * iFreeMarge
                    maxSpace.Width = previewArea.Width - 2 * BBoxMargin - 2 * iFreeMarge

                    'Berechnet den Massstab anhand des vorhandenen Platzes
                    s = Math.Min(maxSpace.Height / elemHeightInView, maxSpace.Width / elemLengthInView)
                    If s < 0 Then s = 0

                Else
                    s = 0
                End If

                DimensionLinesMargin = iFreeMarge
                Return s
            End With
        End With
    End Function
    ''' <summary>Skaliert das Element in einen verfügbaren Bereich. Dies richtete sich nach der aktuell definierten Ansicht (ViewType).</summary>
    ''' <param name="elemType">Der Elementtyp</param>
    ''' <param name="viewType">Die Ansicht</param>
    ''' <returns>Der Skalierungsfaktor (gleich in X und Y Richtung)</returns>
    ''' <remarks>s wird hier berechnet</remarks>
    Protected Overridable Function SetScale(elemType As cInputData.enElementTyp, viewType As enViewType) As Single
        ' Chooses which two extents stand for height and length in the requested view, then leaves
        ' the fitting to CalculateScale.
        With MyDataBox.LocalPosition
            With .InputData

                Dim myGeometry As IGeometryBasics = GetGeometryObj(elemType)
                Dim elemHeightInView, elemLengthInView As Single

                'Bestimmt die maximal mögliche Elementgrösse (Länge vs Höhe) abhängig von der gewählten Vorschau (Ansicht).
                Select Case viewType
                    ' Top: width over length. Front: thickness over length. Right: thickness over
                    ' width. Other views, iso included, leave both at 0, so CalculateScale returns
                    ' 0.
                    Case cPreviewBase.enViewType.Top
                        elemHeightInView = myGeometry.BauteilBreite
                        elemLengthInView = myGeometry.BauteilLaenge
                    Case cPreviewBase.enViewType.front
                        elemHeightInView = myGeometry.BauteilDicke
                        elemLengthInView = myGeometry.BauteilLaenge

                    Case cPreviewBase.enViewType.right
                        elemHeightInView = myGeometry.BauteilDicke
                        elemLengthInView = myGeometry.BauteilBreite

                End Select
                Return CalculateScale(elemHeightInView, elemLengthInView, myGeometry, viewType)
            End With
        End With
    End Function

    ''' <summary>
    ''' The iso view shows only the mark that no preview is available.
    ''' </summary>
    Protected Overridable Sub Draw_ISO(elemType As cInputData.enElementTyp)

        Me.DrawPreviewNotAvailableMark()
    End Sub

    ''' <summary>Returns specific geometry object.</summary>
    ''' <param name="elemType">The element type</param>
    ''' <returns>elem-object</returns>
    Protected Function GetGeometryObj(elemType As cInputData.enElementTyp) As IGeometryBasics
        ' Maps the element type to the geometry object that supplies extents and openings. A
        ' sandwich wall contributes only its currently selected layer, so every view follows that
        ' selection. Types not listed return Nothing.
        With MyDataBox.LocalPosition
            With .InputData
                Dim oTmp As IGeometryBasics = Nothing
                Select Case elemType
                    Case cInputData.enElementTyp.Platte_Standard
                        oTmp = .Geom_PlatteStd
                    Case cInputData.enElementTyp.Platte_Pi
                        oTmp = .Geom_PlattePi
                    Case cInputData.enElementTyp.Platte_Kassettendecke
                        oTmp = .Geom_PlatteKasettendecke
                    Case cInputData.enElementTyp.Wand_Standard
                        oTmp = .Geom_WandStd.Wand
                    Case cInputData.enElementTyp.Wand_Sandwich
                        oTmp = .Geom_WandSandwich.WandSchichten(.Geom_WandSandwich.WandSchichten.SelectedIndex)
                    Case cInputData.enElementTyp.Balken_Rechteck
                        oTmp = .Geom_BalkenRechteck
                    Case cInputData.enElementTyp.Balken_Doppel_T_Traeger
                        oTmp = .Geom_BalkenDoppelTtraeger
                    Case cInputData.enElementTyp.Balken_Binder
                        oTmp = .Geom_BalkenBinder
                    Case cInputData.enElementTyp.Stuetze
                        oTmp = .Geom_Stuetze
                    Case cInputData.enElementTyp.Rohr
                        oTmp = .Geom_Rohr
                    Case cInputData.enElementTyp.SchachtKasten_Rund
                        oTmp = .Geom_SchachtRund
                    Case cInputData.enElementTyp.SchachtKasten_Rechteckig
                        oTmp = .Geom_SchachtRechteckig
                    Case Else
                        Return Nothing
                End Select

                Return oTmp

            End With
        End With
    End Function

    ''' <summary>
    ''' Draws the plan view: element rectangle with openings cut out, point and linear loads, and,
    ''' when results are valid, the Traverse or DoppelTraverse symbol, the Seilen symbol, the centre
    ''' of gravity, anchors and the anchor circle, followed by dimension rows. The origin is the
    ''' element's bottom-left corner, centred without any dimension margin. Each symbol starts from
    ''' gsNull (Y up), dimension rows start from gs (Y down), and the view ends with ResetTransform.
    ''' </summary>
    Protected Overridable Sub Draw_TOP(elemType As cInputData.enElementTyp)
        With MyDataBox.LocalPosition
            With .InputData
                Dim myGeometry As IGeometryBasics = GetGeometryObj(elemType)

                g.ResetTransform()
                Dim elemHeight As Single = myGeometry.BauteilBreite
                Dim elemLength As Single = myGeometry.BauteilLaenge
                Dim nullPt As New PointF(PreviewAreaOffset.X, PreviewAreaOffset.Y)
                ' Centring example: width 600, length 3000, s 0.1: X shift 300 - 150 = 150; the Y
                ' shift puts the bottom edge half the scaled width below the preview centre.
                nullPt.X += (previewArea.Width / 2 - elemLength * s / 2)
                nullPt.Y += (previewArea.Height / 2 + elemHeight * s / 2)
                g.TranslateTransform(nullPt.X, nullPt.Y)
                gs = g.Save

                Dim PointsNullPt() As PointF = {New PointF(0, 0)}
                ' The origin's transformed position is reported through
                ' FireNullChanged_TOP_Platte; the mouse routines build their transform from
                ' ptNull_TOP_Platte with the same translate and flip.
                TransformPoints(g, Drawing2D.CoordinateSpace.Page, Drawing2D.CoordinateSpace.World, PointsNullPt)
                FireNullChanged_TOP_Platte(PointsNullPt(0))
                g.ScaleTransform(1, -1)
                gsNull = g.Save  'Update the "NullStatus"

                ' In the flipped space a positive height extends upward from the origin.
                Dim rect As New RectangleF(0, 0, elemLength * s, elemHeight * s)
                g.ResetClip()
                ' Each opening is excluded from the clip so the fill and outline below skip it.
                ' Rectangle takes integers, so the scaled opening bounds are rounded to whole
                ' device units.
                For i As Integer = 0 To myGeometry.Aussparungen.Count - 1
                    Dim rectangleOpening = New Rectangle(myGeometry.Aussparungen(i).dX * s, myGeometry.Aussparungen(i).dY * s, myGeometry.Aussparungen(i).Laenge * s, myGeometry.Aussparungen(i).Breite * s)
                    g.ExcludeClip(rectangleOpening)
                Next i
                g.FillRectangle(brushFilling, rect)
                g.DrawRectangle(penLine, rect.X, rect.Y, rect.Width, rect.Height)
                ' The clip is removed again so the opening outlines can be drawn over the filled
                ' area.
                g.ResetClip()

                'Now draw the cutted openings
                Dim brushWhite As New SolidBrush(Color.White)
                For i As Integer = 0 To myGeometry.Aussparungen.Count - 1
                    Dim DrawingAreaOpenning As New RectangleF(myGeometry.Aussparungen(i).dX * s, myGeometry.Aussparungen(i).dY * s, myGeometry.Aussparungen(i).Laenge * s, myGeometry.Aussparungen(i).Breite * s)
                    g.DrawRectangle(penLine, DrawingAreaOpenning.X, DrawingAreaOpenning.Y, DrawingAreaOpenning.Width, DrawingAreaOpenning.Height)
                    ' Opening edges lying on the element border are painted over in white, so an
                    ' opening at the edge shows as a notch instead of a closed box.
                    EraseDoubleBorderLines(elemType, myGeometry.Aussparungen(i), DrawingAreaOpenning)
                Next i

                'Paint the ItemSelection (ROT) for openning, if it is selected (SelectedIndex >= 0)
                If myGeometry.Aussparungen.Count > 0 AndAlso cOptions.OpeningsSelectionVisible AndAlso DataSectionName = "tpGeometrie" Then
                    Dim iSelectedIndex As Integer = myGeometry.Aussparungen.SelectedIndex
                    Dim DrawingAreaOpenning As New RectangleF(myGeometry.Aussparungen(iSelectedIndex).dX * s, myGeometry.Aussparungen(iSelectedIndex).dY * s, myGeometry.Aussparungen(iSelectedIndex).Laenge * s, myGeometry.Aussparungen(iSelectedIndex).Breite * s)
                    Dim penAusparungSelected As New Pen(Color.Red, 2.0F)
                    cGraphSymbol_ItemSelection.Draw(New RectangleF(DrawingAreaOpenning.X, DrawingAreaOpenning.Y, DrawingAreaOpenning.Width, DrawingAreaOpenning.Height))
                End If

                'PallettePZ1- und PallettePZ3 - Draw the PointLoads (P1 (Direction Z-), P3 (Direction Z+)
                Dim cPointLoads As cPointLoadList = .GetCurrentGeometry.Punktlasten
                For i As Integer = 0 To cPointLoads.Count - 1
                    g.Restore(gsNull)
                    gsNull = g.Save
                    g.TranslateTransform(cPointLoads(i).dX * s, cPointLoads(i).dY * s)
                    cGraphSymbol_PointLoad.penAxe = New Pen(Color.Green)
                    cGraphSymbol_PointLoad.penSymbol = New Pen(Color.DarkGreen)
                    cGraphSymbol_PointLoad.brushSymbol = New SolidBrush(Color.Green)
                    ' Columns hide the point-load description.
                    If elemType = cInputData.enElementTyp.Stuetze Then cGraphSymbol_PointLoad.ShowDescription = False

                    cGraphSymbol_PointLoad.Draw(i)

                    'Paint the ItemSelection (ROT) for point load, if it is selected (SelectedIndex >= 0).
                    If i = cPointLoads.SelectedIndex AndAlso DataSectionName = "tpGewicht" Then
                        cGraphSymbol_ItemSelection.Draw(New SizeF(cGraphSymbol_PointLoad.AxeLenght, cGraphSymbol_PointLoad.AxeLenght))
                    End If
                Next i

                'PallettePZ2 - Draw the LinearLoads (P2)
                Dim cLinLoads As cLinearLoadList = .GetCurrentGeometry.Linienlasten
                For i As Integer = 0 To cLinLoads.Count - 1
                    g.Restore(gsNull)
                    gsNull = g.Save
                    ' The translation goes to the load's start point before the symbol is drawn.
                    g.TranslateTransform(cLinLoads(i).StartPt_dX * s, cLinLoads(i).StartPt_dY * s)
                    cGraphSymbol_LinearLoad.penAxe = New Pen(Color.Green)
                    cGraphSymbol_LinearLoad.penSymbol = New Pen(Color.DarkGreen)
                    cGraphSymbol_LinearLoad.brushSymbol = New SolidBrush(Color.LightGreen)
                    cGraphSymbol_LinearLoad.Draw(i)

                    'Paint the ItemSelection (ROT) for point load, if it is selected (SelectedIndex >= 0).
                    If i = cLinLoads.SelectedIndex AndAlso DataSectionName = "tpGewicht" Then
                        ' SelectedAnchorPt 0 keeps the highlight at the start point; any other
                        ' value moves it to the end point.
                        If cLinLoads(i).SelectedAnchorPt = 0 Then
                        Else
                            g.Restore(gsNull)
                            gsNull = g.Save
                            g.TranslateTransform(cLinLoads(i).EndPt_dX * s, cLinLoads(i).EndPt_dY * s)
                        End If
                        cGraphSymbol_ItemSelection.Draw(New SizeF(cGraphSymbol_LinearLoad.AxeLenght, cGraphSymbol_LinearLoad.AxeLenght))
                    End If
                Next i

                'Draw the Heaviness Center
                If MyDataBox.LocalPosition.Results.IsValid Then
                    If .GehaengeTyp = cInputData.enGehaengeTyp.Traverse Then
                        g.Restore(gsNull)
                        gsNull = g.Save
                        cGraphSymbol_Traverse.Draw(s, enViewType.Top)
                    ElseIf .GehaengeTyp = cInputData.enGehaengeTyp.DoppelTraverse Then
                        g.Restore(gsNull)
                        gsNull = g.Save
                        cGraphSymbol_DoppelTraverse.Draw(s)
                    End If
                    g.Restore(gsNull)
                    gsNull = g.Save
                    cGraphSymbol_Seilen.Draw(s)

                    With MyDataBox.LocalPosition.Results
                        ' Walls get no centre-of-gravity symbol in plan; the others draw it at
                        ' Schwerpunkt X, Y.
                        If elemType <> cInputData.enElementTyp.Wand_Standard And elemType <> cInputData.enElementTyp.Wand_Sandwich Then
                            g.Restore(gsNull)
                            gsNull = g.Save
                            g.TranslateTransform(.Schwerpunkt.X * s, .Schwerpunkt.Y * s)
                            If elemType = cInputData.enElementTyp.Stuetze Then
                                ' A column hung ImKopf puts the description at the left bottom.
                                If MyDataBox.LocalPosition.InputData.AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.Stuetze_ImKopf Then cGraphSymbol_HeavinessCenter.DescriptionAligment = cGraphSymbol_HeavinessCenter.enDescriptionAligment.LeftBottom
                            End If
                            cGraphSymbol_HeavinessCenter.Draw(0)
                        End If
                    End With

                    'Draw the Anker Lage
                    Dim bAllAnchorPositionsUndefined As Boolean = True
                    With MyDataBox.LocalPosition
                        With .InputData
                            For i As Integer = 0 To .AnkerLage.Count - 1
                                ' Same rule as DrawAnker: anchors are drawn only if at least one
                                ' has a non-zero dX or dY.
                                If .AnkerLage(i).dX <> 0 OrElse .AnkerLage(i).dY <> 0 Then
                                    bAllAnchorPositionsUndefined = False
                                    Exit For
                                End If
                            Next i
                            If Not bAllAnchorPositionsUndefined Then
                                For i As Integer = 0 To .AnkerLage.Count - 1
                                    g.Restore(gsNull)
                                    gsNull = g.Save
                                    ' Plan position uses dX and dY only; dZ plays no part here.
                                    g.TranslateTransform(.AnkerLage(i).dX * s, .AnkerLage(i).dY * s)
                                    If .AnkerLage(i).Valid Then
                                        cGraphSymbol_Anchor.penAxe = New Pen(Color.Blue)
                                        cGraphSymbol_Anchor.penSymbol = New Pen(Color.Blue)
                                        cGraphSymbol_Anchor.brushSymbol = New SolidBrush(Color.Blue)
                                    Else
                                        cGraphSymbol_Anchor.penAxe = New Pen(Color.Red)
                                        cGraphSymbol_Anchor.penSymbol = New Pen(Color.Red)
                                        cGraphSymbol_Anchor.brushSymbol = New SolidBrush(Color.Red)
                                    End If

                                    cGraphSymbol_Anchor.Draw(i)

                                    'Paint the ItemSelection (ROT) for anker, if it is selected (SelectedIndex >= 0).
                                    If MyDataBox.LocalPosition.InputData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.manuell Then
                                        If i = (MyDataBox.LocalPosition.InputData.AnkerLage.SelectedIndex) AndAlso DataSectionName = "tpAnkerAnordnung" Then
                                            cGraphSymbol_ItemSelection.Draw(New SizeF(cGraphSymbol_Anchor.AxeLenght, cGraphSymbol_Anchor.AxeLenght))
                                        End If
                                    End If
                                Next i

                                'Draw the anchor distance cross (Ankerkreuz) - Only if there are more then 2 anchors (A..x<>L)
                                Dim fAnkerAnordnungsRadius As Single = MyDataBox.LocalPosition.Results.AnkerAnordnungsRadius
                                With MyDataBox.LocalPosition.Results

                                    ' In automatic mode with exactly three anchors a dashed circle
                                    ' of radius AnkerAnordnungsRadius is drawn around the centre
                                    ' of gravity. The translation goes to the circle's
                                    ' bounding-box corner, centre minus radius on both axes, and
                                    ' the box is 2r wide. Example: r 500 at s 0.1 gives a circle
                                    ' 100 units across.
                                    If MyDataBox.LocalPosition.InputData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.automatisch AndAlso MyDataBox.LocalPosition.InputData.AnkerLage.Count = 3 Then

                                        g.Restore(gsNull)
                                        gsNull = g.Save
                                        g.TranslateTransform((.Schwerpunkt.X - .AnkerAnordnungsRadius) * s, (.Schwerpunkt.Y - .AnkerAnordnungsRadius) * s)

                                        ' Dash pattern 1 on, 6 off; smoothing is switched on just
                                        ' for the ellipse and set back to Default.
                                        Dim stCrossPattern() As Single = {1.0!, 6.0!, 1.0!, 6.0!}
                                        Dim penAnchorsDistance As New Pen(Color.DimGray) With {.DashPattern = stCrossPattern}

                                        g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
                                        g.DrawEllipse(penAnchorsDistance, New RectangleF(0, 0, fAnkerAnordnungsRadius * 2 * s, fAnkerAnordnungsRadius * 2 * s))
                                        g.SmoothingMode = Drawing2D.SmoothingMode.Default
                                    End If
                                End With
                            End If
                        End With
                    End With
                End If

                'Draw Masslinien - Der Schrifttyp ist in den Options abgelegt.
                If cDimensionLine.Visible Then
                    ' Dimension rows are drawn from gs, where Y points down from the element's
                    ' bottom-left corner.
                    With MyDataBox.LocalPosition
                        With .InputData
                            Dim vector As Single
                            Dim iOpenningNbr As Integer = 0
                            For i As Integer = 0 To myGeometry.Aussparungen.Count - 1
                                ' Only openings with both length and width get a row; iOpenningNbr
                                ' numbers those rows from 1.
                                If myGeometry.Aussparungen(i).Laenge = 0 Or myGeometry.Aussparungen(i).Breite = 0 Then Continue For
                                iOpenningNbr += 1

                                g.Restore(gs)
                                gs = g.Save
                                ' Row n of horizontal opening dimensions sits n gaps above the
                                ' element's top edge, since negative Y is up here. The row is a
                                ' chain: dX from the edge, the opening length, then the rest to
                                ' the far edge.
                                g.TranslateTransform(0, -elemHeight * s - cDimensionLine.DimLinesGap * iOpenningNbr)
                                'Aperture dX and Laenge in the x-direction length must always be (<0), that is, in the negative y direction!
                                'Locating of dimensions
                                If myGeometry.Aussparungen(i).dX <> 0 Then cDimensionLine.Draw(myGeometry.Aussparungen(i).dX, " dX" & CStr(i + 1) & " ")
                                ' Each segment is drawn at the current origin, then the origin
                                ' advances by its scaled length, so the chain stays contiguous.
                                g.TranslateTransform(myGeometry.Aussparungen(i).dX * s, 0)
                                If myGeometry.Aussparungen(i).Laenge <> 0 Then cDimensionLine.Draw(myGeometry.Aussparungen(i).Laenge, " L" & CStr(i + 1) & " ")
                                g.TranslateTransform(myGeometry.Aussparungen(i).Laenge * s, 0)
                                'Rest span on the right side (the distance of the defect to the right of the edge of the component), if not already drawn
                                'it must be at the bottom, because it may be necessary elements with openings (hBo, DEl, etc.) set
                                vector = elemLength - myGeometry.Aussparungen(i).dX - myGeometry.Aussparungen(i).Laenge
                                ' Rest = length - dX - Laenge; example 3000 - 500 - 1000 = 1500.
                                ' It is omitted when zero (opening touches the far edge) or equal
                                ' to the full length.
                                If vector <> 0 AndAlso vector <> elemLength Then cDimensionLine.Draw(vector, "")

                                g.Restore(gs)
                                gs = g.Save
                                ' After RotateTransform(-90) local X runs upward and local Y to
                                ' the right, so this row stands n gaps right of the element and
                                ' chains dY, Breite and the rest from the bottom edge.
                                g.RotateTransform(-90)
                                g.TranslateTransform(0, elemLength * s + cDimensionLine.DimLinesGap * iOpenningNbr)
                                'Aperture dY and Breite in the y-direction length must always be (<0), that is, in the negative x direction!
                                'Locating of dimensions
                                If myGeometry.Aussparungen(i).dY <> 0 Then cDimensionLine.Draw(myGeometry.Aussparungen(i).dY, " dY" & CStr(i + 1) & " ")
                                g.TranslateTransform(myGeometry.Aussparungen(i).dY * s, 0)
                                If myGeometry.Aussparungen(i).Breite <> 0 Then cDimensionLine.Draw(myGeometry.Aussparungen(i).Breite, " B" & CStr(i + 1) & " ")
                                g.TranslateTransform(myGeometry.Aussparungen(i).Breite * s, 0)
                                'Rest span on the top side (the distance of the defect at the top of the edge of the component), if not already drawn
                                'it must be at the bottom, because it may be necessary elements with openings (hBo, DEl, etc.) set
                                vector = elemHeight - myGeometry.Aussparungen(i).dY - myGeometry.Aussparungen(i).Breite
                                ' Rest = width - dY - Breite, omitted when 0 or equal to the full
                                ' width.
                                If vector <> 0 AndAlso vector <> elemHeight Then cDimensionLine.Draw(vector, "")
                            Next i

                            g.Restore(gs)
                            gs = g.Save()
                            ' Overall length one gap below the element; the overall width follows
                            ' one gap to its left.
                            g.TranslateTransform(0, cDimensionLine.DimLinesGap)
                            'Draw the length
                            If elemLength <> 0 Then cDimensionLine.Draw(elemLength, " L ")

                            g.Restore(gs)
                            gs = g.Save()
                            g.RotateTransform(-90)
                            g.TranslateTransform(0, -cDimensionLine.DimLinesGap)
                            If elemHeight <> 0 Then cDimensionLine.Draw(elemHeight, " B ")

                            ' Balken_Rechteck gets no anchor rows in plan.
                            If .ElementTyp = cInputData.enElementTyp.Balken_Rechteck Then
                                'A1x has already been sketched
                            Else
                                'Line 2 - Distance of the lower Anchors
                                If .AnkerAnzahl = 4 Then
                                    If elemLength <> 0 Then
                                        g.Restore(gs)
                                        gs = g.Save()
                                        g.TranslateTransform(0, cDimensionLine.DimLinesGap * 2)
                                        cDimensionLine.Draw(.AnkerLage(0).dX, " <A1x ")
                                        g.Restore(gs)
                                        gs = g.Save()
                                        g.TranslateTransform(.AnkerLage(0).dX * s, cDimensionLine.DimLinesGap * 2)
                                        cDimensionLine.Draw(.AnkerLage(1).dX - .AnkerLage(0).dX, " A1x<>A2x ")
                                        g.Restore(gs)
                                        gs = g.Save()
                                        g.TranslateTransform(.AnkerLage(1).dX * s, cDimensionLine.DimLinesGap * 2)
                                        cDimensionLine.Draw(elemLength - .AnkerLage(1).dX, " A2x> ")
                                    End If
                                    If elemHeight <> 0 Then
                                        g.Restore(gs)
                                        gs = g.Save
                                        g.RotateTransform(-90)
                                        g.TranslateTransform(0, -cDimensionLine.DimLinesGap * 2)
                                        cDimensionLine.Draw(.AnkerLage(0).dY, " <A1y ")
                                        g.Restore(gs)
                                        gs = g.Save()
                                        g.RotateTransform(-90)
                                        g.TranslateTransform(.AnkerLage(0).dY * s, -cDimensionLine.DimLinesGap * 2)
                                        cDimensionLine.Draw(.AnkerLage(2).dY - .AnkerLage(0).dY, " A1y<>A3y ")
                                        g.Restore(gs)
                                        gs = g.Save()
                                        g.RotateTransform(-90)
                                        g.TranslateTransform(.AnkerLage(2).dY * s, -cDimensionLine.DimLinesGap * 2)
                                        cDimensionLine.Draw(elemHeight - .AnkerLage(2).dY, " A3y> ")
                                    End If
                                End If ' - 4 Anker A1=4 A1x<>A2x (A3y<>A4y)

                                'Line 2 and 3 - Spread of the upper anchor row
                                If .AnkerAnzahl = 3 Then
                                    'Line 2 - Distance of the upper Anchors (3 Anchor preview)
                                    g.Restore(gs)
                                    ' Three anchors: rows 2, 3 and 4 below each measure one
                                    ' anchor's dX from the left edge, and rows 2 to 4 on the left
                                    ' its dY; CalculateScale reserved four gaps for this case.
                                    gs = g.Save
                                    g.TranslateTransform(0, cDimensionLine.DimLinesGap * 2)
                                    If elemLength <> 0 Then cDimensionLine.Draw(.AnkerLage(0).dX, " A1x ")
                                    'Line 3 - Spread of the upper Anchors (3 Anchor preview)
                                    g.Restore(gs)
                                    gs = g.Save
                                    g.TranslateTransform(0, cDimensionLine.DimLinesGap * 3)
                                    If elemLength <> 0 Then cDimensionLine.Draw(.AnkerLage(1).dX, " A2x ")
                                    'Line 4 - Spread of the upper Anchors 2 (3 Anchor preview)
                                    g.Restore(gs)
                                    gs = g.Save
                                    g.TranslateTransform(0, cDimensionLine.DimLinesGap * 4)
                                    If elemLength <> 0 Then cDimensionLine.Draw(.AnkerLage(2).dX, " A3x ")
                                    'Line 2 - Distance Hy Anchor (3 Anchor preview)
                                    g.Restore(gs)
                                    gs = g.Save
                                    g.RotateTransform(-90)
                                    g.TranslateTransform(0, -cDimensionLine.DimLinesGap * 2)
                                    If elemHeight <> 0 Then cDimensionLine.Draw(.AnkerLage(0).dY, " A1y ")
                                    'Line 3 - Spread of the upper anchor (distance Hy second anchor (3 Anchor preview)
                                    g.Restore(gs)
                                    gs = g.Save
                                    g.RotateTransform(-90)
                                    g.TranslateTransform(0, -cDimensionLine.DimLinesGap * 3)
                                    If elemHeight <> 0 Then cDimensionLine.Draw(.AnkerLage(1).dY, " A2y ")
                                    'Line 4 - Spread of the upper Anchors (distance Hy second Anchors (3 Anchor preview)
                                    g.Restore(gs)
                                    gs = g.Save
                                    g.RotateTransform(-90)
                                    g.TranslateTransform(0, -cDimensionLine.DimLinesGap * 4)
                                    If elemHeight <> 0 Then cDimensionLine.Draw(.AnkerLage(2).dY, " A3y ")
                                End If ' 3 Anker A1=3 A1x A2x A3x
                            End If

                        End With
                    End With
                End If

                ' Ends in device space so later drawing does not inherit the flip.
                g.ResetTransform()
            End With
        End With
    End Sub
    ''' <summary>
    ''' Draws the front elevation: length across, thickness BauteilDicke upward. SetNullPt places
    ''' the origin and decides on the Gehaenge split; openings appear as vertical lines through the
    ''' full thickness. With valid results it draws the centre of gravity, then anchors and the
    ''' Gehaenge symbol, then the dimension rows below and left of the element.
    ''' </summary>
    Protected Overridable Sub Draw_FRONT(elemType As cInputData.enElementTyp)
        With MyDataBox.LocalPosition
            With .InputData
                Dim myGeometry As IGeometryBasics = GetGeometryObj(elemType)

                g.ResetTransform()
                Dim elemHeight As Single = myGeometry.BauteilDicke
                Dim elemLength As Single = myGeometry.BauteilLaenge
                ' SetNullPt has to run before any drawing because it sets gs, gsNull, the
                ' transform and the Gehaenge split flag.
                Dim nullPt As PointF = SetNullPt(myGeometry, elemHeight, elemLength)
                Dim rect As New RectangleF(0, 0, elemLength * s, elemHeight * s)
                g.FillRectangle(brushFilling, rect)
                g.DrawRectangle(penLine, rect.X, rect.Y, rect.Width, rect.Height)

                'Lücken zeichnen
                'Die Aussparungen werden zuerst hell gezeichnet, so kann man den nachfolgend dunkel gezeichneten Lücken
                'entnehmen dass es auch hell ist. Ohne nachfolgend die durchgezogene Rechteckumrandung wäre das Loch 
                'nicht durch das Element hindurchgehend
                Dim brushWhite As New SolidBrush(Color.White)
                Dim stLocDeforFormat As Single()
                stLocDeforFormat = {4.0!, 2.0!, 4.0!, 2.0!}
                For i As Integer = 0 To myGeometry.Aussparungen.Count - 1
                    ' Standard plate openings: solid lines when dY is at most 0, dashed otherwise.
                    ' Standard wall: solid only when dY + Breite equals BauteilBreite exactly. Any
                    ' other geometry draws with the pen as it is, solid after the reset at the end
                    ' of each pass. Reference comparison decides which geometry is shown.
                    If myGeometry Is .Geom_PlatteStd Then
                        If .Geom_PlatteStd.Aussparungen(i).dY <= 0 Then
                            penLine.DashStyle = Drawing2D.DashStyle.Solid
                        Else
                            penLine.DashPattern = stLocDeforFormat  'Breite nicht sichtbar
                        End If
                    ElseIf myGeometry Is .Geom_WandStd.Wand Then
                        If .Geom_WandStd.Wand.Aussparungen(i).dY + .Geom_WandStd.Wand.Aussparungen(i).Breite = .Geom_WandStd.Wand.BauteilBreite Then
                            penLine.DashStyle = Drawing2D.DashStyle.Solid
                        Else
                            penLine.DashPattern = stLocDeforFormat  'Breite nicht sichtbar
                        End If
                    End If
                    ' Both edges of the opening, at dX and dX + Laenge, run from 0 to the element
                    ' height.
                    ptStart.X = myGeometry.Aussparungen(i).dX * s
                    ptStart.Y = 0 * s
                    ptEnd.X = ptStart.X
                    ptEnd.Y = elemHeight * s
                    g.DrawLine(penLine, ptStart, ptEnd)
                    ptStart.X = (myGeometry.Aussparungen(i).dX + myGeometry.Aussparungen(i).Laenge) * s
                    ptStart.Y = 0 * s
                    ptEnd.X = ptStart.X
                    ptEnd.Y = elemHeight * s
                    g.DrawLine(penLine, ptStart, ptEnd)
                    ' penLine is shared; restoring Solid keeps later outlines and dimension lines
                    ' undashed.
                    penLine.DashStyle = Drawing2D.DashStyle.Solid
                Next

                'Draw the Heaviness Center
                With MyDataBox.LocalPosition
                    If .Results.IsValid Then
                        Dim cResults As cResults = .Results
                        With cResults
                            ' Plates place the centre at elemHeight + Z, beams and columns at
                            ' elemHeight - Z. Example: elemHeight 200 and Z 50 give 250 for a
                            ' plate and 150 for a beam. Other element types draw no centre here.
                            If elemType = cInputData.enElementTyp.Platte_Standard Or elemType = cInputData.enElementTyp.Platte_Pi Or elemType = cInputData.enElementTyp.Platte_Kassettendecke Then
                                g.Restore(gsNull)
                                gsNull = g.Save()
                                g.TranslateTransform(.Schwerpunkt.X * s, (elemHeight + .Schwerpunkt.Z) * s)
                                cGraphSymbol_HeavinessCenter.Draw(-1)
                            ElseIf elemType = cInputData.enElementTyp.Balken_Rechteck Or elemType = cInputData.enElementTyp.Balken_Doppel_T_Traeger Or elemType = cInputData.enElementTyp.Balken_Binder Or elemType = cInputData.enElementTyp.Stuetze Then
                                g.Restore(gsNull)
                                gsNull = g.Save()
                                g.TranslateTransform(.Schwerpunkt.X * s, (elemHeight - .Schwerpunkt.Z) * s)
                                cGraphSymbol_HeavinessCenter.Draw(-1)
                            End If
                        End With

                        ' DrawAnker runs before DrawGehaenge because DrawGehaenge may rewrite gs
                        ' and gsNull; it ends by rebuilding them at nullPt for the dimension rows.
                        DrawAnker(elemHeight, enViewType.Front)
                        DrawGehaenge(nullPt, elemHeight, elemLength, enViewType.Front)
                    End If
                End With

                'Draw Masslinien - Der Schrifttyp ist in den Options abgelegt.
                If cDimensionLine.Visible Then
                    Dim vector As Single
                    ' iOpeningLinesOffset counts every opening, iOpenningNbr only those with both
                    ' sizes; e.g. three openings, one of zero length, give 3 gaps of offset but 2
                    ' rows.
                    Dim iOpeningLinesOffset As Integer = 0
                    Dim iOpenningNbr As Integer = 0
                    For i As Integer = 0 To myGeometry.Aussparungen.Count - 1
                        If myGeometry.Aussparungen(i).Laenge = 0 Or myGeometry.Aussparungen(i).Breite = 0 Then Continue For
                        iOpenningNbr += 1

                        g.Restore(gs)
                        gs = g.Save
                        ' Row n sits n gaps below the element bottom (Y down in gs); dX, length
                        ' and rest are chained as in plan.
                        g.TranslateTransform(0, cDimensionLine.DimLinesGap * iOpenningNbr)
                        'Aperture dX and Laenge in the x-direction length must always be (<0), that is, in the negative y direction!
                        'Locating of dimensions
                        If myGeometry.Aussparungen(i).dX <> 0 Then cDimensionLine.Draw(myGeometry.Aussparungen(i).dX, " dX" & CStr(i + 1) & " ")
                        g.TranslateTransform(myGeometry.Aussparungen(i).dX * s, 0)
                        If myGeometry.Aussparungen(i).Laenge <> 0 Then cDimensionLine.Draw(myGeometry.Aussparungen(i).Laenge, " L" & CStr(i + 1) & " ")
                        g.TranslateTransform(myGeometry.Aussparungen(i).Laenge * s, 0)
                        'Rest span on the right side (the distance of the defect to the right of the edge of the component), if not already drawn
                        'it must be at the bottom, because it may be necessary elements with openings (hBo, DEl, etc.) set
                        vector = elemLength - myGeometry.Aussparungen(i).dX - myGeometry.Aussparungen(i).Laenge
                        If vector <> 0 AndAlso vector <> elemLength Then cDimensionLine.Draw(vector, "")
                    Next i

                    g.Restore(gs)
                    gs = g.Save()
                    ' Overall length goes one row below the last opening row.
                    g.TranslateTransform(0, cDimensionLine.DimLinesGap + cDimensionLine.DimLinesGap * iOpenningNbr)
                    'Draw the length
                    If elemLength <> 0 AndAlso elemHeight <> 0 Then cDimensionLine.Draw(elemLength, " L ")

                    g.Restore(gs)
                    gs = g.Save()
                    g.RotateTransform(-90)
                    g.TranslateTransform(0, -cDimensionLine.DimLinesGap)
                    'Draw the height
                    Dim strHorD As String = ""
                    ' Beams and columns label the vertical extent H, other types D.
                    If elemType = cInputData.enElementTyp.Balken_Binder Or elemType = cInputData.enElementTyp.Balken_Doppel_T_Traeger Or elemType = cInputData.enElementTyp.Balken_Rechteck Or elemType = cInputData.enElementTyp.Stuetze Then
                        strHorD = " H "
                    Else
                        strHorD = " D "
                    End If
                    ' Both extents must be non-zero for the overall dimensions to be drawn.
                    If elemLength <> 0 AndAlso elemHeight <> 0 Then cDimensionLine.Draw(elemHeight, strHorD)

                    'Additional line for elements with openings (hBo, DEl, etc.) set
                    For i As Integer = 0 To myGeometry.Aussparungen.Count - 1
                        iOpeningLinesOffset += cDimensionLine.DimLinesGap
                    Next
                    'Draw the distance betwenn Ax and Ay

                    With MyDataBox.LocalPosition
                        With .InputData
                            ' Rectangular beams: two anchors chain A1x, A1 to A2 and the rest on
                            ' row 2; four anchors chain all four positions plus the rest. These
                            ' rows do not shift for opening rows.
                            If .ElementTyp = cInputData.enElementTyp.Balken_Rechteck Then
                                'Line 2 - Spread of the upper anchor
                                If .AnkerAnzahl = 2 Then
                                    If elemLength <> 0 Then
                                        g.Restore(gs)
                                        gs = g.Save()
                                        g.TranslateTransform(0, cDimensionLine.DimLinesGap * 2)
                                        cDimensionLine.Draw(.AnkerLage(0).dX, " <A1x ")
                                        g.Restore(gs)
                                        gs = g.Save()
                                        g.TranslateTransform(.AnkerLage(0).dX * s, cDimensionLine.DimLinesGap * 2)
                                        cDimensionLine.Draw(.AnkerLage(1).dX - .AnkerLage(0).dX, " A1x<>A2x ")
                                        g.Restore(gs)
                                        gs = g.Save()
                                        g.TranslateTransform(.AnkerLage(1).dX * s, cDimensionLine.DimLinesGap * 2)
                                        cDimensionLine.Draw(elemLength - .AnkerLage(1).dX, " A2x> ")
                                    End If
                                End If
                                'Line 2 - Spread of the upper anchor
                                If .AnkerAnzahl = 4 Then
                                    If elemLength <> 0 Then
                                        g.Restore(gs)
                                        gs = g.Save()
                                        g.TranslateTransform(0, cDimensionLine.DimLinesGap * 2)
                                        cDimensionLine.Draw(.AnkerLage(0).dX, " <A1x ")
                                        g.Restore(gs)
                                        gs = g.Save()
                                        g.TranslateTransform(.AnkerLage(0).dX * s, cDimensionLine.DimLinesGap * 2)
                                        cDimensionLine.Draw(.AnkerLage(1).dX - .AnkerLage(0).dX, " A1x<>A2x ")
                                        g.Restore(gs)
                                        gs = g.Save()
                                        g.TranslateTransform(.AnkerLage(1).dX * s, cDimensionLine.DimLinesGap * 2)
                                        cDimensionLine.Draw(.AnkerLage(2).dX - .AnkerLage(1).dX, " A2x<>A3x ")
                                        g.Restore(gs)
                                        gs = g.Save()
                                        g.TranslateTransform(.AnkerLage(2).dX * s, cDimensionLine.DimLinesGap * 2)
                                        cDimensionLine.Draw(.AnkerLage(3).dX - .AnkerLage(2).dX, " A3x<>A4x ")
                                        g.Restore(gs)
                                        gs = g.Save()
                                        g.TranslateTransform(.AnkerLage(3).dX * s, cDimensionLine.DimLinesGap * 2)
                                        cDimensionLine.Draw(elemLength - .AnkerLage(3).dX, " A4x> ")
                                    End If
                                End If
                            ' Columns: one anchor gives A1x and its rest on row 2; two anchors
                            ' give a vertical chain on the left, dZ of the first anchor and the
                            ' rest up to the height.
                            ElseIf .ElementTyp = cInputData.enElementTyp.Stuetze Then
                                If .AnkerAnzahl = 1 Then
                                    If elemLength <> 0 Then
                                        g.Restore(gs)
                                        gs = g.Save()
                                        g.TranslateTransform(0, cDimensionLine.DimLinesGap * 2)
                                        cDimensionLine.Draw(.AnkerLage(0).dX, " <A1x ")
                                        g.Restore(gs)
                                        gs = g.Save()
                                        g.TranslateTransform(.AnkerLage(0).dX * s, cDimensionLine.DimLinesGap * 2)
                                        cDimensionLine.Draw(elemLength - .AnkerLage(0).dX, " A1x> ")
                                    End If
                                End If
                                If .AnkerAnzahl = 2 Then
                                    If elemHeight <> 0 Then
                                        g.Restore(gs)
                                        gs = g.Save
                                        g.RotateTransform(-90)
                                        g.TranslateTransform(0, -cDimensionLine.DimLinesGap * 2)
                                        cDimensionLine.Draw(.AnkerLage(0).dZ, " <A1z ")
                                        g.Restore(gs)
                                        gs = g.Save()
                                        g.RotateTransform(-90)
                                        g.TranslateTransform(.AnkerLage(0).dZ * s, -cDimensionLine.DimLinesGap * 2)
                                        cDimensionLine.Draw(elemHeight - .AnkerLage(0).dZ, " A1z> ")
                                    End If
                                End If
                            Else
                                'Line 2 - Spread of the upper anchor
                                If .AnkerAnzahl = 4 Then
                                    ' Other types shift their anchor rows by iOpeningLinesOffset
                                    ' to clear the opening rows; four anchors chain A1x, A1 to A2
                                    ' and the rest from A2.
                                    If elemLength <> 0 Then
                                        g.Restore(gs)
                                        gs = g.Save()
                                        g.TranslateTransform(0, cDimensionLine.DimLinesGap * 2 + iOpeningLinesOffset)
                                        cDimensionLine.Draw(.AnkerLage(0).dX, " <A1x ")
                                        g.Restore(gs)
                                        gs = g.Save()
                                        g.TranslateTransform(.AnkerLage(0).dX * s, cDimensionLine.DimLinesGap * 2 + iOpeningLinesOffset)
                                        cDimensionLine.Draw(.AnkerLage(1).dX - .AnkerLage(0).dX, " A1x<>A2x ")
                                        g.Restore(gs)
                                        gs = g.Save()
                                        g.TranslateTransform(.AnkerLage(1).dX * s, cDimensionLine.DimLinesGap * 2 + iOpeningLinesOffset)
                                        cDimensionLine.Draw(elemLength - .AnkerLage(1).dX, " A2x> ")
                                    End If
                                End If

                                'Line 2, 3 and 4 - Spread of the upper anchors (When most upper anchors is 3)
                                If .AnkerAnzahl = 3 Then
                                    'Line 2 of distance the upper Anchors
                                    g.Restore(gs)
                                    gs = g.Save
                                    ' Three anchors: rows 2 to 4, plus the offset, each measure
                                    ' one anchor's dX from the left edge.
                                    g.TranslateTransform(0, cDimensionLine.DimLinesGap * 2 + iOpeningLinesOffset)
                                    If elemLength <> 0 Then cDimensionLine.Draw(.AnkerLage(0).dX, " A1x ")
                                    'Line 3 of spread of the upper Anchors (>3 Anchor 3 areas are drawn as a preview)
                                    g.Restore(gs)
                                    gs = g.Save
                                    g.TranslateTransform(0, cDimensionLine.DimLinesGap * 3 + iOpeningLinesOffset)
                                    If elemLength <> 0 Then cDimensionLine.Draw(.AnkerLage(1).dX, " A2x ")
                                    'Line 4 of spread of the upper Anchors 2 (>3 Anchor 3 areas are drawn as a preview)
                                    g.Restore(gs)
                                    gs = g.Save
                                    g.TranslateTransform(0, cDimensionLine.DimLinesGap * 4 + iOpeningLinesOffset)
                                    If elemLength <> 0 Then cDimensionLine.Draw(.AnkerLage(2).dX, " A3x ")
                                End If
                            End If
                        End With
                    End With
                End If

                g.ResetTransform()
            End With
        End With

    End Sub

    ''' <summary>
    ''' Draws the side elevation: width BauteilBreite across and thickness upward, so openings,
    ''' centre of gravity and anchors use their Y coordinates. Otherwise the sequence matches
    ''' Draw_FRONT: SetNullPt, outline, openings, then with valid results the centre, DrawAnker and
    ''' DrawGehaenge, then the dimension rows.
    ''' </summary>
    Protected Overridable Sub Draw_RIGHT(elemType As cInputData.enElementTyp)
        With MyDataBox.LocalPosition
            With .InputData
                Dim myGeometry As IGeometryBasics = GetGeometryObj(elemType)

                g.ResetTransform()
                Dim elemHeight As Single = myGeometry.BauteilDicke
                Dim elemLength As Single = myGeometry.BauteilBreite
                Dim nullPt As PointF = SetNullPt(myGeometry, elemHeight, elemLength)

                Dim rect As New RectangleF(0, 0, elemLength * s, elemHeight * s)
                g.FillRectangle(brushFilling, rect)
                g.DrawRectangle(penLine, rect.X, rect.Y, rect.Width, rect.Height)

                'Draw Gaps
                'The holes are first drawn lightly. As a result, the holes, which are drawn dark in the following, 
                'can be taken from one another. 
                'Without subsequently the solid rectangular border the hole would not be through the element.
                Dim brushWhite As New SolidBrush(Color.White)
                Dim stLocDeforFormat As Single()
                stLocDeforFormat = {4.0!, 2.0!, 4.0!, 2.0!}
                For i As Integer = 0 To myGeometry.Aussparungen.Count - 1
                    ' Opening lines are solid when dX + Laenge reaches BauteilLaenge and dashed
                    ' otherwise, for every geometry type.
                    If myGeometry.Aussparungen(i).dX + myGeometry.Aussparungen(i).Laenge >= myGeometry.BauteilLaenge Then
                        penLine.DashStyle = Drawing2D.DashStyle.Solid
                    Else
                        penLine.DashPattern = stLocDeforFormat 'Laenge nicht sichtbar
                    End If
                    ' Edges at dY and dY + Breite run across the full thickness.
                    ptStart.X = myGeometry.Aussparungen(i).dY * s
                    ptStart.Y = 0 * s
                    ptEnd.X = ptStart.X
                    ptEnd.Y = elemHeight * s
                    g.DrawLine(penLine, ptStart, ptEnd)
                    ptStart.X = (myGeometry.Aussparungen(i).dY + myGeometry.Aussparungen(i).Breite) * s
                    ptStart.Y = 0 * s
                    ptEnd.X = ptStart.X
                    ptEnd.Y = elemHeight * s
                    g.DrawLine(penLine, ptStart, ptEnd)
                    penLine.DashStyle = Drawing2D.DashStyle.Solid
                Next

                'Draw Heaviness Center
                With MyDataBox.LocalPosition
                    If .Results.IsValid Then
                        Dim cResults As cResults = .Results
                        With cResults
                            If elemType = cInputData.enElementTyp.Platte_Standard Or elemType = cInputData.enElementTyp.Platte_Pi Or elemType = cInputData.enElementTyp.Platte_Kassettendecke Then
                                g.Restore(gsNull)
                                gsNull = g.Save()
                                ' Centre at Schwerpunkt.Y across; the height rule per type is the
                                ' same as in the front view.
                                g.TranslateTransform(.Schwerpunkt.Y * s, (elemHeight + .Schwerpunkt.Z) * s)
                                cGraphSymbol_HeavinessCenter.Draw(-1)
                            ElseIf elemType = cInputData.enElementTyp.Balken_Rechteck Or elemType = cInputData.enElementTyp.Balken_Doppel_T_Traeger Or elemType = cInputData.enElementTyp.Balken_Binder Or elemType = cInputData.enElementTyp.Stuetze Then
                                g.Restore(gsNull)
                                gsNull = g.Save()
                                g.TranslateTransform(.Schwerpunkt.Y * s, (elemHeight - .Schwerpunkt.Z) * s)
                                cGraphSymbol_HeavinessCenter.Draw(-1)
                            End If
                        End With

                        'Draw anchor layout here
                        DrawAnker(elemHeight, enViewType.Right)
                        ' Same order as the front view, so the dimension rows below find gs
                        ' rebuilt at nullPt.
                        DrawGehaenge(nullPt, elemHeight, elemLength, enViewType.Right)
                    End If
                End With

                'Draw Masslinien - Der Schrifttyp ist in den Options abgelegt.
                If cDimensionLine.Visible Then
                    Dim vector As Single
                    Dim iOpeningLinesOffset As Integer = 0
                    Dim iOpenningNbr As Integer = 0
                    For i As Integer = 0 To myGeometry.Aussparungen.Count - 1
                        If myGeometry.Aussparungen(i).Laenge = 0 Or myGeometry.Aussparungen(i).Breite = 0 Then Continue For
                        iOpenningNbr += 1

                        g.Restore(gs)
                        gs = g.Save
                        ' Opening rows chain dY, Breite and the rest along the width, n gaps below
                        ' the element.
                        g.TranslateTransform(0, cDimensionLine.DimLinesGap * iOpenningNbr)
                        'Aperture dY and Breite in the x-direction length must always be (<0), that is, in the negative y direction!
                        'Locating of dimensions
                        If myGeometry.Aussparungen(i).dY <> 0 Then cDimensionLine.Draw(myGeometry.Aussparungen(i).dY, " dY" & CStr(i + 1) & " ")
                        g.TranslateTransform(myGeometry.Aussparungen(i).dY * s, 0)
                        If myGeometry.Aussparungen(i).Breite <> 0 Then cDimensionLine.Draw(myGeometry.Aussparungen(i).Breite, " B" & CStr(i + 1) & " ")
                        g.TranslateTransform(myGeometry.Aussparungen(i).Breite * s, 0)
                        'Rest span on the right side (the distance of the defect to the right of the edge of the component), if not already drawn
                        'it must be at the bottom, because it may be necessary elements with openings (hBo, DEl, etc.) set
                        vector = elemLength - myGeometry.Aussparungen(i).dY - myGeometry.Aussparungen(i).Breite
                        If vector <> 0 AndAlso vector <> elemLength Then cDimensionLine.Draw(vector, "")
                    Next

                    g.Restore(gs)
                    gs = g.Save()
                    ' Overall width goes one row below the last opening row and is labelled B.
                    g.TranslateTransform(0, cDimensionLine.DimLinesGap + cDimensionLine.DimLinesGap * iOpenningNbr)
                    'Draw the length
                    If elemLength <> 0 AndAlso elemHeight <> 0 Then cDimensionLine.Draw(elemLength, " B ")

                    g.Restore(gs)
                    gs = g.Save()
                    g.RotateTransform(-90)
                    g.TranslateTransform(0, -cDimensionLine.DimLinesGap)
                    'Draw the height
                    Dim strHorD As String = ""
                    If elemType = cInputData.enElementTyp.Balken_Binder Or elemType = cInputData.enElementTyp.Balken_Doppel_T_Traeger Or elemType = cInputData.enElementTyp.Balken_Rechteck Or elemType = cInputData.enElementTyp.Stuetze Then
                        strHorD = " H "
                    Else
                        strHorD = " D "
                    End If
                    If elemLength <> 0 AndAlso elemHeight <> 0 Then cDimensionLine.Draw(elemHeight, strHorD)

                    'Additional line for elements with openings (hBo, DEl, etc.) set
                    For i As Integer = 0 To myGeometry.Aussparungen.Count - 1
                        iOpeningLinesOffset += cDimensionLine.DimLinesGap
                    Next

                    With MyDataBox.LocalPosition
                        With .InputData

                            ' Rectangular beams with two or four anchors both show A1y and the
                            ' rest from it on row 2.
                            If .ElementTyp = cInputData.enElementTyp.Balken_Rechteck Then
                                'Line 2 - Spread of the upper Anchor
                                If .AnkerAnzahl = 2 Then
                                    If elemLength <> 0 AndAlso elemHeight <> 0 Then
                                        g.Restore(gs)
                                        gs = g.Save()
                                        g.TranslateTransform(0, cDimensionLine.DimLinesGap * 2)
                                        cDimensionLine.Draw(.AnkerLage(0).dY, " <A1y ")
                                        g.Restore(gs)
                                        gs = g.Save()
                                        g.TranslateTransform(.AnkerLage(0).dY * s, cDimensionLine.DimLinesGap * 2)
                                        cDimensionLine.Draw(elemLength - .AnkerLage(0).dY, " A1y> ")
                                    End If
                                End If
                                'Line 2 - Spread of the upper Anchor
                                If .AnkerAnzahl = 4 Then
                                    If elemLength <> 0 AndAlso elemHeight <> 0 Then
                                        g.Restore(gs)
                                        gs = g.Save()
                                        g.TranslateTransform(0, cDimensionLine.DimLinesGap * 2)
                                        cDimensionLine.Draw(.AnkerLage(0).dY, " <A1y ")
                                        g.Restore(gs)
                                        gs = g.Save()
                                        g.TranslateTransform(.AnkerLage(0).dY * s, cDimensionLine.DimLinesGap * 2)
                                        cDimensionLine.Draw(elemLength - .AnkerLage(0).dY, " A1y> ")
                                    End If
                                End If
                            ' Columns: one anchor gives A1y and its rest; two anchors add the dZ
                            ' chain on the left.
                            ElseIf .ElementTyp = cInputData.enElementTyp.Stuetze Then
                                If .AnkerAnzahl = 1 Then
                                    If elemLength <> 0 Then
                                        g.Restore(gs)
                                        gs = g.Save()
                                        g.TranslateTransform(0, cDimensionLine.DimLinesGap * 2)
                                        cDimensionLine.Draw(.AnkerLage(0).dY, " <A1y ")
                                        g.Restore(gs)
                                        gs = g.Save()
                                        g.TranslateTransform(.AnkerLage(0).dY * s, cDimensionLine.DimLinesGap * 2)
                                        cDimensionLine.Draw(elemLength - .AnkerLage(0).dY, " A1y> ")
                                    End If
                                End If
                                If .AnkerAnzahl = 2 Then
                                    If elemLength <> 0 Then
                                        g.Restore(gs)
                                        gs = g.Save()
                                        g.TranslateTransform(0, cDimensionLine.DimLinesGap * 2)
                                        cDimensionLine.Draw(.AnkerLage(0).dY, " <A1y ")
                                        g.Restore(gs)
                                        gs = g.Save()
                                        g.TranslateTransform(.AnkerLage(0).dY * s, cDimensionLine.DimLinesGap * 2)
                                        cDimensionLine.Draw(elemLength - .AnkerLage(0).dY, " A1y> ")
                                    End If
                                    If elemHeight <> 0 Then
                                        g.Restore(gs)
                                        gs = g.Save
                                        g.RotateTransform(-90)
                                        g.TranslateTransform(0, -cDimensionLine.DimLinesGap * 2)
                                        cDimensionLine.Draw(.AnkerLage(0).dZ, " <A1z ")
                                        g.Restore(gs)
                                        gs = g.Save()
                                        g.RotateTransform(-90)
                                        g.TranslateTransform(.AnkerLage(0).dZ * s, -cDimensionLine.DimLinesGap * 2)
                                        cDimensionLine.Draw(elemHeight - .AnkerLage(0).dZ, " A1z> ")
                                    End If
                                End If
                            Else
                                'Line 2 - Spread of the upper anchor
                                If .AnkerAnzahl = 4 Then
                                    ' Four anchors: A1y, the distance A1 to A3 and the rest from
                                    ' A3, shifted by the opening rows.
                                    If elemLength <> 0 Then
                                        g.Restore(gs)
                                        gs = g.Save()
                                        g.TranslateTransform(0, cDimensionLine.DimLinesGap * 2 + iOpeningLinesOffset)
                                        cDimensionLine.Draw(.AnkerLage(0).dY, " <A1y ")
                                        g.Restore(gs)
                                        gs = g.Save()
                                        g.TranslateTransform(.AnkerLage(0).dY * s, cDimensionLine.DimLinesGap * 2 + iOpeningLinesOffset)
                                        cDimensionLine.Draw(.AnkerLage(2).dY - .AnkerLage(0).dY, " A1y<>A3y ")
                                        g.Restore(gs)
                                        gs = g.Save()
                                        g.TranslateTransform(.AnkerLage(2).dY * s, cDimensionLine.DimLinesGap * 2 + iOpeningLinesOffset)
                                        cDimensionLine.Draw(elemLength - .AnkerLage(2).dY, " A3y> ")
                                    End If
                                End If

                                'Line 2, 3 and 4 - Spread of the upper anchors (When most upper anchors is 3!)
                                If .AnkerAnzahl = 3 Then
                                    'Line 2 of distance the upper Anchors (3 Anchor preview)
                                    g.Restore(gs)
                                    ' Three anchors: rows 2 to 4, plus the offset, each measure
                                    ' one anchor's dY; drawn only when both extents are non-zero.
                                    gs = g.Save
                                    g.TranslateTransform(0, cDimensionLine.DimLinesGap * 2 + iOpeningLinesOffset)
                                    If elemLength <> 0 AndAlso elemHeight <> 0 Then cDimensionLine.Draw(.AnkerLage(0).dY, " A1y ")
                                    'Line 3 of spread of the upper Anchors 2 (>3 Anchor 3 areas are drawn as a preview)
                                    g.Restore(gs)
                                    gs = g.Save
                                    g.TranslateTransform(0, cDimensionLine.DimLinesGap * 3 + iOpeningLinesOffset)
                                    If elemLength <> 0 AndAlso elemHeight <> 0 Then cDimensionLine.Draw(.AnkerLage(1).dY, " A2y ")
                                    'Zeile 4 Abstände obere Anker (3 Anker Vorschau)
                                    g.Restore(gs)
                                    gs = g.Save
                                    g.TranslateTransform(0, cDimensionLine.DimLinesGap * 4 + iOpeningLinesOffset)
                                    If elemLength <> 0 AndAlso elemHeight <> 0 Then cDimensionLine.Draw(.AnkerLage(2).dY, " A3y ")
                                End If
                            End If
                        End With
                    End With
                End If

                g.ResetTransform()
            End With
        End With

    End Sub
    ''' <summary>
    ''' Paints over the edges of a plan opening that coincide with the element border using a white
    ''' pen, so those edges and the matching stretch of the element outline disappear. The geometry
    ''' is looked up again by type; Binder, pipe, shaft and unlisted types exit without drawing.
    ''' Equality is exact, e.g. dX 2000 and Laenge 1000 on a 3000 length erase the right edge.
    ''' </summary>
    Protected Overridable Sub EraseDoubleBorderLines(elemType As cInputData.enElementTyp, openning As cOpening, rectOpenning As RectangleF)
        With MyDataBox.LocalPosition
            With .InputData
                Dim myGeometry As IGeometryBasics = Nothing
                Select Case elemType
                    Case cInputData.enElementTyp.Platte_Standard
                        myGeometry = .Geom_PlatteStd
                    Case cInputData.enElementTyp.Platte_Pi
                        myGeometry = .Geom_PlattePi
                    Case cInputData.enElementTyp.Platte_Kassettendecke
                        myGeometry = .Geom_PlatteKasettendecke
                    Case cInputData.enElementTyp.Wand_Standard
                        myGeometry = .Geom_WandStd.Wand
                    Case cInputData.enElementTyp.Wand_Sandwich
                        myGeometry = .Geom_WandSandwich.WandSchichten(.Geom_WandSandwich.WandSchichten.SelectedIndex)
                    Case cInputData.enElementTyp.Balken_Rechteck
                        myGeometry = .Geom_BalkenRechteck
                    Case cInputData.enElementTyp.Balken_Doppel_T_Traeger
                        myGeometry = .Geom_BalkenDoppelTtraeger
                    Case cInputData.enElementTyp.Stuetze
                        myGeometry = .Geom_Stuetze
                    Case Else
                        Exit Sub
                End Select
                Dim elemHeight As Single = myGeometry.BauteilBreite
                Dim elemLength As Single = myGeometry.BauteilLaenge
                Using WhitePen As New Pen(Color.White)
                ' In the flipped plan space the rectangle's Top is the edge at dY and Bottom the
                ' edge at dY + Breite; Left and Right are dX and dX + Laenge.
                If openning.dX = 0 Then g.DrawLine(WhitePen, rectOpenning.Left, rectOpenning.Top, rectOpenning.Left, rectOpenning.Bottom)
                If openning.dY = 0 Then g.DrawLine(WhitePen, rectOpenning.Left, rectOpenning.Top, rectOpenning.Right, rectOpenning.Top)
                If openning.dY + openning.Breite = elemHeight Then g.DrawLine(WhitePen, rectOpenning.Left, rectOpenning.Bottom, rectOpenning.Right, rectOpenning.Bottom)
                If openning.dX + openning.Laenge = elemLength Then g.DrawLine(WhitePen, rectOpenning.Right, rectOpenning.Bottom, rectOpenning.Right, rectOpenning.Top)
                End Using

            End With
        End With
    End Sub
    ''' <summary>
    ''' Paints a gray copy of the dragged object at the pointer position over the plan view. The
    ''' pointer position is in scaled plan units and the grab offset sizMouseDelta in element units,
    ''' hence the multiplication by s. The transform is built from ptNull_TOP_Platte like Draw_TOP
    ''' and left in place for Draw to reset.
    ''' </summary>
    Protected Overridable Sub Draw_TOP_Moving(elemType As cInputData.enElementTyp)
        Dim s As Single = cPreviewBase.s
        Dim penMoving As New Pen(Color.Gray)   'Desing grau für der Wand bzw kreuz in Bewegung
        g.TranslateTransform(ptNull_TOP_Platte.X, ptNull_TOP_Platte.Y)
        g.ScaleTransform(1, -1)

        ' The runtime type of the selected object decides which copy is painted.
        If TypeOf (Me.objSelectedGraphics) Is cAnchor Then
            Dim cAnker As cAnchor = DirectCast(Me.objSelectedGraphics, cAnchor)

            ' The anchor symbol's pens are replaced with gray; Draw_TOP reassigns axe, symbol and
            ' brush colours before it draws anchors again.
            cGraphSymbol_Anchor.penAxe = penMoving
            cGraphSymbol_Anchor.penBasic = penMoving
            cGraphSymbol_Anchor.penSymbol = penMoving
            cGraphSymbol_Anchor.brushSymbol = New SolidBrush(penMoving.Color)
            Dim gs As Drawing2D.GraphicsState = g.Save
            ' Each copy is drawn inside its own save and restore, so the pointer offset does not
            ' stay on g.
            g.TranslateTransform(ptMouseCurrent.X - sizMouseDelta.Width * s, ptMouseCurrent.Y - sizMouseDelta.Height * s)
            cGraphSymbol_Anchor.Draw(-1)
            g.Restore(gs)
        ElseIf TypeOf (Me.objSelectedGraphics) Is cPointLoad Then
            Dim cPointLoad As cPointLoad = DirectCast(Me.objSelectedGraphics, cPointLoad)

            cGraphSymbol_PointLoad.penAxe = penMoving
            cGraphSymbol_PointLoad.penBasic = penMoving
            cGraphSymbol_PointLoad.penSymbol = penMoving
            cGraphSymbol_PointLoad.brushSymbol = New SolidBrush(penMoving.Color)
            Dim gs As Drawing2D.GraphicsState = g.Save
            g.TranslateTransform(ptMouseCurrent.X - sizMouseDelta.Width * s, ptMouseCurrent.Y - sizMouseDelta.Height * s)
            cGraphSymbol_PointLoad.Draw(-1)
            g.Restore(gs)
        ElseIf TypeOf (Me.objSelectedGraphics) Is cLinearLoad Then
            Dim cLinearLoad As cLinearLoad = DirectCast(Me.objSelectedGraphics, cLinearLoad)

            cGraphSymbol_LinearLoad.penAxe = penMoving
            cGraphSymbol_LinearLoad.penBasic = penMoving
            cGraphSymbol_LinearLoad.penSymbol = penMoving
            cGraphSymbol_LinearLoad.brushSymbol = New SolidBrush(penMoving.Color)
            Dim gs As Drawing2D.GraphicsState = g.Save
            g.TranslateTransform(ptMouseCurrent.X - sizMouseDelta.Width * s, ptMouseCurrent.Y - sizMouseDelta.Height * s)
            cGraphSymbol_LinearLoad.DrawMoving(-1)
            g.Restore(gs)
        ElseIf TypeOf (Me.objSelectedGraphics) Is cOpening Then
            Dim cOpening As cOpening = DirectCast(Me.objSelectedGraphics, cOpening)
            ' An opening's copy is only its outline, sized by Laenge and Breite at the pointer
            ' minus the grab offset.
            g.DrawRectangle(penMoving, ptMouseCurrent.X - Me.sizMouseDelta.Width * s, ptMouseCurrent.Y - sizMouseDelta.Height * s, cOpening.Laenge * s, cOpening.Breite * s)
        End If

        ' Records the position used for this frame as the previous pointer position.
        ptMousePrevious = New PointF(ptMouseCurrent.X, ptMouseCurrent.Y)

    End Sub

    ''' <summary>
    ''' Only the top view reacts to the mouse; the other views ignore presses, and MouseUp below
    ''' does the same for releases.
    ''' </summary>
    Public Overrides Sub MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        Dim elemType As cInputData.enElementTyp = MyDataBox.LocalPosition.InputData.ElementTyp

        Select Case Me.ViewType
            Case enViewType.Top
                MouseDown_TOP(elemType, sender, e)
            Case enViewType.front
            Case enViewType.right
            Case enViewType.iso

        End Select

    End Sub

    Public Overrides Sub MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs)

        Dim elemType As cInputData.enElementTyp = MyDataBox.LocalPosition.InputData.ElementTyp

        Select Case Me.ViewType
            Case enViewType.Top
                MouseUp_TOP(elemType, sender, e)
            Case enViewType.front
            Case enViewType.right
            Case enViewType.iso

        End Select
    End Sub

    ''' <summary>
    ''' Finds the object under the pointer in the plan view and makes it the selection. The pointer
    ''' is mapped into plan units with Draw_TOP's translate and flip, then divided by s to get
    ''' element units. Candidates are checked in fixed order, anchors, point loads, linear-load end
    ''' points, openings, and the first hit wins; the grab offset to its reference point goes to
    ''' sizMouseDelta. A miss reports Nothing as the selection.
    ''' </summary>
    Protected Overridable Sub MouseDown_TOP(elemType As cInputData.enElementTyp, sender As Object, e As System.Windows.Forms.MouseEventArgs)
        With g
            Dim ptMouseMove = New PointF(e.X, e.Y)
            Dim pts() As PointF = {ptMouseMove}
            ' These calls change g's transform; Draw resets it at the next paint.
            .TranslateTransform(ptNull_TOP_Platte.X, ptNull_TOP_Platte.Y)
            .ScaleTransform(1, -1)
            ' Converts the device point into the flipped plan space, giving scaled coordinates
            ' with Y up.
            TransformPoints(g, Drawing2D.CoordinateSpace.World, Drawing2D.CoordinateSpace.Page, pts)
            ptMouseMove = pts(0)
            ' Previous and current pointer positions are stored in scaled units, which
            ' Draw_TOP_Moving and MouseUp_TOP combine with s.
            ptMousePrevious = New PointF(ptMouseMove.X, ptMouseMove.Y)
            ptMouseCurrent = New PointF(ptMouseMove.X, ptMouseMove.Y)
            ' Element units for the hit tests; e.g. 250 scaled at s 0.1 is 2500.
            ptMouseMove = New PointF(ptMouseMove.X / s, ptMouseMove.Y / s)
            With MyDataBox.LocalPosition
                With .InputData
                    Dim myGeometry As Object = GetGeometryObj(elemType)

                    'ANKER - MOUSE DOWN - PRÜFEN OB DER BENUTZER EINEN ANKER ANGEKLICKT HAT
                    Dim rect As RectangleF
                    Dim erweiterung As Single = 0.0!
                    Dim erweiterungFaktor As Object = 0
                    ' Walls skip the anchor and point-load tests.
                    If (elemType <> cInputData.enElementTyp.Wand_Standard AndAlso elemType <> cInputData.enElementTyp.Wand_Sandwich) Then
                        erweiterung = 14
                        erweiterungFaktor = 2
                        ' Square hit box around each anchor, 14 element units wide for SizeValue
                        ' 2, narrowed by 2 or 4 for sizes 1 and 0, widened by 2 or 4 for 3 and 4.
                        ' Example: SizeValue 4 gives 18, i.e. 9 either side of dX and dY.
                        Select Case cGraphSymbol_Anchor.SizeValue
                            Case 0                     'ExtraSmall (x5)
                                erweiterung -= erweiterungFaktor * 2    'ursprüngliche Anker-grösse voll anwählbar sein soll,...
                            Case 1                     'Small (x10)
                                erweiterung -= erweiterungFaktor    'ursprüngliche Anker-grösse voll anwählbar sein soll,...
                            Case 2                     'Medium (x15) - keine änderungen vornehmen!)
                            Case 3                     'Big (x18) - er Toleranzbereich wird verkürzt,...
                                erweiterung += erweiterungFaktor    'ursprüngliche Anker-grösse voll anwählbar sein soll.
                            Case 4                     'ExtraBig (x20) - er Toleranzbereich wird verkürzt,... um den
                                erweiterung += erweiterungFaktor * 2    'ursprüngliche Anker-grösse voll anwählbar sein soll.
                        End Select
                        'Der elemtype ist vorher als Parameter übergeben worden!
                        With MyDataBox.LocalPosition.InputData

                            For i As Integer = 0 To .AnkerLage.Count - 1
                                rect = New RectangleF(.AnkerLage(i).dX - erweiterung / 2, .AnkerLage(i).dY - erweiterung / 2, erweiterung, erweiterung)
                                If cGeometrie2D.IsPointFittingInRectangle(ptMouseMove, rect, True) Then
                                    ' Picking an anchor switches placement to manual, so
                                    ' MouseUp_TOP does not recompute anchor positions
                                    ' automatically after the drop.
                                    .AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.manuell
                                    .AnkerLage.SelectedIndex = i
                                    Me.FireSelectedGraphicsChanged(.AnkerLage(i))

                                    ' Grab offset: pointer minus anchor position, so the anchor
                                    ' keeps its distance to the pointer while dragged instead of
                                    ' jumping to it.
                                    Me.sizMouseDelta = New SizeF(ptMouseMove.X - .AnkerLage(i).dX, ptMouseMove.Y - .AnkerLage(i).dY)
                                    Exit Sub
                                End If
                            Next i
                        End With
                    End If

                    'PUNKTLASTEN - MOUSE DOWN - PRÜFEN OB DER BENUTZER EINE PUNKTLAST ANGEKLICKT HAT
                    If Not (elemType = cInputData.enElementTyp.Wand_Standard OrElse elemType = cInputData.enElementTyp.Wand_Sandwich) Then
                        erweiterung = 14
                        erweiterungFaktor = 2
                        Select Case cGraphSymbol_PointLoad.SizeValue
                            Case 0                     'ExtraSmall (x5)
                                erweiterung -= erweiterungFaktor * 2    'ursprüngliche Anker-grösse voll anwählbar sein soll,...
                            Case 1                     'Small (x10)
                                erweiterung -= erweiterungFaktor    'ursprüngliche Anker-grösse voll anwählbar sein soll,...
                            Case 2                     'Medium (x15) - keine änderungen vornehmen!)
                            Case 3                     'Big (x18) - er Toleranzbereich wird verkürzt,...
                                erweiterung += erweiterungFaktor    'ursprüngliche Anker-grösse voll anwählbar sein soll.
                            Case 4                     'ExtraBig (x20) - er Toleranzbereich wird verkürzt,... um den
                                erweiterung += erweiterungFaktor * 2    'ursprüngliche Anker-grösse voll anwählbar sein soll.
                        End Select
                        ' Point loads are taken from the current geometry, as in Draw_TOP.
                        Dim cPlateLoad = .GetCurrentGeometry

                        With cPlateLoad
                            For i As Integer = 0 To .Punktlasten.Count - 1
                                rect = New RectangleF(.Punktlasten(i).dX - erweiterung / 2, .Punktlasten(i).dY - erweiterung / 2, erweiterung, erweiterung)
                                If cGeometrie2D.IsPointFittingInRectangle(ptMouseMove, rect, True) Then
                                    .Punktlasten.SelectedIndex = i
                                    Me.FireSelectedGraphicsChanged(.Punktlasten(i))
                                    sizMouseDelta = New SizeF(ptMouseMove.X - .Punktlasten(i).dX, ptMouseMove.Y - .Punktlasten(i).dY)
                                    Exit Sub
                                End If
                            Next i
                        End With
                    End If

                    'LINEARLOADS - MOUSE DOWN - PRÜFEN OB DER BENUTZER EINE LINEARLOAD ANGEKLICKT HAT
                    If elemType = cInputData.enElementTyp.Platte_Standard OrElse elemType = cInputData.enElementTyp.Platte_Pi OrElse elemType = cInputData.enElementTyp.Platte_Kassettendecke Then
                        ' Linear loads are tested only on plates; the start point is tested before
                        ' the end point, and SelectedAnchorPt records which one was grabbed, 0 for
                        ' start and 1 for end.
                        erweiterung = 14
                        erweiterungFaktor = 2
                        Select Case cGraphSymbol_LinearLoad.SizeValue
                            Case 0                     'ExtraSmall (x5)
                                erweiterung -= erweiterungFaktor * 2    'ursprüngliche Anker-grösse voll anwählbar sein soll,...
                            Case 1                     'Small (x10)
                                erweiterung -= erweiterungFaktor    'ursprüngliche Anker-grösse voll anwählbar sein soll,...
                            Case 2                     'Medium (x15) - keine änderungen vornehmen!)
                            Case 3                     'Big (x18) - er Toleranzbereich wird verkürzt,...
                                erweiterung += erweiterungFaktor    'ursprüngliche Anker-grösse voll anwählbar sein soll.
                            Case 4                     'ExtraBig (x20) - er Toleranzbereich wird verkürzt,... um den
                                erweiterung += erweiterungFaktor * 2    'ursprüngliche Anker-grösse voll anwählbar sein soll.
                        End Select
                        With MyDataBox.LocalPosition.InputData

                            Dim cGeomPlateLoad As cGeometrie_PlatteStandard = Nothing
                            If elemType = cInputData.enElementTyp.Platte_Standard Then
                                cGeomPlateLoad = .Geom_PlatteStd
                            ElseIf elemType = cInputData.enElementTyp.Platte_Pi Then
                                cGeomPlateLoad = .Geom_PlattePi
                            ElseIf elemType = cInputData.enElementTyp.Platte_Kassettendecke Then
                                cGeomPlateLoad = .Geom_PlatteKasettendecke
                            End If
                            For i As Integer = 0 To cGeomPlateLoad.Linienlasten.Count - 1
                                rect = New RectangleF(cGeomPlateLoad.Linienlasten(i).StartPt_dX - erweiterung / 2, cGeomPlateLoad.Linienlasten(i).StartPt_dY - erweiterung / 2, erweiterung, erweiterung)
                                If cGeometrie2D.IsPointFittingInRectangle(ptMouseMove, rect, True) Then
                                    cGeomPlateLoad.Linienlasten.SelectedIndex = i
                                    cGeomPlateLoad.Linienlasten(i).SelectedAnchorPt = 0
                                    Me.FireSelectedGraphicsChanged(cGeomPlateLoad.Linienlasten(i))
                                    sizMouseDelta = New SizeF(ptMouseMove.X - cGeomPlateLoad.Linienlasten(i).StartPt_dX, ptMouseMove.Y - cGeomPlateLoad.Linienlasten(i).StartPt_dY)
                                    Exit Sub
                                End If
                                rect = New RectangleF(cGeomPlateLoad.Linienlasten(i).EndPt_dX - erweiterung / 2, cGeomPlateLoad.Linienlasten(i).EndPt_dY - erweiterung / 2, erweiterung, erweiterung)
                                If cGeometrie2D.IsPointFittingInRectangle(ptMouseMove, rect, True) Then
                                    cGeomPlateLoad.Linienlasten.SelectedIndex = i
                                    cGeomPlateLoad.Linienlasten(i).SelectedAnchorPt = 1
                                    Me.FireSelectedGraphicsChanged(cGeomPlateLoad.Linienlasten(i))
                                    sizMouseDelta = New SizeF(ptMouseMove.X - cGeomPlateLoad.Linienlasten(i).EndPt_dX, ptMouseMove.Y - cGeomPlateLoad.Linienlasten(i).EndPt_dY)
                                    Exit Sub
                                End If
                            Next i
                        End With
                    End If

                    'AUSSPARUNGEN - MOUSE DOWN - PRÜFEN OB DER BENUTZER EINE AUSSPARUNG ANGEKLICKT HAT
                    If elemType = cInputData.enElementTyp.Platte_Standard OrElse elemType = cInputData.enElementTyp.Wand_Standard OrElse elemType = cInputData.enElementTyp.Wand_Sandwich Then
                        ' Openings are hit anywhere inside their rectangle, for standard plates
                        ' and walls only.
                        For i As Integer = 0 To myGeometry.Aussparungen.Count - 1
                            rect = New RectangleF(myGeometry.Aussparungen(i).dX, myGeometry.Aussparungen(i).dY, myGeometry.Aussparungen(i).Laenge, myGeometry.Aussparungen(i).Breite)
                            If cGeometrie2D.IsPointFittingInRectangle(ptMouseMove, rect, True) Then
                                If MyDataBox.LocalPosition.InputData.ElementTyp = cInputData.enElementTyp.Wand_Sandwich Then
                                    ' When the sandwich layers are congruent
                                    ' (WandschichtenDeckungsgleich), the same index is selected on
                                    ' every layer so the layers stay in step.
                                    If MyDataBox.LocalPosition.InputData.Geom_WandSandwich.WandSchichten.WandschichtenDeckungsgleich Then
                                        For Each Wandschicht As cWall In MyDataBox.LocalPosition.InputData.Geom_WandSandwich.WandSchichten
                                            Wandschicht.Aussparungen.SelectedIndex = i
                                        Next
                                    Else
                                        myGeometry.Aussparungen.SelectedIndex = i
                                    End If
                                Else
                                    myGeometry.Aussparungen.SelectedIndex = i
                                End If
                                Me.FireSelectedGraphicsChanged(myGeometry.Aussparungen(i))

                                Me.sizMouseDelta = New SizeF(ptMouseMove.X - myGeometry.Aussparungen(i).dX, ptMouseMove.Y - myGeometry.Aussparungen(i).dY)
                                Exit Sub
                            End If
                        Next i
                    End If
                    ' No hit clears the selection.
                    Me.FireSelectedGraphicsChanged(Nothing)
                End With
            End With
        End With
    End Sub


    ''' <summary>
    ''' Completes a drag in the plan view. Without a selection nothing happens; otherwise input-data
    ''' events are removed and, if a move took place, the new position is computed from the pointer
    ''' and grab offset, clamped to the element, validated and written into the input data, followed
    ''' by a calculation. Events are then attached again, the drag start is cleared and a repaint is
    ''' requested.
    ''' </summary>
    Protected Overridable Sub MouseUp_TOP(elemType As cInputData.enElementTyp, sender As Object, e As System.Windows.Forms.MouseEventArgs)
        If Me.objSelectedGraphics Is Nothing Then Exit Sub
        With MyDataBox.LocalPosition.InputData
            Dim cEven As cInputData
            ' Input-data events are detached while the new position is written. They are
            ' attached again once the drop is handled, after the calculation if something moved.
            .RemoveEventHandlers()
            ' cEven refers to the same InputData object for the rest of the drop handling.
            cEven = MyDataBox.LocalPosition.InputData
            Dim myGeometry As IGeometryBasics = GetGeometryObj(elemType)
            If Me.bMoving Then

                Dim s As Single = cPreviewBase.s
                If TypeOf (Me.objSelectedGraphics) Is cAnchor Then
                    Dim cAnker As cAnchor = DirectCast(Me.objSelectedGraphics, cAnchor)
                    Dim ptNeueAnkerLage As New PointF(0, 0)
                    ' New position in element units: pointer / s minus the grab offset. Example:
                    ' pointer 250 at s 0.1 with offset 30 gives 2470; with BauteilLaenge 2400 it
                    ' is clamped to 2400. Both axes are limited to 0 up to length and width.
                    ptNeueAnkerLage.X = Me.ptMouseCurrent.X / s - Me.sizMouseDelta.Width
                    ptNeueAnkerLage.Y = Me.ptMouseCurrent.Y / s - Me.sizMouseDelta.Height
                    If ptNeueAnkerLage.X > myGeometry.BauteilLaenge Then ptNeueAnkerLage.X = myGeometry.BauteilLaenge
                    If ptNeueAnkerLage.Y > myGeometry.BauteilBreite Then ptNeueAnkerLage.Y = myGeometry.BauteilBreite
                    If ptNeueAnkerLage.X < 0 Then ptNeueAnkerLage.X = 0
                    If ptNeueAnkerLage.Y < 0 Then ptNeueAnkerLage.Y = 0

                    ' Only g's state changes here; the position was already computed in element
                    ' units.
                    g.TranslateTransform(Me.ptNull_TOP_Platte.X, Me.ptNull_TOP_Platte.Y)
                    g.ScaleTransform(1, -1)

                    Dim cNeuerAnker As cAnchor = Nothing

                    Select Case MyDataBox.LocalPosition.InputData.ElementTyp
                        Case cInputData.enElementTyp.Platte_Standard
                            ' Standard plates place the moved anchor at dZ 0.
                            cNeuerAnker = New cAnchor(cAnker.Num, ptNeueAnkerLage.X, ptNeueAnkerLage.Y, 0, cAnker.Randabstand, cAnker.Valid, cAnker.ParentPosition)
                        Case cInputData.enElementTyp.Platte_Pi
                            ' Pi plates move the anchor along X only; dY keeps its old value.
                            cNeuerAnker = New cAnchor(cAnker.Num, ptNeueAnkerLage.X, cAnker.dY, 0, cAnker.Randabstand, cAnker.Valid, cAnker.ParentPosition)
                        Case cInputData.enElementTyp.Platte_Kassettendecke
                            cNeuerAnker = New cAnchor(cAnker.Num, ptNeueAnkerLage.X, ptNeueAnkerLage.Y, 0, cAnker.Randabstand, cAnker.Valid, cAnker.ParentPosition)
                            ' Kassettendecke snaps the anchor to the crossing returned by
                            ' FindNearestCrossing. The test against Nothing compares with an empty
                            ' PointF, so a crossing exactly at (0, 0) counts as none and the
                            ' anchor keeps its old position.
                            Dim ptKreuzung As PointF = cNeuerAnker.FindNearestCrossing(New PointF(cNeuerAnker.dX, cNeuerAnker.dY), cNeuerAnker.ParentPosition)
                            If ptKreuzung <> Nothing Then
                                cNeuerAnker = New cAnchor(cAnker.Num, ptKreuzung.X, ptKreuzung.Y, 0, cAnker.Randabstand, cAnker.Valid, cAnker.ParentPosition)
                            Else
                                cNeuerAnker = cAnker
                            End If
                        Case cInputData.enElementTyp.SchachtKasten_Rund, cInputData.enElementTyp.SchachtKasten_Rechteckig
                            cNeuerAnker = New cAnchor(cAnker.Num, ptNeueAnkerLage.X, ptNeueAnkerLage.Y, cAnker.dZ, cAnker.Randabstand, cAnker.Valid, cAnker.ParentPosition)
                        Case Else
                            ' The other element types also keep the anchor's dZ.
                            cNeuerAnker = New cAnchor(cAnker.Num, ptNeueAnkerLage.X, ptNeueAnkerLage.Y, cAnker.dZ, cAnker.Randabstand, cAnker.Valid, cAnker.ParentPosition)

                    End Select

                    ' The move is applied only if both the quarter check and the anchor's own
                    ' validation pass; otherwise the input data stays unchanged and no selection
                    ' change fires.
                    If cNeuerAnker.ValidateCoordQuarter(New PointF(cNeuerAnker.dX, cNeuerAnker.dY)) AndAlso cNeuerAnker.IsValid() Then

                        ' In a symmetry mode the position goes through the dX and dY properties,
                        ' with TempLocation set to the target during the update and cleared
                        ' afterwards.
                        If cEven.AnkerSymetrie = cInputData.enAnkerSymetrie.Voll OrElse cEven.AnkerSymetrie = cInputData.enAnkerSymetrie.Richtung_X OrElse cEven.AnkerSymetrie = cInputData.enAnkerSymetrie.Richtung_Y Then
                            cEven.AnkerLage(cAnker.Num - 1).TempLocation = New PointF(cNeuerAnker.dX, cNeuerAnker.dY)
                            'Verschieben der Anker benachbart zu Null-Punkt, wegen die Grösse sie bei Symetrie nicht bewegbar sind (z.B. Anker 1 von Stütze sind immer benachbart zu der Fussplatte).
                            cEven.AnkerLage(cAnker.Num - 1).dX = cNeuerAnker.dX
                            cEven.AnkerLage(cAnker.Num - 1).dY = cNeuerAnker.dY
                            cEven.AnkerLage(cAnker.Num - 1).TempLocation = Nothing
                            'Abbruch des Vorganges zum Schutz des iMalRechenzeit is wenn der Anker schon verschoben wurde
                            'Um nur eine Neuberechnung zu laufen zu bringen
                            If cEven.ElementTyp = cInputData.enElementTyp.SchachtKasten_Rechteckig OrElse cEven.ElementTyp = cInputData.enElementTyp.SchachtKasten_Rund Then
                                ' Shafts fire the selection change without comparing positions.
                                Me.FireSelectedGraphicsChanged(cAnker)
                            Else
                                Dim Distance(1) As Single
                                Distance(0) = cEven.AnkerLage(cAnker.Num - 1).dX - cNeuerAnker.dX
                                Distance(1) = cEven.AnkerLage(cAnker.Num - 1).dY - cNeuerAnker.dY
                                ' Distance holds the stored position minus the requested one; the
                                ' selection change fires only if both values are below 0.01, e.g.
                                ' stored 2470 and requested 2470 give 0.
                                If Distance(0) < 0.01 AndAlso Distance(1) < 0.01 Then
                                    Me.FireSelectedGraphicsChanged(cAnker)
                                End If
                            End If
                        Else
                            ' Without symmetry the backing fields _dX and _dY are written directly
                            ' rather than through the properties, and the selection change fires
                            ' unconditionally.
                            cEven.AnkerLage(cAnker.Num - 1)._dX = cNeuerAnker.dX
                            cEven.AnkerLage(cAnker.Num - 1)._dY = cNeuerAnker.dY
                            Me.FireSelectedGraphicsChanged(cAnker)
                        End If
                    End If

                ElseIf TypeOf (Me.objSelectedGraphics) Is cPointLoad Then
                    Dim cPointLoad As cPointLoad = DirectCast(Me.objSelectedGraphics, cPointLoad)
                    Dim ptNewLoadLage As New PointF(0, 0)
                    ptNewLoadLage.X = Me.ptMouseCurrent.X / s - Me.sizMouseDelta.Width
                    ptNewLoadLage.Y = Me.ptMouseCurrent.Y / s - Me.sizMouseDelta.Height
                    If ptNewLoadLage.X > myGeometry.BauteilLaenge Then ptNewLoadLage.X = myGeometry.BauteilLaenge
                    If ptNewLoadLage.Y > myGeometry.BauteilBreite Then ptNewLoadLage.Y = myGeometry.BauteilBreite
                    If ptNewLoadLage.X < 0 Then ptNewLoadLage.X = 0
                    If ptNewLoadLage.Y < 0 Then ptNewLoadLage.Y = 0

                    g.TranslateTransform(Me.ptNull_TOP_Platte.X, Me.ptNull_TOP_Platte.Y)
                    g.ScaleTransform(1, -1)

                    ' myPlate is the current geometry, the same source Draw_TOP and MouseDown_TOP
                    ' use for point loads.
                    Dim myPlate = MyDataBox.LocalPosition.InputData.GetCurrentGeometry

                    ' The point load validates the target point itself; on success the entry at
                    ' Num - 1 (Num counts from 1) is updated.
                    If cPointLoad.IsValid(ptNewLoadLage) Then

                        myPlate.Punktlasten(cPointLoad.Num - 1).dX = ptNewLoadLage.X
                        myPlate.Punktlasten(cPointLoad.Num - 1).dY = ptNewLoadLage.Y

                        Me.FireSelectedGraphicsChanged(cPointLoad)
                    End If

                ElseIf TypeOf (Me.objSelectedGraphics) Is cLinearLoad Then
                    Dim cLinearLoad As cLinearLoad = DirectCast(Me.objSelectedGraphics, cLinearLoad)
                    Dim ptNewLoadLage As New PointF(0, 0)
                    ptNewLoadLage.X = Me.ptMouseCurrent.X / s - Me.sizMouseDelta.Width
                    ptNewLoadLage.Y = Me.ptMouseCurrent.Y / s - Me.sizMouseDelta.Height
                    If ptNewLoadLage.X > myGeometry.BauteilLaenge Then ptNewLoadLage.X = myGeometry.BauteilLaenge
                    If ptNewLoadLage.Y > myGeometry.BauteilBreite Then ptNewLoadLage.Y = myGeometry.BauteilBreite
                    If ptNewLoadLage.X < 0 Then ptNewLoadLage.X = 0
                    If ptNewLoadLage.Y < 0 Then ptNewLoadLage.Y = 0

                    g.TranslateTransform(Me.ptNull_TOP_Platte.X, Me.ptNull_TOP_Platte.Y)
                    g.ScaleTransform(1, -1)

                    ' Linear loads are written into the plate geometry matching elemType.
                    Dim cGeomLinLoad As cGeometrie_PlatteStandard = Nothing
                    If elemType = cInputData.enElementTyp.Platte_Standard Then
                        cGeomLinLoad = cEven.Geom_PlatteStd
                    ElseIf elemType = cInputData.enElementTyp.Platte_Pi Then
                        cGeomLinLoad = cEven.Geom_PlattePi
                    ElseIf elemType = cInputData.enElementTyp.Platte_Kassettendecke Then
                        cGeomLinLoad = cEven.Geom_PlatteKasettendecke
                    End If
                    ' Only the grabbed end point moves; validation gets the new point together
                    ' with the unchanged other end.
                    If cLinearLoad.SelectedAnchorPt = 0 Then 'Start Anchor is selected
                        If cLinearLoad.IsValid(ptNewLoadLage, New PointF(cLinearLoad.EndPt_dX, cLinearLoad.EndPt_dY)) Then
                            cGeomLinLoad.Linienlasten(cLinearLoad.Num - 1).StartPt_dX = ptNewLoadLage.X
                            cGeomLinLoad.Linienlasten(cLinearLoad.Num - 1).StartPt_dY = ptNewLoadLage.Y
                            Me.FireSelectedGraphicsChanged(cLinearLoad)
                        End If
                    Else                                     'End Anchor is selected
                        If cLinearLoad.IsValid(New PointF(cLinearLoad.StartPt_dX, cLinearLoad.StartPt_dY), ptNewLoadLage) Then
                            cGeomLinLoad.Linienlasten(cLinearLoad.Num - 1).EndPt_dX = ptNewLoadLage.X
                            cGeomLinLoad.Linienlasten(cLinearLoad.Num - 1).EndPt_dY = ptNewLoadLage.Y
                            Me.FireSelectedGraphicsChanged(cLinearLoad)
                        End If
                    End If
                ElseIf TypeOf (Me.objSelectedGraphics) Is cOpening Then
                    Dim cOpening As cOpening = DirectCast(Me.objSelectedGraphics, cOpening)
                    Dim ptNewLoadLage As New PointF(0, 0)
                    ptNewLoadLage.X = ptMouseCurrent.X / s - sizMouseDelta.Width
                    ptNewLoadLage.Y = ptMouseCurrent.Y / s - sizMouseDelta.Height


                    ' Only the upper bound is enforced: X is limited to BauteilLaenge - Laenge and
                    ' Y to BauteilBreite - Breite; e.g. length 3000 and opening length 1000 allow
                    ' X up to 2000.
                    If ptNewLoadLage.X + cOpening.Laenge > myGeometry.BauteilLaenge Then ptNewLoadLage.X = myGeometry.BauteilLaenge - cOpening.Laenge
                    If ptNewLoadLage.Y + cOpening.Breite > myGeometry.BauteilBreite Then ptNewLoadLage.Y = myGeometry.BauteilBreite - cOpening.Breite

                    g.TranslateTransform(ptNull_TOP_Platte.X, ptNull_TOP_Platte.Y)
                    g.ScaleTransform(1, -1)

                    ' A new opening object replaces the list entry; sandwich walls also carry over
                    ' ParentElements.
                    Dim cTmpOpening As New cOpening(cOpening.Num, cOpening.Laenge, cOpening.Breite, ptNewLoadLage.X, ptNewLoadLage.Y, cOpening.OpeningType, DirectCast(Me.objSelectedGraphics, cOpening).ParentElement)
                    If elemType = cInputData.enElementTyp.Wand_Sandwich Then cTmpOpening.ParentElements = cOpening.ParentElements

                    ' Validate checks the new rectangle before the swap; a rejected move leaves
                    ' the old opening in the list.
                    If cOpening.Validate(New RectangleF(cTmpOpening.dX, cTmpOpening.dY, cTmpOpening.Laenge, cTmpOpening.Breite)) Then
                        myGeometry.Aussparungen(cOpening.Num - 1) = cTmpOpening
                        Me.FireSelectedGraphicsChanged(cTmpOpening)
                    End If
                End If
                ' Drag finished; in automatic mode the anchor positions are recomputed before the
                ' full calculation, so the results match the new input.
                Me.bMoving = False

                If MyDataBox.LocalPosition.InputData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.automatisch Then
                    MyDataBox.Calculation.CalculateAnchorPositions_AutoMode()
                End If
                MyDataBox.Calculation.Calculate()

            End If
            ' Events are attached again whether or not anything moved, matching the removal above.
            MyDataBox.LocalPosition.InputData.AddEventHandlers()
            Me.ptMouseMoveBegin = PointF.Empty
            ' Requests the repaint that shows the committed position.
            Me.FireInvalidateDrawingSurface(sender)
        End With
    End Sub

End Class
