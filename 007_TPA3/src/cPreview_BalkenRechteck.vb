' Renders the preview of a rectangular beam and lets the user drag its anchors and point loads
' along the beam. The top view draws the base outline and then adds chained dimension lines
' between the anchor positions. The ISO view only shows a not-available mark. While a symbol is
' dragged, Draw_TOP_Moving paints a gray ghost at the mouse. MouseUp_TOP converts the final mouse
' position back to model units, clamps it to the beam length, stores it in the input data and
' triggers recalculation and a repaint. Both methods use the scale s, the mouse fields and the
' grab offset sizMouseDelta, so their position formulas must stay in step.
Option Strict On
Option Explicit On

Imports HDZeichenFunktionen.BasicsToolBox

''' <summary>
''' Specializes the standard plate preview for Balken_Rechteck, working on the same drawing surface
''' g, scale s and saved state gs as the base drawing.
''' </summary>
Public Class cPreview_BalkenRechteck
    Inherits cPreview_PlatteStd

    ''' <summary>
    ''' Gray pen assigned to the anchor symbol's axis, basic and symbol pens during a drag; the same
    ''' instance is reused on every repaint.
    ''' </summary>
    Private ReadOnly mPenMove As New Pen(Color.Gray)
    ' A point load keeps its own pen, as cGraphSymbol_Anchor.Draw widens mPenMove.
    Private ReadOnly mPenMovePointLoad As New Pen(Color.Gray)
    ''' <summary>
    ''' Gray fill shared by both the anchor and the point-load ghost symbols.
    ''' </summary>
    Private ReadOnly mBrushMove As New SolidBrush(Color.Gray)

    ''' <summary>
    ''' TOP-View -> call base class, then draw own dimension lines
    ''' </summary>
    Protected Overrides Sub Draw_TOP(ByVal elemType As cInputData.enElementTyp)

        ' Other element types get no drawing here at all, not even the base outline.
        If elemType <> cInputData.enElementTyp.Balken_Rechteck Then Exit Sub
        MyBase.Draw_TOP(elemType)

        With MyDataBox.LocalPosition.InputData

            ' Length is measured along X and width along Y in this view; a zero in either
            ' suppresses that direction's dimension chain.
            Dim GeomObj As IGeometryBasics = GetGeometryObj(elemType)
            Dim dBreite As Single = GeomObj.BauteilBreite

            Dim dLaenge As Single = GeomObj.BauteilLaenge

            If cDimensionLine.Visible Then
                With MyDataBox.LocalPosition.InputData
                    If .ElementTyp = cInputData.enElementTyp.Balken_Rechteck Then

                        ' Two anchors give a chain of three X segments: start to A1, A1 to A2, and
                        ' A2 to the end. For example, length 6 with A1 at 1 and A2 at 5 draws 1, 4
                        ' and 1, which sum back to the length.
                        If .AnkerAnzahl = 2 Then
                            'AnkerAnzahl=2
                            If dLaenge <> 0 Then
                                ' Each segment restores gs and saves it again, so every segment
                                ' starts from the same origin and the translations don't
                                ' accumulate. The shift by the previous anchor's X times s sets
                                ' the segment's start, and DimLinesGap * 2 keeps the chain apart
                                ' from the outline.
                                g.Restore(gs)
                                gs = g.Save
                                g.TranslateTransform(0.0!, cDimensionLine.DimLinesGap * 2)
                                cDimensionLine.Draw(.AnkerLage(0).dX, " <A1x ")
                                g.Restore(gs)
                                gs = g.Save
                                g.TranslateTransform(.AnkerLage(0).dX * s, cDimensionLine.DimLinesGap * 2)
                                cDimensionLine.Draw(.AnkerLage(1).dX - .AnkerLage(0).dX, " A1x<>A2x ")
                                g.Restore(gs)
                                gs = g.Save
                                g.TranslateTransform(.AnkerLage(1).dX * s, cDimensionLine.DimLinesGap * 2)
                                cDimensionLine.Draw(dLaenge - .AnkerLage(1).dX, " A2x> ")
                            End If
                            ' The width chain is rotated -90 degrees so that cDimensionLine.Draw,
                            ' which measures along its local X, runs along Y. Only the first
                            ' anchor's dY splits it into two parts.
                            If dBreite <> 0 Then
                                g.Restore(gs)
                                gs = g.Save
                                g.RotateTransform(-90)
                                g.TranslateTransform(0.0!, cDimensionLine.DimLinesGap * -2)
                                cDimensionLine.Draw(.AnkerLage(0).dY, " <A1y ")
                                g.Restore(gs)
                                gs = g.Save
                                g.RotateTransform(-90)
                                g.TranslateTransform(.AnkerLage(0).dY * s, cDimensionLine.DimLinesGap * -2)
                                cDimensionLine.Draw(dBreite - .AnkerLage(0).dY, " A1y> ")
                            End If
                        End If

                        ' Four anchors give five X segments, the last running from A4 to the end.
                        ' The width chain is the same as with two anchors and uses only A1's dY.
                        ' Any other anchor count draws no anchor dimensions.
                        If .AnkerAnzahl = 4 Then
                            'AnkerAnzahl=4
                            If dLaenge <> 0 Then
                                g.Restore(gs)
                                gs = g.Save
                                g.TranslateTransform(0.0!, cDimensionLine.DimLinesGap * 2)
                                cDimensionLine.Draw(.AnkerLage(0).dX, " <A1x ")
                                g.Restore(gs)
                                gs = g.Save
                                g.TranslateTransform(.AnkerLage(0).dX * s, cDimensionLine.DimLinesGap * 2)
                                cDimensionLine.Draw(.AnkerLage(1).dX - .AnkerLage(0).dX, " A1x<>A2x ")
                                g.Restore(gs)
                                gs = g.Save
                                g.TranslateTransform(.AnkerLage(1).dX * s, cDimensionLine.DimLinesGap * 2)
                                cDimensionLine.Draw(.AnkerLage(2).dX - .AnkerLage(1).dX, " A2x<>A3x ")
                                g.Restore(gs)
                                gs = g.Save
                                g.TranslateTransform(.AnkerLage(2).dX * s, cDimensionLine.DimLinesGap * 2)
                                cDimensionLine.Draw(.AnkerLage(3).dX - .AnkerLage(2).dX, " A3x<>A4x ")
                                g.Restore(gs)
                                gs = g.Save
                                g.TranslateTransform(.AnkerLage(3).dX * s, cDimensionLine.DimLinesGap * 2)
                                cDimensionLine.Draw(dLaenge - .AnkerLage(3).dX, " A4x> ")
                            End If
                            If dBreite <> 0 Then
                                g.Restore(gs)
                                gs = g.Save
                                g.RotateTransform(-90)
                                g.TranslateTransform(0.0!, cDimensionLine.DimLinesGap * -2)
                                cDimensionLine.Draw(.AnkerLage(0).dY, " <A1y ")
                                g.Restore(gs)
                                gs = g.Save
                                g.RotateTransform(-90)
                                g.TranslateTransform(.AnkerLage(0).dY * s, cDimensionLine.DimLinesGap * -2)
                                cDimensionLine.Draw(dBreite - .AnkerLage(0).dY, " A1y> ")
                            End If
                        End If
                    End If
                End With
            End If

            ' Leaves g with no transform, so later drawing is not offset by the last dimension
            ' segment.
            g.ResetTransform()
        End With

    End Sub


    ''' <summary>
    ''' Details zur Darstellung des Plattenelementes
    ''' </summary>
    ''' <param name="elemType">Elementtyp</param>
    Private Sub Draw_BalkenDetail(ByVal elemType As cInputData.enElementTyp _
                                       , ByVal localViewType As cPreviewBase.enViewType)

        ' Draws a cross-section of width BauteilBreite and thickness BauteilDicke, scaled to fit
        ' the preview area, together with a coordinate symbol and H/B dimension lines.
        With MyDataBox.LocalPosition.InputData

            Dim BalkenGeom As cGeometrie_BalkenRechteck = .Geom_BalkenRechteck
            Dim PosSystem As New cCoordSymbol
            PosSystem.Draw(localViewType)

            Dim boxParts As New RectangleF(0.0!, 0.0!, 1.0!, 1.0!)
            boxParts.X += Me.PreviewAreaOffset.X
            boxParts.Y += Me.PreviewAreaOffset.Y

            '(2) Zeichnung Draufsicht
            Dim factor As Single = 1.0!

            With BalkenGeom
                boxParts.Width = .BauteilBreite
                boxParts.Height = .BauteilDicke

                ' A zero width or thickness gives factor 0, so the rectangle collapses to a point
                ' instead of dividing by zero.
                If boxParts.Width <> 0 And boxParts.Height <> 0 Then
                    'Faktor errechnen
                    Dim dimGapOverAll As Integer
                    If cDimensionLine.Visible Then
                        dimGapOverAll = cDimensionLine.DimLinesGap
                    Else
                        dimGapOverAll = 0
                    End If
                    Dim PlateRectSurrounding As SizeF = New SizeF
                    PlateRectSurrounding.Height = previewArea.Height - 2 * Me.BBoxMargin - 2 * dimGapOverAll
                    PlateRectSurrounding.Width = previewArea.Width - 2 * Me.BBoxMargin - 2 * dimGapOverAll
                    ' factor is the smaller of the two fit ratios, so the whole section fits. For
                    ' example, area 300x200 with margin 10 and gap 20 leaves 240x140, and a 0.3 x
                    ' 0.5 section gives min(140/0.5, 240/0.3) = 280.
                    factor = System.Math.Min(PlateRectSurrounding.Height / boxParts.Height _
                                           , PlateRectSurrounding.Width / boxParts.Width)
                    ' An area smaller than its margins and gaps gives negative space; clamping to
                    ' 0 stops the drawing from being mirrored.
                    If factor < 0 Then factor = 0
                Else
                    factor = 0
                End If


                'Nullpunkt in Mitte der Preview Area. Ziel ist eine Zeichnerische Darstellung mit positivem Y-Wert
                g.ResetTransform()
                Dim pBox As PointF = New PointF(Me.PreviewAreaOffset.X, Me.PreviewAreaOffset.Y)
                ' Moves the origin to the bottom-left corner of the centred rectangle: left by
                ' half the scaled width and down by half the scaled height. The shift is needed
                ' because the Y flip below makes the rectangle grow upward; with factor 280 and
                ' height 0.5 the shift is 70 px.
                pBox.X += previewArea.Width / 2 - boxParts.Width / 2 * factor
                pBox.Y += previewArea.Height / 2 + boxParts.Height / 2 * factor
                g.TranslateTransform(pBox.X, pBox.Y)
                ' The state is saved before the Y flip, so the dimension lines can restore an
                ' unflipped system at the same origin.
                Dim gs As Drawing2D.GraphicsState = g.Save
                g.ScaleTransform(1.0!, -1.0!)

                ' The outline is drawn at width 2, and the shared pen's width is then put back for
                ' other drawings.
                Dim penLineSaved As Single = penLine.Width
                penLine.Width = 2
                g.FillRectangle(brushFilling, boxParts.X * factor _
                                            , boxParts.Y * factor _
                                            , boxParts.Width * factor _
                                            , boxParts.Height * factor)
                g.DrawRectangle(penLine, boxParts.X * factor _
                                       , boxParts.Y * factor _
                                       , boxParts.Width * factor _
                                       , boxParts.Height * factor)
                penLine.Width = penLineSaved

                'Bemaßungen
                If cDimensionLine.Visible Then
                    'Globalen Faktor zwischenspeichern
                    Dim s_saved As Single = s

                    ' Dimension offsets elsewhere are scaled by s, so s is swapped to the detail
                    ' factor for these two lines and restored afterwards.
                    s = factor
                    g.Restore(gs)
                    gs = g.Save
                    ' H is drawn vertically through the -90 rotation, and B horizontally, offset
                    ' by the gap. Each line is skipped if its size is not positive.
                    g.RotateTransform(-90)
                    g.TranslateTransform(0.0!, -cDimensionLine.DimLinesGap)
                    If boxParts.Height > 0 Then cDimensionLine.Draw(boxParts.Height, " H ")
                    g.Restore(gs)
                    gs = g.Save
                    g.TranslateTransform(0.0!, cDimensionLine.DimLinesGap)
                    If boxParts.Width > 0 Then cDimensionLine.Draw(boxParts.Width, " B ")

                    s = s_saved
                End If

            End With

        End With


    End Sub

    ''' <summary>
    ''' ISO-View -> Call own function
    ''' </summary>
    Protected Overrides Sub Draw_ISO(ByVal elemType As cInputData.enElementTyp)
        ' No isometric view is drawn for this element; only the placeholder mark appears.
        DrawPreviewNotAvailableMark()
    End Sub

    ''' <summary>
    ''' TOP-View -> in mouse_up-event
    ''' </summary>
    Protected Overrides Sub MouseUp_TOP(ByVal elemType As cInputData.enElementTyp, ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        ' Without a selected symbol nothing was dragged, so no recalculation or repaint happens.
        If objSelectedGraphics Is Nothing Then Exit Sub
        ' Input-data event handlers are detached while positions are written and reattached at the
        ' end, after recalculation, so the handlers don't run during the intermediate assignments.
        MyDataBox.LocalPosition.InputData.RemoveEventHandlers()

        With MyDataBox.LocalPosition.InputData

            ' Other element types leave GeomObj Nothing; the clamping below needs one of the three
            ' beam geometries.
            Dim GeomObj As cGeometrie_PlatteStandard = Nothing
            If elemType = cInputData.enElementTyp.Balken_Rechteck Then
                GeomObj = .Geom_BalkenRechteck
            ElseIf elemType = cInputData.enElementTyp.Balken_Doppel_T_Traeger Then
                GeomObj = .Geom_BalkenDoppelTtraeger
            ElseIf elemType = cInputData.enElementTyp.Balken_Binder Then
                GeomObj = .Geom_BalkenBinder
            End If

            If bMoving Then

                Dim saveS As Single = s

                If TypeOf objSelectedGraphics Is cAnchor Then
                    Dim objNewAnchor As cAnchor = DirectCast(objSelectedGraphics, cAnchor)
                    Dim pNew As New PointF(0.0!, 0.0!)
                    ' Converts the mouse pixel X to model units and subtracts the grab offset. For
                    ' example, mouse at 450 px with s 50 and offset 0.5 gives 8.5, which is
                    ' clamped to 8 on a beam of length 8.
                    pNew.X = ptMouseCurrent.X / saveS - sizMouseDelta.Width
                    pNew.Y = ptMouseCurrent.Y / saveS - sizMouseDelta.Height

                    With GeomObj
                        If pNew.X > .BauteilLaenge Then pNew.X = .BauteilLaenge
                        If pNew.X < 0 Then pNew.X = 0
                    End With

                    g.TranslateTransform(ptNull_TOP_Platte.X, ptNull_TOP_Platte.Y)
                    g.ScaleTransform(1.0!, -1.0!)
                    Dim newAnchor As cAnchor = Nothing
                    ' Only X comes from the mouse; Y, edge distance, validity flag and parent are
                    ' taken from the dragged anchor, so a drag slides the anchor along the beam.
                    newAnchor = New cAnchor(objNewAnchor.Num _
                                          , pNew.X _
                                          , objNewAnchor.dY _
                                          , 0.0! _
                                          , objNewAnchor.Randabstand _
                                          , objNewAnchor.Valid _
                                          , objNewAnchor.ParentPosition)

                    ' Nothing is stored and no event fires if the proposed point fails the quarter
                    ' check or the anchor's own validity.
                    If newAnchor.ValidateCoordQuarter(New PointF(newAnchor.dX, newAnchor.dY)) _
                    AndAlso newAnchor.IsValid Then
                        If .AnkerSymetrie = cInputData.enAnkerSymetrie.Voll Then
                            ' Num is 1-based, so anchor 2 is stored at AnkerLage(1).
                            .AnkerLage(objNewAnchor.Num - 1).dX = newAnchor.dX

                            Dim difX(1) As Single
                            ' After the assignment, the stored values are compared with the
                            ' requested ones. The change event fires only when both differences,
                            ' stored minus requested, are below 0.01.
                            difX(0) = .AnkerLage(objNewAnchor.Num - 1).dX - newAnchor.dX
                            difX(1) = .AnkerLage(objNewAnchor.Num - 1).dY - newAnchor.dY
                            If difX(0) < 0.01 AndAlso difX(1) < 0.01 Then
                                FireSelectedGraphicsChanged(objNewAnchor)

                            End If
                            'ÖNORM: seitliche Anordnung der Anker auf einer Seite nicht möglich. Die Anker müssen mindestens ein freies Drittel zwischen den Punkten erlauben.
                            'Werden A1 und A2 weniger als 1/2 der Länge voneinander entfernt, werden A1 und A2 oben und unten angebracht und gleichzeitig an der linken Seite versetzt angeordnet.
                            'Somit ist bei einer Gehäuge-Property "Traverse" die Anordnung der Anker A2_X und A3_X immer unsymmetrisch. In diesem Fall ist auch die unten angegebene Einschränkung nicht gültig.
                            'Symmetrie von Ankern soll entfallen, wenn die Anzahl der Anker = 4, Anordnungsmodus = Manuell und > GehaengeTyp = Traverse
                        ElseIf .AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.manuell _
                            AndAlso .AnkerSymetrie = cInputData.enAnkerSymetrie.Frei _
                            AndAlso .AnkerAnzahl = 4 _
                            AndAlso .GehaengeTyp = cInputData.enGehaengeTyp.Traverse Then
                            ' In this combination the new X is written through dX and the change
                            ' event always fires.
                            .AnkerLage(objNewAnchor.Num - 1).dX = newAnchor.dX
                            FireSelectedGraphicsChanged(objNewAnchor)

                        Else
                            ' Any other case writes _dX rather than the dX property used in the
                            ' two branches above, then fires the change.
                            .AnkerLage(objNewAnchor.Num - 1)._dX = newAnchor.dX

                            FireSelectedGraphicsChanged(objNewAnchor)

                        End If
                    End If

                ElseIf TypeOf objSelectedGraphics Is cPointLoad Then
                    Dim objNewPointLoad As cPointLoad = DirectCast(objSelectedGraphics, cPointLoad)
                    Dim pNew As New PointF(0.0!, 0.0!)
                    pNew.X = ptMouseCurrent.X / saveS - sizMouseDelta.Width
                    pNew.Y = ptMouseCurrent.Y / saveS - sizMouseDelta.Height
                    With GeomObj
                        If pNew.X > .BauteilLaenge Then pNew.X = .BauteilLaenge
                        If pNew.X < 0 Then pNew.X = 0
                    End With
                    g.TranslateTransform(ptNull_TOP_Platte.X, ptNull_TOP_Platte.Y)
                    g.ScaleTransform(1.0!, -1.0!)

                    ' The point load validates the full proposed point, but only its X is stored,
                    ' into the rectangular beam's point-load list at index Num - 1.
                    If objNewPointLoad.IsValid(pNew) Then
                        .Geom_BalkenRechteck.Punktlasten(objNewPointLoad.Num - 1).dX = pNew.X
                        FireSelectedGraphicsChanged(objNewPointLoad)
                    End If

                End If

                ' Ends the drag; the steps below run on every mouse-up that has a selection,
                ' whether or not anything moved.
                bMoving = False
            End If

            ptMouseMoveBegin = PointF.Empty
            ' In automatic arrangement the anchor positions are recomputed before the general
            ' calculation runs, which can replace a value that was just dragged.
            If MyDataBox.LocalPosition.InputData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.automatisch Then
                MyDataBox.Calculation.CalculateAnchorPositions_AutoMode()
            End If
            MyDataBox.Calculation.Calculate()
            MyDataBox.LocalPosition.InputData.AddEventHandlers()

            ' Requests a repaint so the preview shows the stored positions.
            FireInvalidateDrawingSurface(sender)

        End With


    End Sub

    ''' <summary>
    ''' Paints a gray ghost of the dragged anchor or point load at the mouse's current X while a
    ''' drag is in progress.
    ''' </summary>
    Protected Overrides Sub Draw_TOP_Moving(ByVal elemType As cInputData.enElementTyp)

        Dim saveS As Single = s
        Dim penMove As Pen = mPenMove

        Dim dimBalkenBreite As Single = 0.0!

        ' The ghost's Y is half the beam width in pixels (the top width for the I-beam and Binder
        ' types), which places it on the centre line; other types leave it at 0.
        Select Case elemType
            Case cInputData.enElementTyp.Balken_Rechteck
                dimBalkenBreite = MyDataBox.LocalPosition.InputData.Geom_BalkenRechteck.BauteilBreite / 2 * s
            Case cInputData.enElementTyp.Balken_Doppel_T_Traeger
                dimBalkenBreite = MyDataBox.LocalPosition.InputData.Geom_BalkenDoppelTtraeger.BreiteOben / 2 * s
            Case cInputData.enElementTyp.Balken_Binder
                dimBalkenBreite = MyDataBox.LocalPosition.InputData.Geom_BalkenBinder.BreiteOben / 2 * s
        End Select


        ' Uses the same origin and Y flip as the top view, so the ghost's coordinates match the
        ' drawn beam.
        g.TranslateTransform(ptNull_TOP_Platte.X, ptNull_TOP_Platte.Y)
        g.ScaleTransform(1.0!, -1.0!)

        If TypeOf objSelectedGraphics Is cAnchor Then
            Dim objNewAnchor As cAnchor = DirectCast(objSelectedGraphics, cAnchor)
            ' The anchor symbol's pens and brush are shared settings, so they are set to gray here
            ' before drawing.
            cGraphSymbol_Anchor.penAxe = penMove
            cGraphSymbol_Anchor.penBasic = penMove
            cGraphSymbol_Anchor.penSymbol = penMove
            cGraphSymbol_Anchor.brushSymbol = mBrushMove
            Dim objGState_anchor As Object = g.Save
            ' X is the mouse pixel position minus the grab offset in pixels, which is the pixel
            ' form of the position MouseUp_TOP stores.
            g.TranslateTransform(ptMouseCurrent.X - sizMouseDelta.Width * saveS, dimBalkenBreite)
            cGraphSymbol_Anchor.Draw(-1)
            ' Restoring the saved state limits the translation to this one symbol.
            g.Restore(CType(objGState_anchor, Drawing2D.GraphicsState))
        ElseIf TypeOf objSelectedGraphics Is cPointLoad Then
            Dim objNewPointLoad As cPointLoad = DirectCast(objSelectedGraphics, cPointLoad)
            cGraphSymbol_PointLoad.penAxe = mPenMovePointLoad
            cGraphSymbol_PointLoad.penBasic = mPenMovePointLoad
            cGraphSymbol_PointLoad.penSymbol = mPenMovePointLoad
            cGraphSymbol_PointLoad.brushSymbol = mBrushMove
            Dim objGState_pointLoad As Object = g.Save
            g.TranslateTransform(ptMouseCurrent.X - sizMouseDelta.Width * saveS, dimBalkenBreite)
            cGraphSymbol_PointLoad.Draw(-1)
            g.Restore(CType(objGState_pointLoad, Drawing2D.GraphicsState))
        End If

        ' Stores the current mouse position as the previous one for later moves.
        ptMousePrevious = New PointF(ptMouseCurrent.X, ptMouseCurrent.Y)

    End Sub

End Class
