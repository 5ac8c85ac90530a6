' Draws the wall variant of the element preview and lets the user drag items in it. It paints top,
' front and right views of the wall from the current position's input data, and in the top view
' the user can drag anchors and point loads. Draw picks the view and gets a scale from SetScale,
' which passes the two wall dimensions that view shows to CalculateScale. The Draw_* routines then
' move the Graphics origin, flip Y where needed, and draw the outline, Aussparungen, loads, result
' symbols and dimension lines, with the saved states gs and gsNull restored before each symbol. In
' the top view, MouseDown_TOP_Wall picks an item and records the grab offset, Draw_TOP_Moving_Wall
' shows a gray copy while bMoving is set, and MouseUp_TOP_Wall writes the new X back and
' recalculates.
Imports meldeFen.cGeometrie2D

''' <summary>
''' Specialises the plate preview for walls. It uses the inherited Graphics g, scale s, saved states
''' gs and gsNull, mouse points and selected object, and replaces the view drawing and mouse
''' routing. Draw_TOP and Draw_FRONT are declared Shadows, so only calls made through this class,
''' such as the ones in Draw, reach these versions.
''' </summary>
Public Class cPreview_WandStd
    Inherits cPreview_PlatteStd


    ''' <summary>
    ''' Picks the two wall dimensions visible in the given view and hands them to the inherited
    ''' CalculateScale. Top passes BauteilDicke and BauteilLaenge, Front passes BauteilBreite and
    ''' BauteilLaenge, and Right passes BauteilBreite and BauteilDicke. Any other view, Iso
    ''' included, leaves both values at 0. elemType is not read, and the dimensions always come from
    ''' Geom_WandStd.Wand.
    ''' </summary>
    Protected Overrides Function SetScale(ByVal elemType As cInputData.enElementTyp, ByVal viewType As enViewType) As Single
        Dim tData As cInputData = MyDataBox.LocalPosition.InputData
        Dim geom As IGeometryBasics = tData.Geom_WandStd.Wand
        Dim BauteilBreite, BauteilHoehe As Single
        Select Case viewType
            Case enViewType.Top
                BauteilBreite = geom.BauteilDicke
                BauteilHoehe = geom.BauteilLaenge

            Case enViewType.Front
                BauteilBreite = geom.BauteilBreite
                BauteilHoehe = geom.BauteilLaenge

            Case enViewType.Right
                BauteilBreite = geom.BauteilBreite
                BauteilHoehe = geom.BauteilDicke

        End Select
        Return CalculateScale(BauteilBreite, BauteilHoehe, geom, viewType)
    End Function

    ''' <summary>
    ''' Entry point for repainting one view. It resets the transform, draws the view name, gets the
    ''' scale and dispatches to the view routine. While bMoving is set, a ghost of the dragged
    ''' symbol is drawn after the finished view, so it lies on top of it.
    ''' </summary>
    Public Overrides Sub Draw()
        ' Starts from the identity transform so the view name does not inherit any translation
        ' left by an earlier paint.
        g.ResetTransform()

        ' This displays the name of the view
        DrawViewName()

        Dim elemType As cInputData.enElementTyp = MyDataBox.LocalPosition.InputData.ElementTyp
        ' A return of 0 ends the paint for Top, Front and Right. Iso is let through because
        ' SetScale has no case for it and would give CalculateScale zero dimensions.
        If SetScale(elemType, ViewType) = 0 Then
            If ViewType <> enViewType.Iso Then
                Exit Sub
            End If
        End If

        Select Case ViewType
            Case enViewType.Top
                Draw_TOP(elemType)

                If bMoving Then
                    ' The wall-specific ghost is used only in the top view, where
                    ' MouseDown_TOP_Wall set up the drag.
                    Draw_TOP_Moving_Wall(elemType)
                End If

            Case enViewType.Front
                Draw_FRONT(elemType)

                If bMoving Then
                    ' In the front view the inherited Draw_TOP_Moving draws the ghost, matching
                    ' the inherited MouseDown_TOP that the front view uses for hit testing.
                    Draw_TOP_Moving(elemType)
                End If

            Case enViewType.Right
                Draw_RIGHT(elemType)

            Case enViewType.Iso
                Draw_ISO(elemType)

            Case Else
                Exit Sub

        End Select

        ' Returns g to identity for whatever paints next on the same surface.
        g.ResetTransform()

    End Sub

    ''' <summary>
    ''' Draws a gray copy of the dragged anchor or point load at the current mouse X. Its Y is fixed
    ''' to the wall's mid-thickness, or to the sandwich layer offsets, which is the position
    ''' MouseUp_TOP_Wall would keep. It draws in the frame at ptNull_TOP_Wand with Y flipped, the
    ''' same frame in which MouseDown_TOP_Wall stores ptMouseCurrent. The shared symbol pens are
    ''' left gray, but Draw_TOP assigns penAxe, penSymbol and brushSymbol again before each symbol
    ''' it draws.
    ''' </summary>
    Protected Overridable Sub Draw_TOP_Moving_Wall(ByVal elemType As cInputData.enElementTyp)

        ' Draws selected graphic items in the current position 
        ' depending to the mouse movement
        ' ----------------------------------------------------
        Dim lScale As Single = s 'Scales
        Dim pen As New Pen(Color.Gray)
        Dim dY As Single = 0
        ' Same translation and flip as MouseDown_TOP_Wall, so ptMouseCurrent can be used directly
        ' as a drawing X in this frame.
        g.TranslateTransform(ptNull_TOP_Wand.X, ptNull_TOP_Wand.Y)
        g.ScaleTransform(1, -1)
        ' With nothing selected, only the closing mouse bookkeeping runs.
        If objSelectedGraphics Is Nothing Then

        ElseIf TypeOf (objSelectedGraphics) Is cAnchor Then
            Dim objAnchor As cAnchor = objSelectedGraphics

            'Assigning values to the new draw options
            cGraphSymbol_Anchor.penAxe = pen
            cGraphSymbol_Anchor.penBasic = pen
            cGraphSymbol_Anchor.penSymbol = pen
            cGraphSymbol_Anchor.brushSymbol = New SolidBrush(pen.Color)

            Select Case elemType
                Case cInputData.enElementTyp.Wand_Standard
                    ' The anchor is placed on the wall's centre line, half the thickness converted
                    ' to pixels. Example: BauteilDicke 0.2 and s 500 give dY = 50.
                    dY = MyDataBox.LocalPosition.InputData.Geom_WandStd.Wand.BauteilDicke / 2 * s
                Case cInputData.enElementTyp.Wand_Sandwich
                    dY = 0 '! still missing
            End Select

            '### Symbol drawing
            Dim s1 As Object = g.Save
            ' X follows the mouse minus the grab offset. sizMouseDelta is in model units, so it is
            ' multiplied by the scale. Example: mouse at 300 px, offset 0.1, scale 500 gives 250
            ' px.
            g.TranslateTransform(ptMouseCurrent.X - sizMouseDelta.Width * lScale, dY)
            cGraphSymbol_Anchor.Draw()
            g.Restore(CType(s1, Drawing2D.GraphicsState))
            ' ************************************************************************************************

        ElseIf TypeOf (objSelectedGraphics) Is cPointLoad Then
            Dim objPointLoad As cPointLoad = objSelectedGraphics

            'Assigning values to the new draw options
            cGraphSymbol_PointLoad.penAxe = pen
            cGraphSymbol_PointLoad.penBasic = pen
            cGraphSymbol_PointLoad.penSymbol = pen
            cGraphSymbol_PointLoad.brushSymbol = New SolidBrush(pen.Color)

            ' dX and dY_3 stay 0 except for a load on sandwich layer 3. Such a load is shifted
            ' sideways by the _NullOffset_X difference between layers 3 and 1, and down by the
            ' thickness of layers 2 and 3.
            Dim dX As Single = 0
            Dim dY_3 As Single = 0
            Select Case elemType
                Case cInputData.enElementTyp.Wand_Standard
                    dY = MyDataBox.LocalPosition.InputData.Geom_WandStd.Wand.BauteilDicke / 2 * s
                Case cInputData.enElementTyp.Wand_Sandwich
                    Dim tData As cInputData = MyDataBox.LocalPosition.InputData
                    ' SchichtNummer 1 maps to WandSchichten(0) and 3 maps to WandSchichten(2). Any
                    ' other layer number leaves dY at 0.
                    If objPointLoad.SchichtNummer = 1 Then
                        dY = tData.Geom_WandSandwich.WandSchichten(0).BauteilDicke / 2 * s
                    ElseIf objPointLoad.SchichtNummer = 3 Then
                        dY = tData.Geom_WandSandwich.WandSchichten(2).BauteilDicke / 2 * s
                        ' Offset difference in pixels. Example: offsets 0.3 and 0.1 at scale 500
                        ' give dX = 100.
                        dX = CSng(tData.Geom_WandSandwich.WandSchichten(2)._NullOffset_X * s - tData.Geom_WandSandwich.WandSchichten(0)._NullOffset_X * s)
                        dY_3 = CSng(tData.Geom_WandSandwich.WandSchichten(1).BauteilDicke * s + tData.Geom_WandSandwich.WandSchichten(2).BauteilDicke * s)
                    End If
            End Select

            '### Symbol drawing
            Dim s1 As Object = g.Save
            ' The same placement MouseDown_TOP_Wall uses when hit testing layer 3 loads, here in
            ' pixels instead of model units.
            g.TranslateTransform(dX + ptMouseCurrent.X - sizMouseDelta.Width * lScale, -dY_3 + dY)
            cGraphSymbol_PointLoad.Draw()
            g.Restore(CType(s1, Drawing2D.GraphicsState))

            ' ************************************************************************************************

        End If
        ' Records the position this ghost was drawn for as the previous mouse position.
        ptMousePrevious = New PointF(ptMouseCurrent.X, ptMouseCurrent.Y)
    End Sub


    ''' <summary>
    ''' Paints the top view. The wall is a BauteilLaenge by BauteilDicke rectangle centred in
    ''' previewArea, each Aussparung is a pair of lines across the thickness, and the point loads
    ''' are drawn on it. When Results.IsValid, it also draws the hangers, Seilen, Schwerpunkt and
    ''' anchors, then dimension lines if cDimensionLine.Visible. gs holds the translated, unflipped
    ''' frame and gsNull the flipped one. Each symbol restores gsNull and saves it again, so
    ''' translations never pile up between symbols.
    ''' </summary>
    Protected Shadows Sub Draw_TOP(ByVal elemType As cInputData.enElementTyp)
        Dim pData As cInputData = MyDataBox.LocalPosition.InputData
        '## hard coded for Wall ########################################################################
        '###############################################################################################
        Dim tData As cInputData = pData

        Dim geom As IGeometryBasics = Nothing
        ' Any element type other than the two wall types returns before anything is drawn.
        Select Case elemType
            Case cInputData.enElementTyp.Wand_Standard
                geom = tData.Geom_WandStd.Wand
            Case cInputData.enElementTyp.Wand_Sandwich
            Case Else
                Exit Sub
        End Select


        '###############################################################################################

        ' this code draws the geometry with option and the graphics
        ' ---------------------------------------------------------
        g.ResetTransform()

        ' In this view L is the thickness, the vertical extent on screen, and B is the length, the
        ' horizontal extent.
        Dim L As Single = geom.BauteilDicke
        Dim B As Single = geom.BauteilLaenge

        Dim ptNull As New PointF(PreviewAreaOffset.X, PreviewAreaOffset.Y)
        ' Centres the rectangle by moving the origin left by half its pixel width and down by half
        ' its pixel height; after the Y flip the rectangle grows upward from there. Example: area
        ' 600 x 400, B 5, L 0.2 and s 100 give an origin of (50, 210) plus PreviewAreaOffset.
        ptNull.X += previewArea.Width / 2 - B * s / 2
        ptNull.Y += previewArea.Height / 2 + L * s / 2
        g.TranslateTransform(ptNull.X, ptNull.Y)
        ' gs is the unflipped frame used by the dimension lines, where negative Y lies above the
        ' wall and positive Y below it.
        gs = g.Save
        ' ------------------
        ' Sets the initial reference point  (not rotaded)
        Dim ptszNull_Global() As PointF = {New PointF(0, 0)}
        ' Maps the local origin through the inherited TransformPoints and announces the result
        ' through FireNullChanged_TOP_Wand.
        TransformPoints(g, Drawing2D.CoordinateSpace.Page, Drawing2D.CoordinateSpace.World, ptszNull_Global)

        FireNullChanged_TOP_Wand(ptszNull_Global(0))
        ' Flips Y so that a positive model dY points up on screen; gsNull keeps this frame for all
        ' symbols below.
        g.ScaleTransform(1, -1)
        gsNull = g.Save
        '###############################################################################################
        ' draws the plate border
        ' ------------------------------------------------------------------------------------------
        Dim pRect As New RectangleF(0, 0, B * s, L * s)
        ' Drawn from the origin in the flipped frame, so the rectangle spans upward over the full
        ' thickness.
        g.FillRectangle(brushFilling, pRect)
        g.DrawRectangle(penLine, pRect.X, pRect.Y, pRect.Width, pRect.Height)
        '###############################################################################################
        ' draw holes
        ' -----------------------------------------------------------------------------------------------
        Dim brush As New SolidBrush(Color.White)
        ' Dash of 4 on and 2 off, repeated; GDI+ measures these in multiples of the pen width.
        Dim dashValues(3) As Single
        dashValues(0) = 4
        dashValues(1) = 2
        dashValues(2) = 4
        dashValues(3) = 2
        ' Each Aussparung is shown as two lines across the whole thickness, at dX and at dX +
        ' Laenge. For the wall geometry the pen is solid when dY + Breite equals BauteilBreite,
        ' and dashed otherwise.
        For i As Integer = 0 To geom.Aussparungen.Count - 1
            ' For the plate geometry the rule is different: a dY of 0 or less gives a solid line.
            If geom Is pData.Geom_PlatteStd Then
                If pData.Geom_PlatteStd.Aussparungen(i).dY <= 0 Then
                    penLine.DashStyle = Drawing2D.DashStyle.Solid
                Else
                    penLine.DashPattern = dashValues
                End If
            ElseIf geom Is pData.Geom_WandStd.Wand Then
                If pData.Geom_WandStd.Wand.Aussparungen(i).dY + pData.Geom_WandStd.Wand.Aussparungen(i).Breite = pData.Geom_WandStd.Wand.BauteilBreite Then
                    penLine.DashStyle = Drawing2D.DashStyle.Solid
                Else
                    penLine.DashPattern = dashValues
                End If
            End If

            ' ptStart and ptEnd are inherited point fields reused as scratch for every line.
            ptStart.X = geom.Aussparungen(i).dX * s
            ptStart.Y = 0

            ptEnd.X = ptStart.X
            ptEnd.Y = L * s
            g.DrawLine(penLine, ptStart, ptEnd)
            '***

            ptStart.X = (geom.Aussparungen(i).dX + geom.Aussparungen(i).Laenge) * s
            ptStart.Y = 0

            ptEnd.X = ptStart.X
            ptEnd.Y = L * s
            g.DrawLine(penLine, ptStart, ptEnd)
            ' penLine is shared with the border and later drawing, so the dash pattern is cleared
            ' after each pair.
            penLine.DashStyle = Drawing2D.DashStyle.Solid
        Next

        '###############################################################################################
        Dim punktlasten As cPointLoadList = pData.GetCurrentGeometry.Punktlasten
        For i As Integer = 0 To punktlasten.Count - 1

            ' Graphics.Restore pops the saved state, so gsNull is saved again right away. Each
            ' load is then translated from the wall corner rather than from the previous load.
            g.Restore(gsNull)
            gsNull = g.Save

            g.TranslateTransform(punktlasten(i).dX * s, punktlasten(i).dY * s)

            ' The colours are set for every load, which also replaces any gray that
            ' Draw_TOP_Moving_Wall left on the shared symbol.
            cGraphSymbol_PointLoad.penAxe = penPointLoadAxe
            cGraphSymbol_PointLoad.penSymbol = penPointLoadSymbol
            cGraphSymbol_PointLoad.brushSymbol = brushPointLoadSymbol

            cGraphSymbol_PointLoad.Draw(i)

            ' The selection frame is drawn only for the selected load and only while
            ' DataSectionName is "tpGewicht".
            If i = punktlasten.SelectedIndex AndAlso DataSectionName = "tpGewicht" Then
                cGraphSymbol_ItemSelection.Draw(New SizeF(cGraphSymbol_PointLoad.AxeLenght, cGraphSymbol_PointLoad.AxeLenght))
            End If

        Next
        '###############################################################################################

        '###############################################################################################
        ' draw the traverse
        ' -----------------------------------------------------------------------------------------------
        If MyDataBox.LocalPosition.Results.IsValid Then

            ' Everything from here on needs valid results. The hanger symbol is chosen by
            ' GehaengeTyp, and Seilen are drawn for every type.
            If pData.GehaengeTyp = cInputData.enGehaengeTyp.Traverse Then
                g.Restore(gsNull)
                gsNull = g.Save
                cGraphSymbol_Traverse.Draw(s, enViewType.Top)
            ElseIf pData.GehaengeTyp = cInputData.enGehaengeTyp.DoppelTraverse Then
                g.Restore(gsNull)
                gsNull = g.Save
                cGraphSymbol_DoppelTraverse.Draw(s)
            End If

            g.Restore(gsNull)
            gsNull = g.Save
            cGraphSymbol_Seilen.Draw(s)
            '###############################################################################################

            '###############################################################################################
            ' draw Heaviness center
            ' -----------------------------------------------------------------------------------------------
            With MyDataBox.LocalPosition.Results
                ' Schwerpunkt X and Y give its position in this view; only Wand_Standard draws it.
                If elemType = cInputData.enElementTyp.Wand_Standard Then
                    g.Restore(gsNull)
                    gsNull = g.Save
                    g.TranslateTransform(.Schwerpunkt.X * s, .Schwerpunkt.Y * s)
                    cGraphSymbol_HeavinessCenter.Draw(0)
                End If
            End With
            '###############################################################################################
            ' this code draws the anchors
            ' ---------------------------
            Dim allAnkersNull As Boolean = True
            ' When AnkerLage is empty or every entry sits at (0,0), no anchor is drawn.
            With MyDataBox.LocalPosition.InputData
                For i As Integer = 0 To .AnkerLage.Count - 1
                    If .AnkerLage(i).dX <> 0 OrElse .AnkerLage(i).dY <> 0 Then
                        allAnkersNull = False
                        Exit For
                    End If
                Next
            End With

            If allAnkersNull Then
                '### Nothing
            Else
                '########################################
                With MyDataBox.LocalPosition.InputData
                    For i As Integer = 0 To .AnkerLage.Count - 1
                        g.Restore(gsNull)
                        gsNull = g.Save
                        ' Anchor position in model units times the scale, measured from the wall
                        ' corner in the flipped frame.
                        g.TranslateTransform(.AnkerLage(i).dX * s, .AnkerLage(i).dY * s)

                        '** Drawing options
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

                        ' The selection frame appears only in manuell mode, for the selected
                        ' anchor, and while DataSectionName is "tpAnkerAnordnung".
                        If .AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.manuell AndAlso i = .AnkerLage.SelectedIndex AndAlso DataSectionName = "tpAnkerAnordnung" Then
                            cGraphSymbol_ItemSelection.Draw(New SizeF(cGraphSymbol_Anchor.AxeLenght, cGraphSymbol_Anchor.AxeLenght))
                        End If
                    Next
                End With
                '########################################
            End If
            '
        End If
        '###############################################################################################

        '###############################################################################################*
        ' draws the dimension-lines                                                                    *
        ' ----------------------------------------------------------------------------------------------*
        If cDimensionLine.Visible Then
            ' Dimension lines use the unflipped gs frame, where the rows above the wall need
            ' negative Y offsets.
            Dim tData_2 As cInputData = MyDataBox.LocalPosition.InputData

            Dim dxbezug_3 As Single

            Dim aussparungsanzahl_2 As Integer = 0

            ' Each Aussparung with nonzero Laenge and Breite gets its own row above the wall, one
            ' DimLinesGap further up per counted entry; skipped entries take no row. A row chains
            ' dX, Laenge and the remainder B - dX - Laenge, moving right after each segment.
            ' Example: B 6, dX 1 and Laenge 2 give segments 1, 2 and 3.
            For i As Integer = 0 To geom.Aussparungen.Count - 1
                If geom.Aussparungen(i).Laenge = 0 Or geom.Aussparungen(i).Breite = 0 Then
                    Continue For 'this loop is locked
                End If
                'the aussparung has no null dimensions, so increment the aussparungsanzahl
                aussparungsanzahl_2 += 1

                g.Restore(gs)
                gs = g.Save
                g.TranslateTransform(0, -L * s - cDimensionLine.DimLinesGap * aussparungsanzahl_2) ' the y direction is from the down to up

                ' Labels use i + 1, so numbering follows the list position even when earlier
                ' entries were skipped.
                If geom.Aussparungen(i).dX <> 0 Then cDimensionLine.Draw(geom.Aussparungen(i).dX, " dX" & (i + 1).ToString & " ")
                g.TranslateTransform(geom.Aussparungen(i).dX * s, 0)

                If geom.Aussparungen(i).Laenge <> 0 Then cDimensionLine.Draw(geom.Aussparungen(i).Laenge, " L" & (i + 1).ToString & " ")
                g.TranslateTransform(geom.Aussparungen(i).Laenge * s, 0)

                dxbezug_3 = B - geom.Aussparungen(i).dX - geom.Aussparungen(i).Laenge

                ' The remainder is left out when it is 0, meaning the Aussparung ends at the wall
                ' end, or when it equals B.
                If dxbezug_3 <> 0 AndAlso dxbezug_3 <> B Then cDimensionLine.Draw(dxbezug_3, "")
            Next
            '*****

            g.Restore(gs)
            gs = g.Save
            ' The overall length row sits one gap below the wall.
            g.TranslateTransform(0, cDimensionLine.DimLinesGap)
            If B <> 0 AndAlso L <> 0 Then cDimensionLine.Draw(B, " L ")
            '******************************************************************

            g.Restore(gs)
            gs = g.Save
            ' Rotating by -90 makes the dimension run upward. The translation of -DimLinesGap
            ' along the rotated Y axis puts the thickness dimension one gap to the left of the
            ' wall.
            g.RotateTransform(-90)
            g.TranslateTransform(0, -cDimensionLine.DimLinesGap)
            If B <> 0 AndAlso L <> 0 Then cDimensionLine.Draw(L, " D ")
            '******************************************************************

            '########################################
            ' display of the anchor positions
            ' --------------------------------------------------------------------------
            'if 2 Anchors:
            If tData_2.AnkerAnzahl = 2 Then 'Unrestricted Design

                ' With 2 anchors, a row two gaps below chains the X distances: corner to A1, A1 to
                ' A2, and A2 to the far end. Example: B 6 with anchors at 1.5 and 4.5 gives 1.5, 3
                ' and 1.5. AnkerLage needs at least two entries here.
                If B <> 0 Then
                    '
                    g.Restore(gs)
                    gs = g.Save
                    g.TranslateTransform(0, cDimensionLine.DimLinesGap * 2)
                    cDimensionLine.Draw(tData_2.AnkerLage(0).dX, " <A1x ")

                    g.Restore(gs)
                    gs = g.Save
                    g.TranslateTransform(tData_2.AnkerLage(0).dX * s, cDimensionLine.DimLinesGap * 2)
                    cDimensionLine.Draw(tData_2.AnkerLage(1).dX - tData_2.AnkerLage(0).dX, " A1x<>A2x ")

                    g.Restore(gs)
                    gs = g.Save
                    g.TranslateTransform(tData_2.AnkerLage(1).dX * s, cDimensionLine.DimLinesGap * 2)
                    cDimensionLine.Draw(B - tData_2.AnkerLage(1).dX, " A2x> ")
                    '
                End If

                ' A vertical pair two gaps to the left splits the thickness L at A1's dY. Example:
                ' L 0.2 and dY 0.1 give 0.1 and 0.1.
                If L <> 0 Then

                    g.Restore(gs)
                    gs = g.Save
                    g.RotateTransform(-90)
                    g.TranslateTransform(0, -cDimensionLine.DimLinesGap * 2)
                    cDimensionLine.Draw(tData_2.AnkerLage(0).dY, " <A1y ")

                    g.Restore(gs)
                    gs = g.Save
                    g.RotateTransform(-90)
                    g.TranslateTransform(tData_2.AnkerLage(0).dY * s, -cDimensionLine.DimLinesGap * 2)
                    cDimensionLine.Draw(L - tData_2.AnkerLage(0).dY, " A1y> ")
                    '
                End If
            End If

            'if 4 Anchors:
            If tData_2.AnkerAnzahl = 4 Then

                ' With 4 anchors the row holds five segments: corner to A1, three anchor-to-anchor
                ' distances in list order, and A4 to the far end. It reads AnkerLage(0) through
                ' AnkerLage(3).
                If B <> 0 Then
                    '
                    g.Restore(gs)
                    gs = g.Save
                    g.TranslateTransform(0, cDimensionLine.DimLinesGap * 2)
                    cDimensionLine.Draw(tData_2.AnkerLage(0).dX, " <A1x ")

                    g.Restore(gs)
                    gs = g.Save
                    g.TranslateTransform(tData_2.AnkerLage(0).dX * s, cDimensionLine.DimLinesGap * 2)
                    cDimensionLine.Draw(tData_2.AnkerLage(1).dX - tData_2.AnkerLage(0).dX, " A1x<>A2x ")

                    g.Restore(gs)
                    gs = g.Save
                    g.TranslateTransform(tData_2.AnkerLage(1).dX * s, cDimensionLine.DimLinesGap * 2)
                    cDimensionLine.Draw(tData_2.AnkerLage(2).dX - tData_2.AnkerLage(1).dX, " A2x<>A3x ")

                    g.Restore(gs)
                    gs = g.Save
                    g.TranslateTransform(tData_2.AnkerLage(2).dX * s, cDimensionLine.DimLinesGap * 2)
                    cDimensionLine.Draw(tData_2.AnkerLage(3).dX - tData_2.AnkerLage(2).dX, " A3x<>A4x ")

                    g.Restore(gs)
                    gs = g.Save
                    g.TranslateTransform(tData_2.AnkerLage(3).dX * s, cDimensionLine.DimLinesGap * 2)
                    cDimensionLine.Draw(B - tData_2.AnkerLage(3).dX, " A4x> ")
                    '
                End If

                ' As with 2 anchors, only A1's dY is dimensioned vertically.
                If L <> 0 Then

                    g.Restore(gs)
                    gs = g.Save
                    g.RotateTransform(-90)
                    g.TranslateTransform(0, -cDimensionLine.DimLinesGap * 2)
                    cDimensionLine.Draw(tData_2.AnkerLage(0).dY, " <A1y ")

                    g.Restore(gs)
                    gs = g.Save
                    g.RotateTransform(-90)
                    g.TranslateTransform(tData_2.AnkerLage(0).dY * s, -cDimensionLine.DimLinesGap * 2)
                    cDimensionLine.Draw(L - tData_2.AnkerLage(0).dY, " A1y> ")
                    '
                End If
            End If

            '########################################
            '
            ' --------------------------------------------------------------------------
            ' End Draw of the anchors position
        End If
        '###############################################################################################

        '*****

        tData = Nothing
        g.ResetTransform()
    End Sub


    ''' <summary>
    ''' Paints the front view. The wall is BauteilLaenge wide and BauteilBreite high, with each
    ''' Aussparung cut out as a rectangle and the selected one framed. When results are valid it
    ''' adds the Schwerpunkt and delegates anchors and hangers to the inherited DrawAnker and
    ''' DrawGehaenge, then draws dimension lines. The origin comes from the inherited SetNullPt, and
    ''' gs and gsNull serve as in Draw_TOP.
    ''' </summary>
    Protected Shadows Sub Draw_FRONT(ByVal elemType As cInputData.enElementTyp)
        '## hard coded for Wall ########################################################################
        '###############################################################################################
        Dim tData As cInputData = MyDataBox.LocalPosition.InputData

        Dim geom As IGeometryBasics = Nothing
        Select Case elemType
            Case cInputData.enElementTyp.Wand_Standard
                geom = tData.Geom_WandStd.Wand
            Case cInputData.enElementTyp.Wand_Sandwich
            Case Else
                Exit Sub
        End Select


        '###############################################################################################

        ' this code draws the geometry with option and the graphics
        ' ---------------------------------------------------------
        g.ResetTransform()

        Dim H As Single = geom.BauteilBreite
        Dim B As Single = geom.BauteilLaenge

        ' NullPunkt berechnen
        Dim ptNull As PointF = SetNullPt(geom, H, B)
        g.Restore(gs)
        gs = g.Save

        '###############################################################################################
        '## Hier eingesetzt
        ' Sets the initial reference point  (not rotaded)
        Dim ptszNull_Global() As PointF = {New PointF(0, 0)}
        TransformPoints(g, Drawing2D.CoordinateSpace.Page, Drawing2D.CoordinateSpace.World, ptszNull_Global)
        ' The front view announces its origin through FireNullChanged_TOP_Platte, not through the
        ' wall event used by Draw_TOP.
        FireNullChanged_TOP_Platte(ptszNull_Global(0))

        ' wieder hinzugefügt
        g.ScaleTransform(1, -1)
        gsNull = g.Save

        ' draws the plate border
        ' ------------------------------------------------------------------------------------------
        '# hier vorne mit der Oberkante !!
        Dim pRect As New RectangleF(0, 0, B * s, H * s)
        ' Each Aussparung is excluded from the clip before the fill, so no wall colour is painted
        ' inside it. CInt rounds the rectangles to whole pixels.
        g.ResetClip()                        'auf Reset Clip
        For i As Integer = 0 To geom.Aussparungen.Count - 1  'hole Punkt
            Dim rect As New Rectangle(CInt(geom.Aussparungen(i).dX * s), CInt(geom.Aussparungen(i).dY * s), CInt(geom.Aussparungen(i).Laenge * s), CInt(geom.Aussparungen(i).Breite * s))
            g.ExcludeClip(rect)
        Next
        ' Fill and border both honour the clip, so the border is also interrupted where an
        ' Aussparung reaches the edge.
        g.FillRectangle(brushFilling, pRect)
        g.DrawRectangle(penLine, pRect.X, pRect.Y, pRect.Width, pRect.Height)
        '## Bis hierher


        '####
        g.ResetClip()

        ' draw holes
        ' -----------------------------------------------------------------------------------------------
        Dim brush As New SolidBrush(Color.White)

        ' The clip has been reset, so every Aussparung outline is drawn in full. It is then passed
        ' with the element type to the inherited EraseDoubleBorderLines.
        For i As Integer = 0 To geom.Aussparungen.Count - 1
            Dim pRectAussh As New RectangleF(geom.Aussparungen(i).dX * s, geom.Aussparungen(i).dY * s, geom.Aussparungen(i).Laenge * s, geom.Aussparungen(i).Breite * s)
            g.DrawRectangle(penLine, pRectAussh.X, pRectAussh.Y, pRectAussh.Width, pRectAussh.Height)
            EraseDoubleBorderLines(elemType, geom.Aussparungen(i), pRectAussh)
        Next

        'Draw Selected Aussparung
        If geom.Aussparungen.Count > 0 AndAlso cOptions.OpeningsSelectionVisible AndAlso DataSectionName = "tpGeometrie" Then
            ' Runs only when OpeningsSelectionVisible is set and DataSectionName is "tpGeometrie";
            ' SelectedIndex must then be a valid index into Aussparungen.
            Dim iSelect As Integer = geom.Aussparungen.SelectedIndex
            Dim pRectAussh As New RectangleF(geom.Aussparungen(iSelect).dX * s, geom.Aussparungen(iSelect).dY * s, geom.Aussparungen(iSelect).Laenge * s, geom.Aussparungen(iSelect).Breite * s)
            Dim penRed As New Pen(Color.Red, 2)
            cGraphSymbol_ItemSelection.Draw(New RectangleF(pRectAussh.X, pRectAussh.Y, pRectAussh.Width, pRectAussh.Height))

        End If

        ' draw the heaviness center
        ' -----------------------------------------------------------------------------------------------
        If MyDataBox.LocalPosition.Results.IsValid Then

            ' draw Heaviness center
            ' -----------------------------------------------------------------------------------------------
            With MyDataBox.LocalPosition.Results
                ' In the front view the Schwerpunkt uses X across and Z up.
                If elemType = cInputData.enElementTyp.Wand_Standard Then
                    g.Restore(gsNull)
                    gsNull = g.Save
                    g.TranslateTransform(.Schwerpunkt.X * s, .Schwerpunkt.Z * s)
                    cGraphSymbol_HeavinessCenter.Draw()
                End If
            End With


            ' Anchors and hangers come from the inherited helpers, given the wall height and the
            ' null point that SetNullPt returned.
            DrawAnker(H, enViewType.Front)
            DrawGehaenge(ptNull, H, B, enViewType.Front)

        End If

        '###############################################################################################*
        ' draws the dimension-lines                                                                    *
        ' ----------------------------------------------------------------------------------------------*
        If cDimensionLine.Visible Then
            Dim tData_1 As cInputData = MyDataBox.LocalPosition.InputData
            Dim dxbezug As Single
            Dim aussparungsanzahl As Integer = 0
            ' Unlike the top view, the rows go below the wall, at positive Y in gs. Each counted
            ' Aussparung also gets a vertical row on the right, at B*s plus one gap per count.
            ' That row chains dY, Breite and H - dY - Breite.
            For i As Integer = 0 To geom.Aussparungen.Count - 1
                If geom.Aussparungen(i).Laenge = 0 Or geom.Aussparungen(i).Breite = 0 Then
                    Continue For 'this loop is locked
                End If

                'the aussparung has no null dimensions, so increment the aussparungsanzahl
                aussparungsanzahl += 1

                g.Restore(gs)
                gs = g.Save
                g.TranslateTransform(0, cDimensionLine.DimLinesGap * aussparungsanzahl) ' the y direction is from the down to up

                If geom.Aussparungen(i).dX <> 0 Then cDimensionLine.Draw(geom.Aussparungen(i).dX, " dX" & (i + 1).ToString & " ")
                g.TranslateTransform(geom.Aussparungen(i).dX * s, 0)

                If geom.Aussparungen(i).Laenge <> 0 Then cDimensionLine.Draw(geom.Aussparungen(i).Laenge, " L" & (i + 1).ToString & " ")
                g.TranslateTransform(geom.Aussparungen(i).Laenge * s, 0)

                ' Example: B 6, dX 1 and Laenge 2 give 3. A remainder of 0 means the Aussparung
                ' reaches the right end.
                dxbezug = B - geom.Aussparungen(i).dX - geom.Aussparungen(i).Laenge

                If dxbezug <> 0 AndAlso dxbezug <> B Then cDimensionLine.Draw(dxbezug, "")

                g.Restore(gs)
                gs = g.Save
                g.RotateTransform(-90)
                g.TranslateTransform(0, B * s + cDimensionLine.DimLinesGap * aussparungsanzahl)

                If geom.Aussparungen(i).dY <> 0 Then cDimensionLine.Draw(geom.Aussparungen(i).dY, " dY" & (i + 1).ToString & " ")
                g.TranslateTransform(geom.Aussparungen(i).dY * s, 0)

                If geom.Aussparungen(i).Breite <> 0 Then cDimensionLine.Draw(geom.Aussparungen(i).Breite, " B" & (i + 1).ToString & " ")
                g.TranslateTransform(geom.Aussparungen(i).Breite * s, 0)

                ' dxbezug is reused for the vertical remainder. Example: H 3, dY 0.5 and Breite 1
                ' give 1.5.
                dxbezug = H - geom.Aussparungen(i).dY - geom.Aussparungen(i).Breite

                If dxbezug <> 0 AndAlso dxbezug <> H Then cDimensionLine.Draw(dxbezug, "")
            Next
            '*****

            g.Restore(gs)
            gs = g.Save
            ' The overall length row sits one gap beyond the last Aussparung row, so the two never
            ' share a row.
            g.TranslateTransform(0, cDimensionLine.DimLinesGap * (aussparungsanzahl + 1))
            If B <> 0 Then cDimensionLine.Draw(B, " L ")
            '******************************************************************

            g.Restore(gs)
            gs = g.Save
            ' Height H on the left, rotated the same way as the thickness dimension in the top
            ' view.
            g.RotateTransform(-90)
            g.TranslateTransform(0, -cDimensionLine.DimLinesGap)
            If H <> 0 Then cDimensionLine.Draw(H, " H ")
            '******************************************************************

            Dim AddDistance As Integer
            ' AddDistance adds one gap for every Aussparung in the list, skipped ones included, so
            ' the anchor rows always end up below the length row. Example: 3 entries with a gap of
            ' 20 give 60.
            For i As Integer = 0 To geom.Aussparungen.Count - 1
                AddDistance += cDimensionLine.DimLinesGap
            Next

            '########################################
            ' display of the anchor positions
            ' --------------------------------------------------------------------------
            'if 2 Anchors:
            If tData_1.AnkerAnzahl = 2 Then 'Unrestricted Design
                ' The front view dimensions only X distances of anchors: the same chain as
                ' Draw_TOP, shifted down by AddDistance.
                If B <> 0 AndAlso H <> 0 Then
                    g.Restore(gs)
                    gs = g.Save
                    g.TranslateTransform(0, cDimensionLine.DimLinesGap * 2 + AddDistance)
                    cDimensionLine.Draw(tData_1.AnkerLage(0).dX, " <A1x ")

                    g.Restore(gs)
                    gs = g.Save
                    g.TranslateTransform(tData_1.AnkerLage(0).dX * s, cDimensionLine.DimLinesGap * 2 + AddDistance)
                    cDimensionLine.Draw(tData_1.AnkerLage(1).dX - tData_1.AnkerLage(0).dX, " A1x<>A2x ")

                    g.Restore(gs)
                    gs = g.Save
                    g.TranslateTransform(tData_1.AnkerLage(1).dX * s, cDimensionLine.DimLinesGap * 2 + AddDistance)
                    cDimensionLine.Draw(B - tData_1.AnkerLage(1).dX, " A2x> ")
                    '
                End If
            End If

            'if 4 Anchors:
            If tData_1.AnkerAnzahl = 4 Then

                ' Five segments from AnkerLage(0) to AnkerLage(3) in list order, ending at B.
                If B <> 0 AndAlso H <> 0 Then
                    '
                    g.Restore(gs)
                    gs = g.Save
                    g.TranslateTransform(0, cDimensionLine.DimLinesGap * 2 + AddDistance)
                    cDimensionLine.Draw(tData_1.AnkerLage(0).dX, " <A1x ")

                    g.Restore(gs)
                    gs = g.Save
                    g.TranslateTransform(tData_1.AnkerLage(0).dX * s, cDimensionLine.DimLinesGap * 2 + AddDistance)
                    cDimensionLine.Draw(tData_1.AnkerLage(1).dX - tData_1.AnkerLage(0).dX, " A1x<>A2x ")

                    g.Restore(gs)
                    gs = g.Save
                    g.TranslateTransform(tData_1.AnkerLage(1).dX * s, cDimensionLine.DimLinesGap * 2 + AddDistance)
                    cDimensionLine.Draw(tData_1.AnkerLage(2).dX - tData_1.AnkerLage(1).dX, " A2x<>A3x ")

                    g.Restore(gs)
                    gs = g.Save
                    g.TranslateTransform(tData_1.AnkerLage(2).dX * s, cDimensionLine.DimLinesGap * 2 + AddDistance)
                    cDimensionLine.Draw(tData_1.AnkerLage(3).dX - tData_1.AnkerLage(2).dX, " A3x<>A4x ")

                    g.Restore(gs)
                    gs = g.Save
                    g.TranslateTransform(tData_1.AnkerLage(3).dX * s, cDimensionLine.DimLinesGap * 2 + AddDistance)
                    cDimensionLine.Draw(B - tData_1.AnkerLage(3).dX, " A4x> ")
                    '
                End If
            End If

            '########################################
            '
            ' --------------------------------------------------------------------------
            ' End Draw of the anchors position


        End If
        '###############################################################################################

        '*****


        tData = Nothing
        g.ResetTransform()
    End Sub


    ''' <summary>
    ''' Paints the right view. The wall is BauteilDicke wide and BauteilBreite high, and each
    ''' Aussparung is a pair of horizontal lines across the thickness at dY and dY + Breite. With
    ''' valid results it adds the Schwerpunkt, anchors and hangers, then dimension lines. It neither
    ''' flips Y nor saves gs or gsNull itself, so its Restore calls use whatever states those fields
    ''' already hold.
    ''' </summary>
    Protected Overrides Sub Draw_RIGHT(ByVal elemType As cInputData.enElementTyp)

        '## hard coded for Wall ########################################################################
        '###############################################################################################
        Dim tData As cInputData = MyDataBox.LocalPosition.InputData

        Dim geom As IGeometryBasics = Nothing
        Select Case elemType
            Case cInputData.enElementTyp.Wand_Standard
                geom = tData.Geom_WandStd.Wand
            Case cInputData.enElementTyp.Wand_Sandwich
            Case Else
                Exit Sub
        End Select

        '###############################################################################################
        ' this code draws the geometry with option and the graphics
        ' ---------------------------------------------------------
        g.ResetTransform()

        ' In this view B is the thickness, across the screen, and H is BauteilBreite, up the
        ' screen.
        Dim B As Single = geom.BauteilDicke          'bei der mittleren Ansicht
        Dim H As Single = geom.BauteilBreite

        ' Calculating the global null-point depending to the view
        Dim ptNull As PointF = SetNullPt(geom, H, B)

        ' draws the wall border
        ' ------------------------------------------------------------------------------------------
        Dim pRect As New RectangleF(0, 0, B * s, H * s)
        ' Drawn at the origin left by SetNullPt.
        g.FillRectangle(brushFilling, pRect)
        g.DrawRectangle(penLine, pRect.X, pRect.Y, pRect.Width, pRect.Height)
        '###############################################################################################
        ' draw holes
        ' -----------------------------------------------------------------------------------------------
        Dim brush As New SolidBrush(Color.White)
        Dim dashValues(3) As Single
        dashValues(0) = 4
        dashValues(1) = 2
        dashValues(2) = 4
        dashValues(3) = 2
        ' The line style follows Draw_TOP with the axes swapped. The pen is solid when dX + Laenge
        ' equals BauteilLaenge and dashed otherwise; for the plate geometry it is left as it is.
        For i As Integer = 0 To geom.Aussparungen.Count - 1
            If geom Is tData.Geom_PlatteStd Then

            ElseIf geom Is tData.Geom_WandStd.Wand Then
                If tData.Geom_WandStd.Wand.Aussparungen(i).dX + tData.Geom_WandStd.Wand.Aussparungen(i).Laenge = tData.Geom_WandStd.Wand.BauteilLaenge Then
                    penLine.DashStyle = Drawing2D.DashStyle.Solid
                Else
                    penLine.DashPattern = dashValues
                End If
            End If
            ' Two lines across the full thickness mark the lower and upper edges. Example: dY 0.5,
            ' Breite 1 and s 100 give Y 50 and 150.
            ptStart.X = 0
            ptStart.Y = geom.Aussparungen(i).dY * s
            ptEnd.X = B * s
            ptEnd.Y = ptStart.Y
            g.DrawLine(penLine, ptStart, ptEnd)
            '***
            ptStart.X = 0
            ptStart.Y = (geom.Aussparungen(i).dY + geom.Aussparungen(i).Breite) * s
            ptEnd.X = B * s
            ptEnd.Y = ptStart.Y
            g.DrawLine(penLine, ptStart, ptEnd)
            penLine.DashStyle = Drawing2D.DashStyle.Solid
        Next


        ' draw Hheaviness center
        ' -----------------------------------------------------------------------------------------------
        If MyDataBox.LocalPosition.Results.IsValid Then

            With MyDataBox.LocalPosition.Results
                If elemType = cInputData.enElementTyp.Wand_Standard Then
                    g.Restore(gsNull)
                    gsNull = g.Save
                    ' The right view shows the Schwerpunkt with Y across and Z up.
                    g.TranslateTransform(.Schwerpunkt.Y * s, .Schwerpunkt.Z * s)
                    cGraphSymbol_HeavinessCenter.Draw()
                End If
            End With

            'draw the anchors
            ' -----------------------------------------------------------------------------------------------

            DrawAnker(H, enViewType.Right)

            ' draw The loads hangers points
            ' -----------------------------------------------------------------------------------------------

            DrawGehaenge(ptNull, H, B, enViewType.Right)

        End If
        '###############################################################################################

        '###############################################################################################
        ' draws the dimension-lines                                                                    *
        ' ----------------------------------------------------------------------------------------------*
        If cDimensionLine.Visible Then
            Dim tData_0 As cInputData = MyDataBox.LocalPosition.InputData
            Dim dxbezug As Single
            Dim aussparungsanzahl As Integer = 0
            ' Only the vertical chain is drawn, to the right at B*s plus one gap per counted
            ' Aussparung, because this view shows thickness and height.
            For i As Integer = 0 To geom.Aussparungen.Count - 1
                If geom.Aussparungen(i).Laenge = 0 Or geom.Aussparungen(i).Breite = 0 Then
                    Continue For
                End If

                'the aussparung has no null dimensions, so increment the aussparungsanzahl
                aussparungsanzahl += 1

                g.Restore(gs)
                gs = g.Save
                g.RotateTransform(-90)
                g.TranslateTransform(0, B * s + cDimensionLine.DimLinesGap * aussparungsanzahl)

                If geom.Aussparungen(i).dY <> 0 Then cDimensionLine.Draw(geom.Aussparungen(i).dY, " dY" & (i + 1).ToString & " ")
                g.TranslateTransform(geom.Aussparungen(i).dY * s, 0)

                If geom.Aussparungen(i).Breite <> 0 Then cDimensionLine.Draw(geom.Aussparungen(i).Breite, " B" & (i + 1).ToString & " ")
                g.TranslateTransform(geom.Aussparungen(i).Breite * s, 0)

                dxbezug = H - geom.Aussparungen(i).dY - geom.Aussparungen(i).Breite

                If dxbezug <> 0 AndAlso dxbezug <> H Then cDimensionLine.Draw(dxbezug, "")
            Next
            '*****

            g.Restore(gs)
            gs = g.Save
            ' Thickness labelled " D " goes one gap below and height " H " one gap to the left;
            ' both need H and B to be nonzero.
            g.TranslateTransform(0, cDimensionLine.DimLinesGap)
            If H <> 0 AndAlso B <> 0 Then cDimensionLine.Draw(B, " D ")
            '******************************************************************

            g.Restore(gs)
            gs = g.Save
            g.RotateTransform(-90)
            g.TranslateTransform(0, -cDimensionLine.DimLinesGap)
            If H <> 0 AndAlso B <> 0 Then cDimensionLine.Draw(H, " H ")
            '******************************************************************

            '########################################
            ' display of the anchor positions
            ' --------------------------------------------------------------------------
            'if 2 Anchors:
            If tData_0.AnkerAnzahl = 2 Then  'Unrestricted Design
                ' Splits the thickness B at A1's dY. Example: B 0.2 and dY 0.1 give 0.1 and 0.1.
                If H <> 0 AndAlso B <> 0 Then
                    '
                    g.Restore(gs)
                    gs = g.Save
                    g.TranslateTransform(0, cDimensionLine.DimLinesGap * 2)
                    cDimensionLine.Draw(tData_0.AnkerLage(0).dY, " <A1y ")

                    g.Restore(gs)
                    gs = g.Save
                    g.TranslateTransform(tData_0.AnkerLage(0).dY * s, cDimensionLine.DimLinesGap * 2)
                    cDimensionLine.Draw(B - tData_0.AnkerLage(0).dY, " A1y> ")
                    '
                End If
            End If

            'if 4 Anchors:
            If tData_0.AnkerAnzahl = 4 Then

                ' With 4 anchors the same two segments are drawn as in the 2-anchor case.
                If H <> 0 AndAlso B <> 0 Then

                    g.Restore(gs)
                    gs = g.Save
                    g.TranslateTransform(0, cDimensionLine.DimLinesGap * 2)
                    cDimensionLine.Draw(tData_0.AnkerLage(0).dY, " <A1y ")

                    g.Restore(gs)
                    gs = g.Save
                    g.TranslateTransform(tData_0.AnkerLage(0).dY * s, cDimensionLine.DimLinesGap * 2)
                    cDimensionLine.Draw(B - tData_0.AnkerLage(0).dY, " A1y> ")
                    '
                End If
            End If
            '########################################
            '
            ' --------------------------------------------------------------------------
            ' End Draw of the anchors position
        End If
        '###############################################################################################

        tData = Nothing
        g.ResetTransform()
    End Sub


    ''' <summary>
    ''' Hit tests a click in the top view. It maps the mouse into the frame at ptNull_TOP_Wand with
    ''' Y flipped, stores it as both previous and current position, then converts it to model units.
    ''' Anchors are tested first and point loads second, each against a square box centred on the
    ''' item. The first hit is selected and announced, and its grab offset is kept in sizMouseDelta;
    ''' a miss announces Nothing.
    ''' </summary>
    Protected Overloads Sub MouseDown_TOP_Wall(ByVal elemType As cInputData.enElementTyp, ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        '## copied from cPreview_Platte   #############################
        '###############################################################
        With g
            ' Tranformation
            '##############################
            Dim ptMouse As New PointF(CSng(e.X), CSng(e.Y))
            Dim ptTransform() As PointF = {ptMouse}

            ' The same translation and flip as Draw_TOP_Moving_Wall, so the stored mouse points
            ' are pixels in that frame.
            .TranslateTransform(ptNull_TOP_Wand.X, ptNull_TOP_Wand.Y)
            .ScaleTransform(1, -1)
            TransformPoints(g, Drawing2D.CoordinateSpace.World, Drawing2D.CoordinateSpace.Page, ptTransform)
            ptMouse = ptTransform(0)

            ptMousePrevious = New PointF(ptMouse.X, ptMouse.Y)
            ptMouseCurrent = New PointF(ptMouse.X, ptMouse.Y)

            ' Selecting item close to the mouse
            ' #################################################################
            ptMouse = New PointF(CSng(ptMouse.X / s), CSng(ptMouse.Y / s))

            With MyDataBox.LocalPosition.InputData
                Dim rectTest As RectangleF
                Dim halfBoxSide As Single = 0
                Dim symbolCorrection As Object = 0
                '### Anker
                halfBoxSide = 14
                symbolCorrection = 2
                Select Case cGraphSymbol_Anchor.SizeValue
                    Case 0 : halfBoxSide -= symbolCorrection * 2
                    Case 1 : halfBoxSide -= symbolCorrection
                    Case 2 '
                    Case 3 : halfBoxSide += symbolCorrection
                    Case 4 : halfBoxSide += symbolCorrection * 2
                End Select
                Dim tT As cInputData = MyDataBox.LocalPosition.InputData
                ' Hitting an anchor also switches AnkerAnordnungsModus to manuell before any drag
                ' happens.
                For i As Integer = 0 To tT.AnkerLage.Count - 1
                    rectTest = New RectangleF(tT.AnkerLage(i).dX - halfBoxSide / 2, tT.AnkerLage(i).dY - halfBoxSide / 2, halfBoxSide, halfBoxSide)
                    If IsPointFittingInRectangle(ptMouse, rectTest, True) Then
                        tT.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.manuell
                        tT.AnkerLage.SelectedIndex = i
                        FireSelectedGraphicsChanged(tT.AnkerLage(i))
                        ' Offset from the anchor position to the click. MouseUp_TOP_Wall and
                        ' Draw_TOP_Moving_Wall subtract it, so the anchor keeps its place relative
                        ' to the cursor.
                        sizMouseDelta = New SizeF(ptMouse.X - tT.AnkerLage(i).dX, ptMouse.Y - tT.AnkerLage(i).dY)
                        '***
                        Exit Sub
                        '***
                    End If
                Next
                tT = Nothing


                '### Punktlast
                halfBoxSide = 14
                symbolCorrection = 2
                ' Point loads use the same box sizes, driven by their own SizeValue.
                Select Case cGraphSymbol_PointLoad.SizeValue
                    Case 0 : halfBoxSide -= symbolCorrection * 2
                    Case 1 : halfBoxSide -= symbolCorrection
                    Case 2 '
                    Case 3 : halfBoxSide += symbolCorrection
                    Case 4 : halfBoxSide += symbolCorrection * 2
                End Select
                Dim tGeom As cGeometrie_PlatteStandard = .GetCurrentGeometry

                '############ ist aus der letzten 14 nacjtrags Version eingesetzt
                For i As Integer = 0 To tGeom.Punktlasten.Count - 1

                    ' Layer 1 loads are tested at their own position. Layer 3 loads are shifted by
                    ' the same offsets Draw_TOP_Moving_Wall applies, here in model units.
                    If tGeom.Punktlasten(i).SchichtNummer = 1 Then
                        rectTest = New RectangleF(tGeom.Punktlasten(i).dX - halfBoxSide / 2, tGeom.Punktlasten(i).dY - halfBoxSide / 2, halfBoxSide, halfBoxSide)
                    ElseIf tGeom.Punktlasten(i).SchichtNummer = 3 Then
                        Dim tDat As cInputData = MyDataBox.LocalPosition.InputData
                        Dim dx As Single = CSng(tDat.Geom_WandSandwich.WandSchichten(2)._NullOffset_X - tDat.Geom_WandSandwich.WandSchichten(0)._NullOffset_X)  ' da wir in TOP-View sind
                        Dim dY_3 As Single = CSng(tDat.Geom_WandSandwich.WandSchichten(1).BauteilDicke + tDat.Geom_WandSandwich.WandSchichten(2).BauteilDicke)
                        rectTest = New RectangleF(dx + tGeom.Punktlasten(i).dX - halfBoxSide / 2, -dY_3 + tGeom.Punktlasten(i).dY - halfBoxSide / 2, halfBoxSide, halfBoxSide)
                    End If
                    If IsPointFittingInRectangle(ptMouse, rectTest, True) Then
                        tGeom.Punktlasten.SelectedIndex = i
                        FireSelectedGraphicsChanged(tGeom.Punktlasten(i))
                        sizMouseDelta = New SizeF(ptMouse.X - tGeom.Punktlasten(i).dX, ptMouse.Y - tGeom.Punktlasten(i).dY)
                        '***
                        Exit Sub
                        '***
                    End If
                Next

                ' Reached only when neither loop found a hit.
                FireSelectedGraphicsChanged(Nothing)
            End With
        End With

        '## end copied section   #####################################
        '###############################################################
    End Sub


    ''' <summary>
    ''' Ends a top view drag. With a selection and bMoving set, it computes the new model X from the
    ''' mouse and sizMouseDelta, clamps it to the range 0 to BauteilLaenge, and writes only dX back.
    ''' Input event handlers stay detached during the update and are attached again at the end. The
    ''' recalculation and the repaint run whenever something is selected, even if no drag took
    ''' place.
    ''' </summary>
    Protected Overloads Sub MouseUp_TOP_Wall(ByVal elemType As cInputData.enElementTyp, ByVal sender As Object, ByVal e As MouseEventArgs)
        ' Without a selection nothing is changed or recalculated.
        If objSelectedGraphics Is Nothing Then Exit Sub

        ' Remove the eventhandlers to prevent message-loop
        MyDataBox.LocalPosition.InputData.RemoveEventHandlers()

        With MyDataBox.LocalPosition.InputData
            If bMoving Then
                Dim lScale As Single = s  'Objects scales

                If TypeOf (objSelectedGraphics) Is cAnchor Then
                    '### Anchor changed in read-only mode
                    Dim tWall As cWall = Nothing
                    ' Anchors are clamped against the standard wall, or against the first sandwich
                    ' layer.
                    Select Case elemType
                        Case cInputData.enElementTyp.Wand_Standard
                            tWall = .Geom_WandStd.Wand
                        Case cInputData.enElementTyp.Wand_Sandwich
                            tWall = .Geom_WandSandwich.WandSchichten(0)
                    End Select
                    Dim tAnker As cAnchor = objSelectedGraphics
                    Dim newPosit As New PointF(0, 0)
                    ' Example: mouse at 300 px, s 100 and offset 0.4 give X 2.6. Values past
                    ' BauteilLaenge or below 0 are clamped to those ends.
                    newPosit.X = CSng(ptMouseCurrent.X / lScale - sizMouseDelta.Width)
                    newPosit.Y = CSng(ptMouseCurrent.Y / lScale - sizMouseDelta.Height)

                    If newPosit.X > tWall.BauteilLaenge Then
                        newPosit.X = tWall.BauteilLaenge
                    End If
                    If newPosit.X < 0 Then
                        newPosit.X = 0
                    End If

                    g.TranslateTransform(ptNull_TOP_Wand.X, ptNull_TOP_Wand.Y)
                    g.ScaleTransform(1, -1)
                    Dim tAnchor As cAnchor = Nothing
                    ' A candidate anchor with the new dX and the old dY is checked before anything
                    ' is written. If either check fails, the drop is discarded.
                    tAnchor = New cAnchor(tAnker.Num, newPosit.X, tAnker.dY, 0, tAnker.Randabstand, tAnker.Valid, tAnker.ParentPosition)
                    If tAnchor.ValidateCoordQuarter(New PointF(tAnchor.dX, tAnchor.dY)) AndAlso tAnchor.IsValid Then
                        ' There are three write paths. Voll symmetry, and the combination of
                        ' manuell, Frei, 4 anchors and Traverse, write through the dX property;
                        ' every other case writes the _dX field.
                        If .AnkerSymetrie = cInputData.enAnkerSymetrie.Voll Then
                            .AnkerLage(tAnker.Num - 1).dX = tAnchor.dX
                            ' Test to see if the coordinate y was stilled changed.
                            Dim coord(1) As Single
                            ' Compares the stored position with the candidate after the write; the
                            ' change is announced only when both differences are below 0.01.
                            coord(0) = .AnkerLage(tAnker.Num - 1).dX - tAnchor.dX
                            coord(1) = .AnkerLage(tAnker.Num - 1).dY - tAnchor.dY
                            If coord(0) < 0.01 AndAlso coord(1) < 0.01 Then
                                FireSelectedGraphicsChanged(tAnker)
                            End If

                        ElseIf .AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.manuell AndAlso .AnkerSymetrie = cInputData.enAnkerSymetrie.Frei AndAlso .AnkerAnzahl = 4 AndAlso .GehaengeTyp = cInputData.enGehaengeTyp.Traverse Then
                            .AnkerLage(tAnker.Num - 1).dX = tAnchor.dX
                            FireSelectedGraphicsChanged(tAnker)
                        Else
                            .AnkerLage(tAnker.Num - 1)._dX = tAnchor.dX
                            FireSelectedGraphicsChanged(tAnker)
                        End If
                    End If

                ElseIf TypeOf (objSelectedGraphics) Is cPointLoad Then
                    '### Punktlast changed in read-only mode
                    Dim cur_pnt As cPointLoad = objSelectedGraphics
                    Dim tWall As cWall = Nothing

                    Select Case elemType
                        Case cInputData.enElementTyp.Wand_Standard
                            tWall = .Geom_WandStd.Wand
                        Case cInputData.enElementTyp.Wand_Sandwich
                            If cur_pnt.SchichtNummer = 1 Then
                                tWall = .Geom_WandSandwich.WandSchichten(0)
                            ElseIf cur_pnt.SchichtNummer = 3 Then
                                tWall = .Geom_WandSandwich.WandSchichten(2)
                            End If
                    End Select

                    Dim newPosit As New PointF(0, 0)
                    newPosit.X = CSng(ptMouseCurrent.X / lScale - sizMouseDelta.Width)
                    newPosit.Y = CSng(ptMouseCurrent.Y / lScale - sizMouseDelta.Height)

                    ' Same clamping as for anchors, against the wall or the sandwich layer the
                    ' load belongs to.
                    If newPosit.X > tWall.BauteilLaenge Then
                        newPosit.X = tWall.BauteilLaenge
                    End If
                    If newPosit.X < 0 Then
                        newPosit.X = 0
                    End If

                    g.TranslateTransform(ptNull_TOP_Wand.X, ptNull_TOP_Wand.Y)
                    g.ScaleTransform(1, -1)
                    If cur_pnt.IsValid(newPosit) Then
                        ' Num is one-based here, as it is for anchors, hence the index Num - 1.
                        tWall.Punktlasten(cur_pnt.Num - 1).dX = newPosit.X
                        FireSelectedGraphicsChanged(cur_pnt)
                    End If
                End If

                ' bMoving is cleared only when a drag was in progress.
                bMoving = False
            End If
        End With

        ptMouseMoveBegin = PointF.Empty

        ' Some changes need a recalculation of the anchor positions
        If MyDataBox.LocalPosition.InputData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.automatisch Then
            ' In automatisch mode the anchor positions are recomputed from the changed data before
            ' the main calculation runs.
            MyDataBox.Calculation.CalculateAnchorPositions_AutoMode()
        End If

        ' Recalcultion is necessary
        MyDataBox.Calculation.Calculate()

        ' Add the eventhandlers to receive changes from the textboxes
        MyDataBox.LocalPosition.InputData.AddEventHandlers()

        ' Asks for a repaint of the control that raised the event.
        FireInvalidateDrawingSurface(sender)

    End Sub


    ''' <summary>
    ''' Routes a press to the handler for the view. Top uses the wall hit test, Front sets the front
    ''' scale and reuses the inherited MouseDown_TOP, and Right and Iso ignore presses.
    ''' </summary>
    Public Overrides Sub MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        'Select Case the new wand elemnts
        '#####################################################################
        Dim elemType As cInputData.enElementTyp = MyDataBox.LocalPosition.InputData.ElementTyp
        Select Case ViewType

            Case enViewType.Top
                MouseDown_TOP_Wall(elemType, sender, e)

            Case enViewType.Front
                ' SetScale runs first for the front view; its return value is not used.
                SetScale(elemType, enViewType.Front)
                MouseDown_TOP(elemType, sender, e)

            Case enViewType.Right

            Case enViewType.Iso

            Case Else
                Exit Sub
        End Select

    End Sub

    ''' <summary>
    ''' Mirrors MouseDown: Top ends drags with MouseUp_TOP_Wall, Front with the inherited
    ''' MouseUp_TOP, and the other views do nothing.
    ''' </summary>
    Public Overrides Sub MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        'Select Case the new wand elemnts
        '#####################################################################
        Dim elemType As cInputData.enElementTyp = MyDataBox.LocalPosition.InputData.ElementTyp
        Select Case ViewType

            Case enViewType.Top
                MouseUp_TOP_Wall(elemType, sender, e)

            Case enViewType.Front
                MouseUp_TOP(elemType, sender, e)

            Case enViewType.Right

            Case enViewType.Iso

            Case Else
                Exit Sub
        End Select

    End Sub

End Class
