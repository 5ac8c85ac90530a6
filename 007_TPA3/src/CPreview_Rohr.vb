''' <summary>
''' Renders a pipe in top, front and right preview views and lets the user drag anchors and point
''' loads along the pipe in the top view. SetScale computes the factor s that fits the pipe into the
''' preview area, and each Draw_ method multiplies model lengths by s after moving the origin
''' (Draw_TOP computes it itself; the other views get it from SetNullPt). Draw_TOP and Draw_FRONT
''' save the unflipped origin in gs for dimension lines and the y-flipped origin in gsNull; each
''' symbol restores and re-saves gsNull before translating, so one symbol's offset does not carry
''' into the next. Centre of gravity, anchors, hangers and ropes are drawn only while
''' Results.IsValid. During a drag Draw_TOP_Moving paints a gray ghost at the mouse, and MouseUp_TOP
''' turns the mouse position back into model units, stores the new dX, recalculates and requests a
''' redraw.
''' </summary>
Public Class cPreview_Rohr
    Inherits cPreview_PlatteStd


    ''' <summary>
    ''' Fits the pipe's length × outer-diameter box into previewArea after removing BBoxMargin and,
    ''' if dimension lines are visible, DimLinesGap from every side. The smaller of the two ratios
    ''' is used so both extents fit. Example: area 400×300, BBoxMargin 10, gap 20 gives 340×240;
    ''' length 1000 and diameter 200 give min(240/200, 340/1000) = 0.34.
    ''' </summary>
    Protected Overrides Function SetScale(ByVal elemType As cInputData.enElementTyp) As Single
        Dim inpData As cInputData = MyDataBox.LocalPosition.InputData
        Dim DimMargin As Integer
        With inpData.Geom_Rohr
            Dim DeltaY As Single = .DurchmesserAussen
            Dim DeltaX As Single = .BauteilLaenge

            ' A zero length or diameter would divide by zero, so that case sets s to 0 instead.
            If Not (DeltaY = 0) And Not (DeltaX = 0) Then
                If cDimensionLine.Visible = True Then
                    DimMargin = cDimensionLine.DimLinesGap
                Else
                    DimMargin = 0
                End If

                Dim PageSize As SizeF = New SizeF()
                PageSize.Height = previewArea.Height - (2 * BBoxMargin) - (2 * DimMargin)
                PageSize.Width = previewArea.Width - (2 * BBoxMargin) - (2 * DimMargin)
                s = Math.Min(PageSize.Height / DeltaY, PageSize.Width / DeltaX)
                ' A preview area smaller than the margins yields a negative size and ratio;
                ' clamping to 0 keeps the factor non-negative.
                If s < 0 Then s = 0
            Else
                s = 0
            End If
            ' In the zero-extent branch DimMargin still holds its default 0, so the stored margin
            ' is 0 there.
            DimensionLinesMargin = DimMargin
        End With
        Return s
    End Function


    ''' <summary>
    ''' Chooses the extents per view and hands them to CalculateScale: top and front show length by
    ''' outer diameter, the right view is the circular cross-section, so both extents are the outer
    ''' diameter. A view type not listed leaves both at 0.
    ''' </summary>
    Protected Overrides Function SetScale(ByVal elemType As cInputData.enElementTyp, ByVal viewType As enViewType) As Single
        Dim inpData As cInputData = MyDataBox.LocalPosition.InputData
        With inpData.Geom_Rohr

            Dim DeltaY As Single
            Dim DeltaX As Single

            Select Case viewType
                Case cPreviewBase.enViewType.Top
                    DeltaY = .DurchmesserAussen
                    DeltaX = .BauteilLaenge
                Case cPreviewBase.enViewType.Front
                    DeltaY = .DurchmesserAussen
                    DeltaX = .BauteilLaenge
                Case cPreviewBase.enViewType.Right
                    DeltaY = .DurchmesserAussen
                    DeltaX = .DurchmesserAussen
            End Select

            Return CalculateScale(DeltaY, DeltaX, inpData.Geom_Rohr, viewType)
        End With
    End Function


    ''' <summary>
    ''' Draws the pipe from above as a shaded rectangle with dashed bore lines, then point loads,
    ''' result-dependent symbols and dimension lines. Every model length is multiplied by s.
    ''' </summary>
    Protected Overrides Sub Draw_TOP(ByVal elemType As cInputData.enElementTyp)
        Dim inpData As cInputData = MyDataBox.LocalPosition.InputData
        With inpData
            With inpData.Geom_Rohr
                g.ResetTransform()
                Dim da As Single = .DurchmesserAussen
                Dim l As Single = .BauteilLaenge

                'Do translations for TOP View
                Dim NullPt As PointF = New PointF(PreviewAreaOffset.X, PreviewAreaOffset.Y)
                ' Centres the pipe horizontally: with area width 400, l 1000 and s 0.34 the origin
                ' sits 200 − 170 = 30 px right of the area offset. The Y term puts the origin on
                ' the pipe's bottom edge, the base for the upward-flipped drawing below.
                NullPt.X += previewArea.Width / 2 - l * s / 2
                NullPt.Y += previewArea.Height / 2 + da * s / 2
                g.TranslateTransform(NullPt.X, NullPt.Y)

                '############################################################################################################
                'Draw default element
                gs = g.Save

                Dim pts(0) As PointF
                pts(0).X = 0
                pts(0).Y = 0
                ' Converts the model origin (0,0) from page to world coordinates and reports it
                ' through FireNullChanged_TOP_Platte.
                TransformPoints(g, Drawing2D.CoordinateSpace.Page, Drawing2D.CoordinateSpace.World, pts)
                FireNullChanged_TOP_Platte(pts(0))

                ' Flipping y makes positive model y run upward from the bottom edge; gsNull keeps
                ' this flipped origin for every symbol drawn below.
                g.ScaleTransform(1, -1)
                gsNull = g.Save()


                'Draw pipe
                Dim r1 As RectangleF = New RectangleF(0, 0, l * s, da * s)

                'Draw gradient fill

                Dim r2 As RectangleF
                Dim lgBrush As Drawing2D.LinearGradientBrush
                Dim colorDk As Color = Color.FromArgb(110, 110, 100)

                ' The upper half fades from white at the centre line to dark at the top edge, and
                ' the lower half from dark at the bottom edge to white at the centre line, so the
                ' pipe looks round.
                r2 = New RectangleF(0, da / 2 * s, l * s, da / 2 * s)
                lgBrush = New Drawing2D.LinearGradientBrush(r2, Color.White, colorDk, 90)
                g.FillRectangle(lgBrush, r2)
                ' Each brush is disposed right after its fill, since a new one is built for the
                ' other half.
                lgBrush.Dispose()

                r2 = New RectangleF(0, 0, l * s, da / 2 * s)
                lgBrush = New Drawing2D.LinearGradientBrush(r2, colorDk, Color.White, 90)
                ' TileFlipXY mirrors the gradient outside its rectangle instead of restarting it.
                lgBrush.WrapMode = Drawing2D.WrapMode.TileFlipXY
                g.FillRectangle(lgBrush, r2)
                lgBrush.Dispose()

                g.DrawRectangle(penLine, r1.X, r1.Y, r1.Width, r1.Height)

                'Draw turning axe
                Dim DashValues As Single() = New Single(3) {8, 4, 8, 4}
                Dim dPen As Pen = New Pen(Color.Black)
                dPen.DashPattern = DashValues

                ptStart.X = 0
                ' The two dashed lines sit one wall thickness, (outer − inner)/2, in from each
                ' edge and mark the bore. Example: outer 200, inner 180 gives lines at 10·s and
                ' 190·s.
                ptStart.Y = (.DurchmesserAussen - .DurchmesserInnen) / 2 * s
                ptEnd.X = l * s
                ptEnd.Y = ptStart.Y
                g.DrawLine(dPen, ptStart, ptEnd)

                ptStart.X = 0
                ptStart.Y = .DurchmesserAussen * s - (.DurchmesserAussen - .DurchmesserInnen) / 2 * s
                ptEnd.X = l * s
                ptEnd.Y = ptStart.Y
                g.DrawLine(dPen, ptStart, ptEnd)
                dPen.Dispose()

                'draw point loads
                If ViewType = enViewType.Top Then
                    With inpData.GetCurrentGeometry.Punktlasten
                        For i As Integer = 0 To .Count - 1
                            g.Restore(gsNull)
                            gsNull = g.Save
                            g.TranslateTransform(.Item(i).dX * s, .Item(i).dY * s)
                            cGraphSymbol_PointLoad.penAxe = New Pen(Color.Green)
                            cGraphSymbol_PointLoad.penSymbol = New Pen(Color.DarkGreen)
                            cGraphSymbol_PointLoad.brushSymbol = New SolidBrush(Color.Green)

                            cGraphSymbol_PointLoad.Draw(i)
                            ' The selection marker appears only for the selected load and only
                            ' while the "tpGewicht" section is active.
                            If i = .SelectedIndex AndAlso DataSectionName = "tpGewicht" Then
                                cGraphSymbol_ItemSelection.Draw(New SizeF(cGraphSymbol_PointLoad.AxeLenght, cGraphSymbol_PointLoad.AxeLenght))
                            End If
                        Next
                    End With
                End If

                ' The symbols in this block come from the calculation results and are skipped
                ' while Results.IsValid is false.
                If MyDataBox.LocalPosition.Results.IsValid Then

                    If ViewType = enViewType.Top Then
                        ' The hanger symbol follows GehaengeTyp: Traverse or DoppelTraverse each
                        ' get their own symbol, other types get none. Ropes are drawn in the top
                        ' view whatever the hanger type.
                        If inpData.GehaengeTyp = cInputData.enGehaengeTyp.Traverse Then
                            g.Restore(gsNull)
                            gsNull = g.Save
                            cGraphSymbol_Traverse.Draw(s, cPreviewBase.enViewType.Top)

                        ElseIf inpData.GehaengeTyp = cInputData.enGehaengeTyp.DoppelTraverse Then
                            g.Restore(gsNull)
                            gsNull = g.Save

                            cGraphSymbol_DoppelTraverse.Draw(s)
                        End If
                    End If

                    If ViewType = enViewType.Top Then
                        g.Restore(gsNull)
                        gsNull = g.Save
                        cGraphSymbol_Seilen.Draw(s)
                    End If


                    '############################################################################################################
                    'Draw Heaviness Center
                    With MyDataBox.LocalPosition.Results

                        g.Restore(gsNull)
                        gsNull = g.Save
                        ' The centre of gravity is placed at Schwerpunkt X and Y, scaled by s, in
                        ' the flipped frame.
                        g.TranslateTransform(.Schwerpunkt.X * s, .Schwerpunkt.Y * s)

                        ' The label goes to the upper right only for Rohr_ImScheitel with exactly
                        ' two anchors; in every other case it goes to the lower left.
                        If MyDataBox.LocalPosition.InputData.AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.Rohr_ImScheitel Then
                            If MyDataBox.LocalPosition.InputData.AnkerAnzahl = 2 Then
                                cGraphSymbol_HeavinessCenter.DescriptionAligment = cGraphSymbol_HeavinessCenter.enDescriptionAligment.RightTop
                            Else
                                cGraphSymbol_HeavinessCenter.DescriptionAligment = cGraphSymbol_HeavinessCenter.enDescriptionAligment.LeftBottom
                            End If
                        Else
                            cGraphSymbol_HeavinessCenter.DescriptionAligment = cGraphSymbol_HeavinessCenter.enDescriptionAligment.LeftBottom
                        End If

                        cGraphSymbol_HeavinessCenter.Draw(0)

                    End With




                    ' Anchors are skipped when every anchor lies at (0,0); with an empty AnkerLage
                    ' the loop never runs, the flag stays True and nothing is drawn.
                    Dim SkipAnkerDraw As Boolean = True

                    For i As Integer = 0 To inpData.AnkerLage.Count - 1
                        If inpData.AnkerLage(i).dX <> 0 OrElse inpData.AnkerLage(i).dY <> 0 Then
                            SkipAnkerDraw = False 'not all anchors are at position (0/0)
                            Exit For
                        End If
                    Next

                    If Not SkipAnkerDraw Then
                        Select Case ViewType
                            ' Each anchor is translated to its own dX, dY and drawn blue when
                            ' Valid and red otherwise. The pens are reset each time for the same
                            ' reason as for point loads.
                            Case enViewType.Top
                                'Draw each point
                                With inpData
                                    For i As Integer = 0 To .AnkerLage.Count - 1
                                        g.Restore(gsNull)
                                        gsNull = g.Save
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

                                        ' Only in manual arrangement mode, and only while the
                                        ' "tpAnkerAnordnung" section is active, is the selected
                                        ' anchor marked.
                                        If MyDataBox.LocalPosition.InputData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.manuell Then
                                            If i = MyDataBox.LocalPosition.InputData.AnkerLage.SelectedIndex AndAlso DataSectionName = "tpAnkerAnordnung" Then
                                                cGraphSymbol_ItemSelection.Draw(New SizeF(cGraphSymbol_Anchor.AxeLenght, cGraphSymbol_Anchor.AxeLenght))
                                            End If
                                        End If

                                    Next

                                End With
                            Case enViewType.Front

                                ' This branch draws only anchor 0, and only for Rohr_ImKaempfer;
                                ' its height is fixed at half the outer diameter rather than its
                                ' dY.
                                If inpData.AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.Rohr_ImKaempfer Then
                                    'A5 is hidden -> show only first two values
                                    With inpData
                                        For i As Integer = 0 To .AnkerLage.Count - 1
                                            If i = 0 Then
                                                g.Restore(gsNull)
                                                gsNull = g.Save
                                                g.TranslateTransform(.AnkerLage(i).dX * s, CSng(.Geom_Rohr.DurchmesserAussen / 2) * s)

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

                                                If MyDataBox.LocalPosition.InputData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.manuell Then
                                                    If i = MyDataBox.LocalPosition.InputData.AnkerLage.SelectedIndex AndAlso DataSectionName = "tpAnkerAnordnung" Then
                                                        cGraphSymbol_ItemSelection.Draw(New SizeF(cGraphSymbol_Anchor.AxeLenght, cGraphSymbol_Anchor.AxeLenght))
                                                    End If
                                                End If
                                            End If
                                        Next
                                    End With
                                End If


                        End Select

                    End If


                End If

                ' Dimension lines restore gs, the unflipped frame whose origin is the pipe's
                ' bottom-left corner, so positive y points down, away from the pipe.
                If cDimensionLine.Visible Then

                    With MyDataBox.LocalPosition.InputData


                        'Draw Bauteillänge
                        g.Restore(gs)
                        gs = g.Save
                        g.TranslateTransform(0, cDimensionLine.DimLinesGap)
                        ' A zero length or diameter skips its dimension line.
                        If Not l = 0 Then cDimensionLine.Draw(l, " L ")

                        'Draw Bauteildurchmesser
                        g.Restore(gs)
                        gs = g.Save
                        ' Rotating by −90° turns local x upward along the left edge; the negative
                        ' y translation then moves the line one gap to the left of the pipe.
                        g.RotateTransform(-90)
                        g.TranslateTransform(0, -cDimensionLine.DimLinesGap)
                        If Not da = 0 Then cDimensionLine.Draw(da, " da ")

                        ' Anchor dimensions are drawn only for one or two anchors; any other count
                        ' leaves just L and da.
                        If .AnkerAnzahl = 2 Then

                            If inpData.AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.Rohr_ImScheitel Then


                                ' Chained dimensions one row further out: start to A1x, A1x to
                                ' A2x, A2x to end, which add up to l. Example: l 1000, A1x 200,
                                ' A2x 800 gives 200, 600 and 200.
                                If Not l = 0 Then
                                    'Draw A1x
                                    g.Restore(gs)
                                    gs = g.Save
                                    g.TranslateTransform(0, 2 * cDimensionLine.DimLinesGap)
                                    cDimensionLine.Draw(.AnkerLage(0).dX, " <A1x ")

                                    'A1x<>A2x
                                    g.Restore(gs)
                                    gs = g.Save
                                    g.TranslateTransform(.AnkerLage(0).dX * s, 2 * cDimensionLine.DimLinesGap)
                                    cDimensionLine.Draw(.AnkerLage(1).dX - .AnkerLage(0).dX, " A1x<>A2x ")

                                    'A2x
                                    g.Restore(gs)
                                    gs = g.Save
                                    g.TranslateTransform(.AnkerLage(1).dX * s, 2 * cDimensionLine.DimLinesGap)
                                    cDimensionLine.Draw(l - .AnkerLage(1).dX, " A2x> ")

                                End If

                            Else
                                ' With Rohr_ImKaempfer only anchor 0 splits the length, into dX
                                ' and l − dX.
                                If inpData.AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.Rohr_ImKaempfer Then
                                    If Not l = 0 Then
                                        'Draw A1x
                                        g.Restore(gs)
                                        gs = g.Save
                                        g.TranslateTransform(0, 2 * cDimensionLine.DimLinesGap)
                                        cDimensionLine.Draw(.AnkerLage(0).dX, " <A1x ")


                                        g.Restore(gs)
                                        gs = g.Save
                                        g.TranslateTransform(.AnkerLage(0).dX * s, 2 * cDimensionLine.DimLinesGap)
                                        cDimensionLine.Draw(l - .AnkerLage(0).dX, " A1x> ")

                                    End If

                                End If
                            End If


                            ' For Rohr_ImScheitel the diameter is split at anchor 0's dY, two gaps
                            ' left of the pipe. Example: da 200, dY 80 gives 80 and 120.
                            If inpData.AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.Rohr_ImScheitel Then

                                'Draw A1y
                                If Not da = 0 Then
                                    g.Restore(gs)
                                    gs = g.Save
                                    g.RotateTransform(-90)
                                    g.TranslateTransform(0, -2 * cDimensionLine.DimLinesGap)
                                    cDimensionLine.Draw(.AnkerLage(0).dY, " <A1y ")

                                    g.Restore(gs)
                                    gs = g.Save
                                    g.RotateTransform(-90)
                                    g.TranslateTransform(.AnkerLage(0).dY * s, -2 * cDimensionLine.DimLinesGap)
                                    cDimensionLine.Draw(da - .AnkerLage(0).dY, " A1y> ")

                                End If

                            ElseIf inpData.AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.Rohr_ImKaempfer Then
                                'A5 is hidden -> show only first two values
                            End If

                        End If

                        'Draw linetype A1 
                        If .AnkerAnzahl = 1 Then


                            If Not l = 0 Then
                                'Draw A1x
                                g.Restore(gs)
                                gs = g.Save
                                g.TranslateTransform(0, 2 * cDimensionLine.DimLinesGap)
                                cDimensionLine.Draw(.AnkerLage(0).dX, " <A1x ")

                                g.Restore(gs)
                                gs = g.Save
                                g.TranslateTransform(.AnkerLage(0).dX * s, 2 * cDimensionLine.DimLinesGap)
                                cDimensionLine.Draw(l - .AnkerLage(0).dX, " A1x> ")
                            End If

                            If Not da = 0 Then
                                'Draw A1y
                                g.Restore(gs)
                                gs = g.Save
                                g.RotateTransform(-90)
                                g.TranslateTransform(0, -2 * cDimensionLine.DimLinesGap)
                                cDimensionLine.Draw(.AnkerLage(0).dY, " <A1y ")

                                g.Restore(gs)
                                gs = g.Save
                                g.RotateTransform(-90)
                                g.TranslateTransform(.AnkerLage(0).dY * s, -2 * cDimensionLine.DimLinesGap)
                                cDimensionLine.Draw(da - .AnkerLage(0).dY, " A1y> ")
                            End If
                        End If

                    End With
                End If

            End With

            ' Leaves the transform clean for whatever is drawn next.
            g.ResetTransform()
        End With
    End Sub

    ''' <summary>
    ''' Front view: same shaded rectangle and bore lines as the top view, but the origin comes from
    ''' SetNullPt and the anchors and hanger are drawn by DrawAnker and DrawGehaenge. The local di
    ''' holds the outer diameter.
    ''' </summary>
    Protected Overrides Sub Draw_FRONT(ByVal elemType As cInputData.enElementTyp)
        Dim inpData As cInputData = MyDataBox.LocalPosition.InputData
        With inpData
            With inpData.Geom_Rohr
                g.ResetTransform()
                Dim di As Single = .DurchmesserAussen
                Dim l As Single = .BauteilLaenge

                Dim NullPt As PointF = SetNullPt(inpData.Geom_Rohr, di, l)

                '############################################################################################################
                'Draw default element
                g.Restore(gs)
                gs = g.Save

                Dim pts(0) As PointF
                pts(0).X = 0
                pts(0).Y = 0
                TransformPoints(g, Drawing2D.CoordinateSpace.Page, Drawing2D.CoordinateSpace.World, pts)
                FireNullChanged_TOP_Platte(pts(0))

                ' Same flip as in the top view; gsNull keeps the flipped origin for the symbols.
                g.ScaleTransform(1, -1)
                gsNull = g.Save()


                'Draw pipe
                Dim r1 As RectangleF = New RectangleF(0, 0, l * s, di * s)

                'Draw gradient fill

                Dim r2 As RectangleF
                Dim lgBrush As Drawing2D.LinearGradientBrush
                Dim colorDk As Color = Color.FromArgb(110, 110, 100)

                r2 = New RectangleF(0, di / 2 * s, l * s, di / 2 * s)
                lgBrush = New Drawing2D.LinearGradientBrush(r2, Color.White, colorDk, 90)
                g.FillRectangle(lgBrush, r2)
                lgBrush.Dispose()

                r2 = New RectangleF(0, 0, l * s, di / 2 * s)
                lgBrush = New Drawing2D.LinearGradientBrush(r2, colorDk, Color.White, 90)
                lgBrush.WrapMode = Drawing2D.WrapMode.TileFlipXY
                g.FillRectangle(lgBrush, r2)
                lgBrush.Dispose()

                g.DrawRectangle(penLine, r1.X, r1.Y, r1.Width, r1.Height)

                'Draw turning axe
                Dim DashValues As Single() = New Single(3) {8, 4, 8, 4}
                Dim dPen As Pen = New Pen(Color.Black)
                dPen.DashPattern = DashValues

                ptStart.X = 0
                ptStart.Y = (.DurchmesserAussen - .DurchmesserInnen) / 2 * s
                ptEnd.X = l * s
                ptEnd.Y = ptStart.Y
                g.DrawLine(dPen, ptStart, ptEnd)

                ptStart.X = 0
                ptStart.Y = .DurchmesserAussen * s - (.DurchmesserAussen - .DurchmesserInnen) / 2 * s
                ptEnd.X = l * s
                ptEnd.Y = ptStart.Y
                g.DrawLine(dPen, ptStart, ptEnd)
                dPen.Dispose()

                'draw point loads
                If ViewType = enViewType.Top Then
                    With inpData.GetCurrentGeometry.Punktlasten
                        For i As Integer = 0 To .Count - 1
                            g.Restore(gsNull)
                            gsNull = g.Save
                            g.TranslateTransform(.Item(i).dX * s, .Item(i).dY * s)
                            cGraphSymbol_PointLoad.penAxe = New Pen(Color.Green)
                            cGraphSymbol_PointLoad.penSymbol = New Pen(Color.DarkGreen)
                            cGraphSymbol_PointLoad.brushSymbol = New SolidBrush(Color.Green)

                            cGraphSymbol_PointLoad.Draw(i)
                            If i = .SelectedIndex AndAlso DataSectionName = "tpGewicht" Then
                                cGraphSymbol_ItemSelection.Draw(New SizeF(cGraphSymbol_PointLoad.AxeLenght, cGraphSymbol_PointLoad.AxeLenght))
                            End If
                        Next
                    End With
                End If

                If MyDataBox.LocalPosition.Results.IsValid Then
                    '############################################################################################################
                    'Draw Heaviness Center
                    With MyDataBox.LocalPosition.Results


                        g.Restore(gsNull)
                        gsNull = g.Save
                        g.TranslateTransform(.Schwerpunkt.X * s, .Schwerpunkt.Y * s)

                        If MyDataBox.LocalPosition.InputData.AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.Rohr_ImScheitel Then
                            If MyDataBox.LocalPosition.InputData.AnkerAnzahl = 2 Then
                                cGraphSymbol_HeavinessCenter.DescriptionAligment = cGraphSymbol_HeavinessCenter.enDescriptionAligment.RightTop
                            Else
                                cGraphSymbol_HeavinessCenter.DescriptionAligment = cGraphSymbol_HeavinessCenter.enDescriptionAligment.LeftBottom
                            End If
                        Else
                            cGraphSymbol_HeavinessCenter.DescriptionAligment = cGraphSymbol_HeavinessCenter.enDescriptionAligment.LeftBottom
                        End If


                        cGraphSymbol_HeavinessCenter.Draw(0)
                    End With


                    '******************************************************************************
                    'DRAW ANKER and GEHAENGE
                    DrawAnker(di, enViewType.Front)
                    DrawGehaenge(NullPt, di, l, enViewType.Front)


                End If

                If cDimensionLine.Visible Then

                    With MyDataBox.LocalPosition.InputData


                        'Draw Bauteillänge
                        g.Restore(gs)
                        gs = g.Save
                        g.TranslateTransform(0, cDimensionLine.DimLinesGap)
                        If Not l = 0 Then cDimensionLine.Draw(l, " L ")

                        'Draw Bauteildurchmesser
                        g.Restore(gs)
                        gs = g.Save
                        g.RotateTransform(-90)
                        g.TranslateTransform(0, -cDimensionLine.DimLinesGap)
                        If Not di = 0 Then cDimensionLine.Draw(di, " da ")


                        'Anker
                        If .AnkerAnzahl = 2 Then

                            ' Rohr_ImScheitel gets the same three chained length dimensions as the
                            ' top view.
                            If inpData.AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.Rohr_ImScheitel Then
                                '#AnkerAnordPrinzip ImScheitel Front View

                                If Not l = 0 Then
                                    'Draw A1x
                                    g.Restore(gs)
                                    gs = g.Save
                                    g.TranslateTransform(0, 2 * cDimensionLine.DimLinesGap)
                                    cDimensionLine.Draw(.AnkerLage(0).dX, " <A1x ")

                                    'A1x<>A2x
                                    g.Restore(gs)
                                    gs = g.Save
                                    g.TranslateTransform(.AnkerLage(0).dX * s, 2 * cDimensionLine.DimLinesGap)
                                    cDimensionLine.Draw(.AnkerLage(1).dX - .AnkerLage(0).dX, " A1x<>A2x ")

                                    'A2x
                                    g.Restore(gs)
                                    gs = g.Save
                                    g.TranslateTransform(.AnkerLage(1).dX * s, 2 * cDimensionLine.DimLinesGap)
                                    cDimensionLine.Draw(l - .AnkerLage(1).dX, " A2x> ")
                                End If


                            Else
                                ' With Rohr_ImKaempfer only anchor 0 splits the length.
                                If inpData.AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.Rohr_ImKaempfer Then
                                    '#AnkerAnordPrinzip ImKaempfer Front View

                                    If Not l = 0 Then
                                        'Draw A1x

                                        g.Restore(gs)
                                        gs = g.Save
                                        g.TranslateTransform(0, 2 * cDimensionLine.DimLinesGap)
                                        cDimensionLine.Draw(.AnkerLage(0).dX, " <A1x ")

                                        'only A1x>
                                        g.Restore(gs)
                                        gs = g.Save
                                        g.TranslateTransform(.AnkerLage(0).dX * cPreviewBase.s, 2 * cDimensionLine.DimLinesGap)
                                        cDimensionLine.Draw(l - .AnkerLage(0).dX, " A1x> ")
                                    End If
                                End If
                            End If


                            ' In this view Rohr_ImScheitel gets no vertical anchor dimension;
                            ' Rohr_ImKaempfer splits the height at anchor 0's dZ, two gaps to the
                            ' left. Example: di 200, dZ 50 gives 50 and 150.
                            If inpData.AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.Rohr_ImScheitel Then

                            ElseIf inpData.AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.Rohr_ImKaempfer Then
                                '#AnkerAnordPrinzip ImKaempfer Front View

                                If Not di = 0 Then

                                    'Draw A1z
                                    g.Restore(gs)
                                    gs = g.Save
                                    g.RotateTransform(-90)
                                    g.TranslateTransform(0, -2 * cDimensionLine.DimLinesGap)
                                    cDimensionLine.Draw(.AnkerLage(0).dZ, " <A1z ")

                                    g.Restore(gs)
                                    gs = g.Save
                                    g.RotateTransform(-90)
                                    g.TranslateTransform(.AnkerLage(0).dZ * s, -2 * cDimensionLine.DimLinesGap)
                                    cDimensionLine.Draw(di - .AnkerLage(0).dZ, " A1z> ")

                                End If
                            End If
                        End If

                        'Draw linetype A1 
                        If .AnkerAnzahl = 1 Then


                            If Not l = 0 Then
                                'Draw A1x
                                g.Restore(gs)
                                gs = g.Save
                                g.TranslateTransform(0, 2 * cDimensionLine.DimLinesGap)
                                cDimensionLine.Draw(.AnkerLage(0).dX, " <A1x ")

                                g.Restore(gs)
                                gs = g.Save
                                g.TranslateTransform(.AnkerLage(0).dX * s, 2 * cDimensionLine.DimLinesGap)
                                cDimensionLine.Draw(l - .AnkerLage(0).dX, " A1x> ")
                            End If

                        End If

                    End With
                End If

            End With

            g.ResetTransform()
        End With
    End Sub

    ''' <summary>
    ''' Right view: the cross-section is drawn as two concentric circles. Setting l to the outer
    ''' diameter makes the bounding box square, so FillEllipse gives a circle.
    ''' </summary>
    Protected Overrides Sub Draw_RIGHT(ByVal elemType As cInputData.enElementTyp)
        Dim inpData As cInputData = MyDataBox.LocalPosition.InputData
        With inpData.Geom_Rohr
            g.ResetTransform()
            Dim di As Single = .DurchmesserAussen
            Dim l As Single = di

            Dim NullPt As PointF = SetNullPt(inpData.Geom_Rohr, di, l)

            '############################################################################################################
            'Draw default element


            Dim r1 As RectangleF = New RectangleF(0, 0, l * s, di * s)

            g.FillEllipse(brushFilling, r1)

            g.DrawEllipse(penLine, r1.X, r1.Y, r1.Width, r1.Height)

            'from here on, everything is translated
            g.TranslateTransform((.DurchmesserAussen - .DurchmesserInnen) / 2 * s, (.DurchmesserAussen - .DurchmesserInnen) / 2 * s)


            Dim r2 As RectangleF
            r2 = New RectangleF(0, 0, .DurchmesserInnen * s, .DurchmesserInnen * s)

            ' Filling the bore white leaves only the wall shaded.
            g.FillEllipse(Brushes.White, r2)

            g.DrawEllipse(penLine, r2.X, r2.Y, r2.Width, r2.Height)


            If MyDataBox.LocalPosition.Results.IsValid Then
                '############################################################################################################
                'Draw Heaviness Center
                With MyDataBox.LocalPosition.Results

                    g.Restore(gsNull)
                    gsNull = g.Save
                    ' Horizontal position comes from Schwerpunkt.Y; vertical is measured back from
                    ' the outer diameter, (di − Z)·s. Example: di 200 and Z 50 give 150·s.
                    g.TranslateTransform(.Schwerpunkt.Y * s, (di - .Schwerpunkt.Z) * s)

                    cGraphSymbol_HeavinessCenter.Draw(-1)
                End With


                '############################################################################################################
                'draw anchors
                DrawAnker(di, enViewType.Right)

                '############################################################################################################
                'draw gehaenge
                DrawGehaenge(NullPt, di, l, enViewType.Right)


            End If

            If cDimensionLine.Visible Then

                With MyDataBox.LocalPosition.InputData


                    'Draw Bauteildurchmesser
                    g.Restore(gs)
                    gs = g.Save
                    g.RotateTransform(-90)
                    g.TranslateTransform(0, -cDimensionLine.DimLinesGap)
                    If Not l = 0 Then
                        If Not di = 0 Then cDimensionLine.Draw(di, " da ")
                    End If

                    g.DrawLine(penDimLine, 0, 0, 0, inpData.Geom_Rohr.DurchmesserAussen / 2 * s + cDimensionLine.DimLinesGap)
                    g.DrawLine(penDimLine, inpData.Geom_Rohr.DurchmesserAussen * s, 0, inpData.Geom_Rohr.DurchmesserAussen * s, inpData.Geom_Rohr.DurchmesserAussen / 2 * s + cDimensionLine.DimLinesGap)

                    g.Restore(gs)
                    gs = g.Save
                    g.RotateTransform(-90)
                    ' The inner-diameter dimension sits on the opposite side, one gap past the
                    ' outer diameter; it is shifted by the wall thickness so its ends line up with
                    ' the bore.
                    g.TranslateTransform(0, inpData.Geom_Rohr.DurchmesserAussen * s + cDimensionLine.DimLinesGap)
                    g.TranslateTransform((inpData.Geom_Rohr.DurchmesserAussen - inpData.Geom_Rohr.DurchmesserInnen) / 2 * s, 0)
                    If Not l = 0 Then
                        If Not inpData.Geom_Rohr.DurchmesserInnen = 0 Then cDimensionLine.Draw(inpData.Geom_Rohr.DurchmesserInnen, " di ")
                    End If

                    ' These extension lines point back toward the circle, hence the negative
                    ' lengths.
                    g.DrawLine(penLine, 0, 0, 0, -inpData.Geom_Rohr.DurchmesserAussen / 2 * s - cDimensionLine.DimLinesGap)
                    g.DrawLine(penLine, inpData.Geom_Rohr.DurchmesserInnen * s, 0, inpData.Geom_Rohr.DurchmesserInnen * s, -inpData.Geom_Rohr.DurchmesserAussen / 2 * s - cDimensionLine.DimLinesGap)

                    'Anker
                    If .AnkerAnzahl = 2 Then
                        'A1y<>A2y
                        If inpData.AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.Rohr_ImScheitel Then

                            ' Rohr_ImScheitel splits the width at anchor 0's dY; since l equals
                            ' the outer diameter here, the second part runs to the far side.
                            If Not l = 0 Then
                                'Draw A1y
                                g.Restore(gs)
                                gs = g.Save
                                g.TranslateTransform(0, 1 * cDimensionLine.DimLinesGap)
                                cDimensionLine.Draw(.AnkerLage(0).dY, " <A1y ")

                                g.Restore(gs)
                                gs = g.Save
                                g.TranslateTransform(.AnkerLage(0).dY * s, 1 * cDimensionLine.DimLinesGap)
                                cDimensionLine.Draw(l - .AnkerLage(0).dY, " A1y> ")
                            End If

                        ElseIf inpData.AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.Rohr_ImKaempfer Then
                            ' Rohr_ImKaempfer gets a single dimension across the full diameter,
                            ' labelled for both anchors.
                            If Not l = 0 Then
                                'Draw A1y
                                g.Restore(gs)
                                gs = g.Save
                                g.TranslateTransform(0, 1 * cDimensionLine.DimLinesGap)
                                cDimensionLine.Draw(l, " A1y<>A2y ")
                            End If
                        End If

                        '##############################################
                        'A1z
                        If inpData.AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.Rohr_ImScheitel Then

                        ElseIf inpData.AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.Rohr_ImKaempfer Then
                            ' Rohr_ImKaempfer also splits the height at anchor 0's dZ, two gaps
                            ' out.
                            If Not l = 0 Then
                                'Draw A1z
                                g.Restore(gs)
                                gs = g.Save
                                g.RotateTransform(-90)
                                g.TranslateTransform(0, -2 * cDimensionLine.DimLinesGap)
                                cDimensionLine.Draw(.AnkerLage(0).dZ, " <A1z ")

                                g.Restore(gs)
                                gs = g.Save
                                g.RotateTransform(-90)
                                g.TranslateTransform(.AnkerLage(0).dZ * s, -2 * cDimensionLine.DimLinesGap)
                                cDimensionLine.Draw(l - .AnkerLage(0).dZ, " A1z> ")
                            End If
                        End If
                    End If

                    'Draw linetype A1 
                    If .AnkerAnzahl = 1 Then


                        If Not l = 0 Then
                            'Draw A1y
                            g.Restore(gs)
                            gs = g.Save
                            g.TranslateTransform(0, cDimensionLine.DimLinesGap)
                            cDimensionLine.Draw(.AnkerLage(0).dY, " <A1y ")

                            g.Restore(gs)
                            gs = g.Save
                            g.TranslateTransform(.AnkerLage(0).dY * s, cDimensionLine.DimLinesGap)
                            cDimensionLine.Draw(l - .AnkerLage(0).dY, " A1y> ")
                        End If
                    End If

                End With
            End If

        End With

        g.ResetTransform()
    End Sub


    ''' <summary>
    ''' Applies a finished drag in the top view. The early exit comes before RemoveEventHandlers, so
    ''' AddEventHandlers below is reached only after a matching removal; the writes to the input
    ''' data run with the handlers detached.
    ''' </summary>
    Protected Overloads Overrides Sub MouseUp_TOP(ByVal elemType As cInputData.enElementTyp, ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        'Reset the MouseDown
        If objSelectedGraphics Is Nothing Then Exit Sub

        MyDataBox.LocalPosition.InputData.RemoveEventHandlers()

        With MyDataBox.LocalPosition.InputData
            Dim trans As cGeometrie_PlatteStandard = .Geom_Rohr


            'onMove
            If bMoving Then

                'Get current scale factor
                Dim currScale As Single = s

                'Anchor

                If TypeOf objSelectedGraphics Is cAnchor Then
                    Dim currPt As cAnchor = objSelectedGraphics

                    '1. set mouse coord as new graphics coordinates
                    Dim newDrawingCoord As New PointF(0, 0)
                    ' Mouse position to model units: divide by the factor, then subtract the grab
                    ' offset sizMouseDelta. Example: X 170 at factor 0.34 gives 500; with an
                    ' offset of 20 the new X is 480.
                    newDrawingCoord.X = ptMouseCurrent.X / currScale - sizMouseDelta.Width
                    newDrawingCoord.Y = ptMouseCurrent.Y / currScale - sizMouseDelta.Height

                    'limit x-coord
                    With trans
                        ' X is clamped to 0..BauteilLaenge. The new Y is never used, since the
                        ' anchor keeps its dY, so anchors move only along the pipe.
                        If newDrawingCoord.X > .BauteilLaenge Then newDrawingCoord.X = .BauteilLaenge
                        If newDrawingCoord.X < 0 Then newDrawingCoord.X = 0
                    End With

                    'set position
                    g.TranslateTransform(ptNull_TOP_Platte.X, ptNull_TOP_Platte.Y)
                    g.ScaleTransform(1, -1)

                    'get new data
                    Dim newAnchor As cAnchor = Nothing
                    ' Copies the anchor with only dX replaced and dZ passed as 0. The candidate
                    ' must pass ValidateCoordQuarter and IsValid, otherwise nothing is stored,
                    ' though the calculation below still runs.
                    newAnchor = New cAnchor(currPt.Num, newDrawingCoord.X, currPt.dY, 0, currPt.Randabstand, currPt.Valid, currPt.ParentPosition)

                    If newAnchor.ValidateCoordQuarter(New PointF(newAnchor.dX, newAnchor.dY)) Then

                        If newAnchor.IsValid() Then
                            'accept new position
                            If .AnkerSymetrie = cInputData.enAnkerSymetrie.Voll Then
                                'set symetric values
                                .AnkerLage(currPt.Num - 1).dX = newAnchor.dX


                                Dim delta(1) As Single
                                delta(0) = .AnkerLage(currPt.Num - 1).dX - newAnchor.dX
                                delta(1) = .AnkerLage(currPt.Num - 1).dY - newAnchor.dY
                                If delta(0) < 0.01 AndAlso delta(1) < 0.01 Then FireSelectedGraphicsChanged(currPt)

                            ' Manual mode, free symmetry, four anchors and a Traverse hanger write
                            ' through the dX property.
                            ElseIf .AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.manuell AndAlso .AnkerSymetrie = cInputData.enAnkerSymetrie.Frei _
                                AndAlso .AnkerAnzahl = 4 AndAlso .GehaengeTyp = cInputData.enGehaengeTyp.Traverse Then
                                'Q(5894): fix für Frei_Traverse und Frei_Maulschaekel

                                .AnkerLage(currPt.Num - 1).dX = newAnchor.dX
                                FireSelectedGraphicsChanged(currPt)

                            Else
                                'set normal values
                                .AnkerLage(currPt.Num - 1)._dX = newAnchor.dX
                                FireSelectedGraphicsChanged(currPt)
                            End If

                        End If

                    End If

                    'PointLoad-----------
                ElseIf TypeOf objSelectedGraphics Is cPointLoad Then
                    Dim currPt As cPointLoad = objSelectedGraphics

                    '1. set mouse coord as new graphics coordinates
                    Dim newDrawingCoord As New PointF(0, 0)
                    newDrawingCoord.X = ptMouseCurrent.X / currScale - sizMouseDelta.Width
                    newDrawingCoord.Y = ptMouseCurrent.Y / currScale - sizMouseDelta.Height

                    'limit x-coord
                    With trans
                        If newDrawingCoord.X > .BauteilLaenge Then newDrawingCoord.X = .BauteilLaenge
                        If newDrawingCoord.X < 0 Then newDrawingCoord.X = 0
                    End With

                    'set position
                    g.TranslateTransform(ptNull_TOP_Platte.X, ptNull_TOP_Platte.Y)
                    g.ScaleTransform(1, -1)

                    'get new data
                    If currPt.IsValid(newDrawingCoord) Then
                        'accept new position
                        .Geom_Rohr.Punktlasten(currPt.Num - 1).dX = newDrawingCoord.X
                        FireSelectedGraphicsChanged(currPt)
                    End If

                End If

                bMoving = False
            End If

            ' The drag start is cleared whether or not a move took place.
            ptMouseMoveBegin = Nothing

            ' In automatic mode the anchor positions are recomputed before Calculate, so the
            ' calculation uses them.
            If MyDataBox.LocalPosition.InputData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.automatisch Then
                MyDataBox.Calculation.CalculateAnchorPositions_AutoMode()
            End If

            MyDataBox.Calculation.Calculate()

            MyDataBox.LocalPosition.InputData.AddEventHandlers()


            ' Asks for a repaint so the stored positions and new results are drawn.
            FireInvalidateDrawingSurface(sender)
        End With

    End Sub


    ''' <summary>
    ''' Draws the gray ghost of the dragged anchor or point load at the mouse. da here is half the
    ''' outer diameter already multiplied by the factor.
    ''' </summary>
    Protected Overloads Overrides Sub Draw_TOP_Moving(ByVal elemType As cInputData.enElementTyp)
        Dim currScale As Single = s
        Dim penDummy As New Pen(Color.Gray)

        Dim da As Single = MyDataBox.LocalPosition.InputData.Geom_Rohr.DurchmesserAussen / 2 * s

        g.TranslateTransform(ptNull_TOP_Platte.X, ptNull_TOP_Platte.Y)
        g.ScaleTransform(1, -1)

        If TypeOf objSelectedGraphics Is cAnchor Then
            Dim currAnchor As cAnchor = objSelectedGraphics

            'set penLine as dummy for anchor line
            cGraphSymbol_Anchor.penAxe = penDummy
            cGraphSymbol_Anchor.penBasic = penDummy
            cGraphSymbol_Anchor.penSymbol = penDummy
            cGraphSymbol_Anchor.brushSymbol = New SolidBrush(penDummy.Color)

            ' Save and Restore around the translation keep the ghost's offset out of later
            ' drawing.
            Dim state As Object = g.Save()

            ' Horizontal position is the mouse X minus the grab offset, converted back to pixels.
            ' Rohr_ImScheitel puts the ghost at mid-height; otherwise anchor 0 sits on the bottom
            ' edge, anchor 1 on the top edge, and any other index at 0.
            If MyDataBox.LocalPosition.InputData.AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.Rohr_ImScheitel Then
                g.TranslateTransform(ptMouseCurrent.X - sizMouseDelta.Width * currScale, da)


            Else
                Dim currAnchorPosDelta As Single = 0
                If MyDataBox.LocalPosition.InputData.AnkerLage.SelectedIndex = 0 Then
                    currAnchorPosDelta = 0
                ElseIf MyDataBox.LocalPosition.InputData.AnkerLage.SelectedIndex = 1 Then
                    currAnchorPosDelta = MyDataBox.LocalPosition.InputData.Geom_Rohr.DurchmesserAussen * currScale
                End If

                g.TranslateTransform(ptMouseCurrent.X - sizMouseDelta.Width * currScale, currAnchorPosDelta)
            End If

            cGraphSymbol_Anchor.Draw(-1)
            g.Restore(state)


        ElseIf TypeOf objSelectedGraphics Is cPointLoad Then
            Dim currEP As cPointLoad = objSelectedGraphics

            'set penLine as dummy for point load line
            cGraphSymbol_PointLoad.penAxe = penDummy
            cGraphSymbol_PointLoad.penBasic = penDummy
            cGraphSymbol_PointLoad.penSymbol = penDummy
            cGraphSymbol_PointLoad.brushSymbol = New SolidBrush(penDummy.Color)

            Dim state As Object = g.Save()
            ' Point-load ghosts are placed at the pipe's mid-height.
            g.TranslateTransform(ptMouseCurrent.X - sizMouseDelta.Width * currScale, da)
            cGraphSymbol_PointLoad.Draw(-1)
            g.Restore(state)
        End If
        ' Stores the current mouse position for the next move event.
        ptMousePrevious = New PointF(ptMouseCurrent.X, ptMouseCurrent.Y)
    End Sub

End Class
