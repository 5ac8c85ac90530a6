Public Class cPreview_PlatteKasettendecke
    Inherits cPreview_PlattePi

#Region "Drawing & Image functions"

    ''' <summary>
    ''' Draws the plan view. Lengths come from the geometry object and the coffered-slab input data,
    ''' and they are multiplied by s. After the y flip the plate's bottom-left corner is the origin
    ''' and y grows upward, so each load, anchor and result symbol is placed by its model dX/dY
    ''' times s from that origin.
    ''' </summary>
    Protected Overrides Sub Draw_TOP(ByVal elemType As cInputData.enElementTyp)

        ' For every element type other than the coffered slab the method returns before it touches
        ' the Graphics object.
        If elemType <> cInputData.enElementTyp.Platte_Kassettendecke Then
            Exit Sub
        End If

        ' inpDB and inpdata refer to the same input object. geom supplies the overall length bl
        ' and width bw, while the rib layout is read from Geom_PlatteKasettendecke of the same
        ' input.
        Dim inpDB As cInputData = MyDataBox.LocalPosition.InputData
        Dim geom As IGeometryBasics = GetGeometryObj(elemType)

        Dim inpdata As cInputData = inpDB


        ' Starts from the identity transform so that the centring offsets below are not stacked
        ' onto a transform left behind by an earlier view.
        g.ResetTransform()

        Dim bw As Single = geom.BauteilBreite
        Dim bl As Single = geom.BauteilLaenge

        ' The X shift puts the left plate edge so that the scaled plate sits centred in
        ' previewArea. For an area 400 px wide and bl*s = 300, the edge lands 50 px in from the
        ' area's left plus the offset. The Y shift uses half the height plus half the scaled
        ' width, which places the origin at the plate's bottom edge on screen.
        Dim ptOffset As PointF = New PointF(PreviewAreaOffset.X, PreviewAreaOffset.Y)

        ' shift for base coordinates system left bottom
        ptOffset.X += (previewArea.Width / 2 - bl * s / 2)

        ' CAUTION: this is very important because: 1. uses of WORLD MATRIX make diagonal calculus of cross lines very difficult, 
        ' 2. Transform from BASE Coord to SCREEN Coord. isn't done by world matrix but only by mathematically functions, because
        ' there is no world matrix operation (doch!?) that reflect the y-axe of a drawing.
        ptOffset.Y += (previewArea.Height / 2 + bw * s / 2)
        ' gs keeps this unflipped y-down state at the plate corner, and all dimension lines later
        ' restore to it. They are therefore drawn without the mirroring that is applied next.
        g.TranslateTransform(ptOffset.X, ptOffset.Y)
        gs = g.Save()

        ' introduce the global ZERO Point of the Plate (=bottom,left corner) --> ptNULL for transfer of local to global position
        Dim pt() As PointF = {New PointF(0, 0)}
        ' The corner is converted to page coordinates before the y flip is applied, so the
        ' reported zero point is not affected by the mirroring.
        TransformPoints(g, Drawing2D.CoordinateSpace.Page, Drawing2D.CoordinateSpace.World, pt)
        FireNullChanged_TOP_Platte(pt(0))

        ' Mirrors y so that positive y runs up the screen, matching dY values that grow from the
        ' bottom edge. gsNull stores this flipped origin and is the restore point for rib lines,
        ' loads, anchors and results.
        g.ScaleTransform(1, -1)
        gsNull = g.Save()

        ' Draw Plate Grundkörper
        Dim rect As New RectangleF(0, 0, bl * s, bw * s)
        ' Because y is flipped, the rectangle from (0,0) with height bw*s extends upward from the
        ' origin and covers the whole plate. It is filled first and then outlined.
        g.FillRectangle(brushFilling, rect)
        g.DrawRectangle(penLine, rect.X, rect.Y, rect.Width, rect.Height)

        ' Clears any clip region so that the axis lines, which reach 0.75 DimLinesGap past the
        ' outline, are drawn in full.
        g.ResetClip()


        ' defining the Points in Absolute World Coord
        Dim rip_pt As PointF
        ' alpha_rip_pt and rip_pt are the two ends of each rib edge line. They are reused for
        ' every line, and only the coordinate that changes is updated each time.
        Dim alpha_rip_pt As PointF

        Dim myPen_vector As Pen


        'Differnz
        Dim SH_achsen As Single = 0
        Dim SH_textfelder As Single = 0

        ' DashPattern entries are multiples of the pen width. The sequence 36 on, 2 off, 1 on, 2
        ' off gives the long dash-dot used for rib centre lines.
        Dim dashVals(3) As Single
        dashVals(0) = 36              'Intervell 
        dashVals(1) = 2               'Linier
        dashVals(2) = 1
        dashVals(3) = 2

        myPen_vector = New Pen(Color.Black)
        myPen_vector.DashPattern = dashVals

        Dim penAxes As Pen

        ' The sequence 8 on, 4 off, repeated, gives even dashes for the rib edge lines drawn with
        ' penAxes.
        dashVals(0) = 8              'Intervell 
        dashVals(1) = 4               'Linier
        dashVals(2) = 8
        dashVals(3) = 4

        penAxes = New Pen(Color.Black)
        penAxes.DashPattern = dashVals


        ' draw Rib
        If elemType = cInputData.enElementTyp.Platte_Kassettendecke Then

            ' Example: BauteilBreite 3000 with three Y axes spaced 1000 apart leaves 3000 - 2 *
            ' 1000 = 1000. The first axis then sits 500 above the bottom edge and the last sits
            ' 500 below the top edge. Only Achse(0) is read, so every gap between axes uses that
            ' same spacing.
            SH_achsen = (inpdata.Geom_PlatteKasettendecke.BauteilBreite - (inpdata.Geom_PlatteKasettendecke.RippenGeometrie_Y.AchsenAnzahl - 1) * inpdata.Geom_PlatteKasettendecke.RippenGeometrie_Y.Achse(0))

            ' horizontal 
            ptStart.X = -cDimensionLine.DimLinesGap * 0.75
            ptStart.Y = SH_achsen / 2 * s
            ptEnd.X = bl * s + cDimensionLine.DimLinesGap * 0.75
            ptEnd.Y = ptStart.Y
            g.DrawLine(myPen_vector, ptStart, ptEnd)

            alpha_rip_pt = New PointF(0, 0)
            rip_pt = New PointF(0, 0)

            ' Each axis gets four edge lines across the full plate length: two at plus and minus
            ' half the top rib width, and two at plus and minus half the bottom rib width. With
            ' RippenBreiteOben 200 and s = 0.1, the top pair sits 10 px on either side of the
            ' axis.
            alpha_rip_pt.X = 0
            alpha_rip_pt.Y = ptStart.Y - ((inpdata.Geom_PlatteKasettendecke.RippenGeometrie_Y.RippenBreiteOben) / 2) * s
            rip_pt.X = bl * s
            rip_pt.Y = alpha_rip_pt.Y
            g.DrawLine(penAxes, alpha_rip_pt, rip_pt)
            alpha_rip_pt.Y = ptStart.Y + ((inpdata.Geom_PlatteKasettendecke.RippenGeometrie_Y.RippenBreiteOben) / 2) * s
            rip_pt.Y = alpha_rip_pt.Y
            g.DrawLine(penAxes, alpha_rip_pt, rip_pt)

            alpha_rip_pt.Y = ptStart.Y - ((inpdata.Geom_PlatteKasettendecke.RippenGeometrie_Y.RippenBreiteUnten) / 2) * s
            rip_pt.Y = alpha_rip_pt.Y
            g.DrawLine(penAxes, alpha_rip_pt, rip_pt)
            alpha_rip_pt.Y = ptStart.Y + ((inpdata.Geom_PlatteKasettendecke.RippenGeometrie_Y.RippenBreiteUnten) / 2) * s
            rip_pt.Y = alpha_rip_pt.Y
            g.DrawLine(penAxes, alpha_rip_pt, rip_pt)


            'draw KassettenDecken
            For i = 1 To inpdata.Geom_PlatteKasettendecke.RippenGeometrie_Y.AchsenAnzahl - 1
                ptStart.Y += inpdata.Geom_PlatteKasettendecke.RippenGeometrie_Y.Achse(0) * s
                ptEnd.Y = ptStart.Y
                'Linie oben
                g.DrawLine(myPen_vector, ptStart, ptEnd)

                alpha_rip_pt.Y = ptStart.Y - ((inpdata.Geom_PlatteKasettendecke.RippenGeometrie_Y.RippenBreiteOben) / 2) * s
                rip_pt.Y = alpha_rip_pt.Y
                g.DrawLine(penAxes, alpha_rip_pt, rip_pt)
                alpha_rip_pt.Y = ptStart.Y + ((inpdata.Geom_PlatteKasettendecke.RippenGeometrie_Y.RippenBreiteOben) / 2) * s
                rip_pt.Y = alpha_rip_pt.Y
                g.DrawLine(penAxes, alpha_rip_pt, rip_pt)

                alpha_rip_pt.Y = ptStart.Y - ((inpdata.Geom_PlatteKasettendecke.RippenGeometrie_Y.RippenBreiteUnten) / 2) * s
                rip_pt.Y = alpha_rip_pt.Y
                g.DrawLine(penAxes, alpha_rip_pt, rip_pt)
                alpha_rip_pt.Y = ptStart.Y + ((inpdata.Geom_PlatteKasettendecke.RippenGeometrie_Y.RippenBreiteUnten) / 2) * s
                rip_pt.Y = alpha_rip_pt.Y
                g.DrawLine(penAxes, alpha_rip_pt, rip_pt)
            Next

            ' vertical gelb
            SH_textfelder = (inpdata.Geom_PlatteKasettendecke.BauteilLaenge - (inpdata.Geom_PlatteKasettendecke.RippenGeometrie_X.AchsenAnzahl - 1) * inpdata.Geom_PlatteKasettendecke.RippenGeometrie_X.Achse(0))

            ' The vertical axis line runs from 0.75 DimLinesGap below the plate to the same
            ' distance above it, again as a fixed screen overhang.
            ptStart.X = SH_textfelder / 2 * s
            ptStart.Y = -cDimensionLine.DimLinesGap * 0.75
            ptEnd.X = ptStart.X
            ptEnd.Y = bw * s + cDimensionLine.DimLinesGap * 0.75
            g.DrawLine(myPen_vector, ptStart, ptEnd)

            ' alpha_rip_pt.Y and rip_pt.Y are set once here to span the plate width from 0 to
            ' bw*s. Every following vertical edge line only moves X.
            alpha_rip_pt.X = ptStart.X - ((inpdata.Geom_PlatteKasettendecke.RippenGeometrie_X.RippenBreiteOben) / 2) * s
            alpha_rip_pt.Y = 0
            rip_pt.X = alpha_rip_pt.X
            rip_pt.Y = bw * s
            g.DrawLine(penAxes, alpha_rip_pt, rip_pt)

            alpha_rip_pt.X = ptStart.X + ((inpdata.Geom_PlatteKasettendecke.RippenGeometrie_X.RippenBreiteOben) / 2) * s
            rip_pt.X = alpha_rip_pt.X
            g.DrawLine(penAxes, alpha_rip_pt, rip_pt)

            alpha_rip_pt.X = ptStart.X - ((inpdata.Geom_PlatteKasettendecke.RippenGeometrie_X.RippenBreiteUnten) / 2) * s
            rip_pt.X = alpha_rip_pt.X
            g.DrawLine(penAxes, alpha_rip_pt, rip_pt)
            alpha_rip_pt.X = ptStart.X + ((inpdata.Geom_PlatteKasettendecke.RippenGeometrie_X.RippenBreiteUnten) / 2) * s
            rip_pt.X = alpha_rip_pt.X
            g.DrawLine(penAxes, alpha_rip_pt, rip_pt)

            'draw KassettenDecken
            For i = 1 To inpdata.Geom_PlatteKasettendecke.RippenGeometrie_X.AchsenAnzahl - 1
                ptStart.X += inpdata.Geom_PlatteKasettendecke.RippenGeometrie_X.Achse(0) * s
                ptEnd.X = ptStart.X


                g.DrawLine(myPen_vector, ptStart, ptEnd)

                alpha_rip_pt.X = ptStart.X - ((inpdata.Geom_PlatteKasettendecke.RippenGeometrie_X.RippenBreiteOben) / 2) * s
                rip_pt.X = alpha_rip_pt.X
                g.DrawLine(penAxes, alpha_rip_pt, rip_pt)
                alpha_rip_pt.X = ptStart.X + ((inpdata.Geom_PlatteKasettendecke.RippenGeometrie_X.RippenBreiteOben) / 2) * s
                rip_pt.X = alpha_rip_pt.X
                g.DrawLine(penAxes, alpha_rip_pt, rip_pt)

                alpha_rip_pt.X = ptStart.X - ((inpdata.Geom_PlatteKasettendecke.RippenGeometrie_X.RippenBreiteUnten) / 2) * s
                rip_pt.X = alpha_rip_pt.X
                g.DrawLine(penAxes, alpha_rip_pt, rip_pt)
                alpha_rip_pt.X = ptStart.X + ((inpdata.Geom_PlatteKasettendecke.RippenGeometrie_X.RippenBreiteUnten) / 2) * s
                rip_pt.X = alpha_rip_pt.X
                g.DrawLine(penAxes, alpha_rip_pt, rip_pt)
            Next

            ' end of RippenSymbol drawing
        End If



        myPen_vector.DashStyle = Drawing2D.DashStyle.Solid

        penAxes.DashStyle = Drawing2D.DashStyle.Solid
        myPen_vector.Dispose()
        penAxes.Dispose()

        ' draw Punkt-Lasten 
        Dim pLastenListe As cPointLoadList = inpDB.GetCurrentGeometry.Punktlasten
        For i = 0 To pLastenListe.Count - 1
            g.Restore(gsNull)
            gsNull = g.Save()

            g.TranslateTransform(pLastenListe(i).dX * s, pLastenListe(i).dY * s)

            cGraphSymbol_PointLoad.penAxe = New Pen(Color.Green)
            cGraphSymbol_PointLoad.penSymbol = New Pen(Color.DarkGreen)
            cGraphSymbol_PointLoad.brushSymbol = New SolidBrush(Color.Green)
            ' Don't need any descriptuon for the support 
            If elemType = cInputData.enElementTyp.Stuetze Then
                cGraphSymbol_PointLoad.ShowDescription = False
            End If
            cGraphSymbol_PointLoad.Draw(i)
            ' The selection marker is drawn only for the list's selected entry while the active
            ' data section is "tpGewicht". It is sized to a square whose side is the symbol's axis
            ' length.
            If i = pLastenListe.SelectedIndex AndAlso DataSectionName = "tpGewicht" Then
                cGraphSymbol_ItemSelection.Draw(New SizeF(cGraphSymbol_PointLoad.AxeLenght, cGraphSymbol_PointLoad.AxeLenght))

            End If
        Next
        ' draw Linien-Lasten 
        Dim lLastenListe As cLinearLoadList = inpDB.GetCurrentGeometry.Linienlasten
        For i = 0 To lLastenListe.Count - 1
            g.Restore(gsNull)
            gsNull = g.Save()

            ' A line load is anchored at its start point, so Draw(i) works relative to
            ' StartPt_dX/StartPt_dY times s.
            g.TranslateTransform(lLastenListe(i).StartPt_dX * s, lLastenListe(i).StartPt_dY * s)

            cGraphSymbol_LinearLoad.penAxe = New Pen(Color.Green)
            cGraphSymbol_LinearLoad.penSymbol = New Pen(Color.DarkGreen)
            cGraphSymbol_LinearLoad.brushSymbol = New SolidBrush(Color.LightGreen)
            cGraphSymbol_LinearLoad.Draw(i)

            If i = lLastenListe.SelectedIndex AndAlso DataSectionName = "tpGewicht" Then

                ' When the selected anchor point is 0, the transform is left as it is after the
                ' load was drawn. Any other value resets to the plate origin and moves to the end
                ' point before the marker is drawn.
                If lLastenListe(i).SelectedAnchorPt = 0 Then
                    'Do not show here 
                Else

                    g.Restore(gsNull)
                    gsNull = g.Save()

                    g.TranslateTransform(lLastenListe(i).EndPt_dX * s, lLastenListe(i).EndPt_dY * s)

                End If

                cGraphSymbol_ItemSelection.Draw(New SizeF(cGraphSymbol_LinearLoad.AxeLenght, cGraphSymbol_LinearLoad.AxeLenght))

            End If
        Next

        ' Everything that depends on a computed result is skipped while the results are not valid:
        ' spreader, ropes, centre of gravity, anchors and the anchor circle.
        If MyDataBox.LocalPosition.Results.IsValid Then

            ' draw Traverse(Spreader)
            If inpDB.GehaengeTyp = cInputData.enGehaengeTyp.Traverse Then
                g.Restore(gsNull)
                gsNull = g.Save()
                cGraphSymbol_Traverse.Draw(s, enViewType.Top)
            ElseIf inpDB.GehaengeTyp = cInputData.enGehaengeTyp.DoppelTraverse Then
                g.Restore(gsNull)
                gsNull = g.Save()
                cGraphSymbol_DoppelTraverse.Draw(s)
            End If

            ' draw ropes in global position (main zero point)
            g.Restore(gsNull)
            gsNull = g.Save()
            cGraphSymbol_Seilen.Draw(s)


            ' draw heaviness center
            Dim res As cResults = MyDataBox.LocalPosition.Results

            g.Restore(gsNull)
            gsNull = g.Save()

            ' The centre of gravity is placed at Schwerpunkt X and Y times s from the plate
            ' corner, and its symbol is drawn there.
            g.TranslateTransform(res.Schwerpunkt.X * s, res.Schwerpunkt.Y * s)
            If elemType = cInputData.enElementTyp.Stuetze Then
                ' For a column with anchors arranged in the head, the description is moved to the
                ' lower left. Otherwise the symbol keeps its current alignment.
                If inpDB.AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.Stuetze_ImKopf Then

                    cGraphSymbol_HeavinessCenter.DescriptionAligment = cGraphSymbol_HeavinessCenter.enDescriptionAligment.LeftBottom

                End If
            End If
            cGraphSymbol_HeavinessCenter.Draw(0)

            ' Draw Anchors
            res = Nothing

            ' ZeroInZG stays True only when every anchor has dX and dY equal to 0, and an empty
            ' anchor list also counts. In that case neither the anchor symbols nor the radius
            ' circle are drawn.
            Dim ZeroInZG As Boolean = True
            For c = 0 To inpDB.AnkerLage.Count - 1

                If inpDB.AnkerLage(c).dX <> 0 OrElse inpDB.AnkerLage(c).dY <> 0 Then
                    ZeroInZG = False
                    Exit For
                End If
            Next

            If ZeroInZG = False Then

                ' draw Anchor symbols
                For i = 0 To inpDB.AnkerLage.Count - 1
                    g.Restore(gsNull)
                    gsNull = g.Save()

                    ' Each anchor is drawn at its own dX/dY from the plate origin, in blue when
                    ' Valid is set and in red otherwise.
                    g.TranslateTransform(inpDB.AnkerLage(i).dX * s, inpDB.AnkerLage(i).dY * s)

                    If inpDB.AnkerLage(i).Valid Then
                        cGraphSymbol_Anchor.penAxe = New Pen(Color.Blue)
                        cGraphSymbol_Anchor.penSymbol = New Pen(Color.Blue)
                        cGraphSymbol_Anchor.brushSymbol = New SolidBrush(Color.Blue)
                    Else
                        cGraphSymbol_Anchor.penAxe = New Pen(Color.Red)
                        cGraphSymbol_Anchor.penSymbol = New Pen(Color.Red)
                        cGraphSymbol_Anchor.brushSymbol = New SolidBrush(Color.Red)
                    End If
                    cGraphSymbol_Anchor.Draw(i)

                    Dim pp As cInputData = MyDataBox.LocalPosition.InputData
                    ' The anchor selection marker appears only in manual arrangement mode, for the
                    ' selected anchor, and only while the "tpAnkerAnordnung" section is active.
                    If pp.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.manuell AndAlso i = pp.AnkerLage.SelectedIndex Then
                        If DataSectionName = "tpAnkerAnordnung" Then
                            cGraphSymbol_ItemSelection.Draw(New SizeF(cGraphSymbol_Anchor.AxeLenght, cGraphSymbol_Anchor.AxeLenght))

                        End If
                    End If
                Next
                Dim ra As Single
                ra = MyDataBox.LocalPosition.Results.AnkerAnordnungsRadius


                With MyDataBox.LocalPosition.Results
                    If MyDataBox.LocalPosition.InputData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.automatisch Then
                        ' The dotted circle is drawn only in automatic mode with exactly three
                        ' anchors. DrawEllipse takes a bounding box, so the origin moves to the
                        ' centre of gravity minus the radius. With ra 1500 and s = 0.1, the box is
                        ' 300 by 300 px and starts 150 px from the centre on both axes.
                        If MyDataBox.LocalPosition.InputData.AnkerLage.Count() = 3 Then
                            g.Restore(gsNull)
                            gsNull = g.Save()
                            g.TranslateTransform((.Schwerpunkt.X - .AnkerAnordnungsRadius) * s, (.Schwerpunkt.Y - .AnkerAnordnungsRadius) * s)

                            ' The pattern 1 on, 6 off gives a sparse dotted line for the circle.
                            dashVals(0) = 1              'Intervell 
                            dashVals(1) = 6               'Linier
                            dashVals(2) = 1
                            dashVals(3) = 6

                            Dim zirklepen As Pen = New Pen(Color.DimGray)
                            zirklepen.DashPattern = dashVals
                            ' Anti-aliasing is switched on only for the circle and set back to
                            ' Default straight afterwards, so later lines keep the default
                            ' smoothing.
                            g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
                            g.DrawEllipse(zirklepen, New RectangleF(0, 0, (ra * s * 2), (ra * s * 2)))
                            zirklepen.Dispose()
                            g.SmoothingMode = Drawing2D.SmoothingMode.Default
                        End If
                    End If
                End With

            End If
        End If ' valid


        '------------------------------------------------------------

        If cDimensionLine.Visible Then
            ' Dimension lines restore gs, the unflipped state at the plate corner, so +DimLinesGap
            ' places the length chain below the plate. Draw receives model lengths, while every
            ' translation uses the length times s.
            Dim pp As cInputData = MyDataBox.LocalPosition.InputData

            g.Restore(gs)
            gs = g.Save()
            g.TranslateTransform(0, cDimensionLine.DimLinesGap)
            'ybereinander
            If bl <> 0 Then

                cDimensionLine.Draw(bl, " L ")

            End If


            g.Restore(gs)
            gs = g.Save()
            ' Rotating by -90 degrees makes the drawing x axis point up the screen and the y axis
            ' point right. The negative y offset therefore puts the width dimension to the left of
            ' the plate.
            g.RotateTransform(-90)
            g.TranslateTransform(0, -cDimensionLine.DimLinesGap)
            If bw <> 0 Then
                cDimensionLine.Draw(bw, " B ")
            End If


            ' Beginn diverse dimensions above(-1 * DimLinesGap - DimLinesGap)
            If pp.AnkerAnzahl = 4 Then
                If bl <> 0 Then
                    g.Restore(gs)
                    gs = g.Save()
                    g.TranslateTransform(0, cDimensionLine.DimLinesGap * 2)
                    cDimensionLine.Draw(pp.AnkerLage(0).dX, " <A1x ")
                    g.Restore(gs)
                    gs = g.Save()
                    g.TranslateTransform(pp.AnkerLage(0).dX * s, cDimensionLine.DimLinesGap * 2)
                    cDimensionLine.Draw(pp.AnkerLage(1).dX - pp.AnkerLage(0).dX, " A1x<>A2x ")

                    g.Restore(gs)
                    gs = g.Save()
                    g.TranslateTransform(pp.AnkerLage(1).dX * s, cDimensionLine.DimLinesGap * 2)
                    cDimensionLine.Draw(bl - pp.AnkerLage(1).dX, " A2x> ")
                End If
                ' The width chain for the anchors uses anchors 0 and 2 and sits two gaps to the
                ' left of the plate, in the rotated frame.
                If bw <> 0 Then
                    g.Restore(gs)
                    gs = g.Save()
                    g.RotateTransform(-90)
                    g.TranslateTransform(0, -cDimensionLine.DimLinesGap * 2)
                    cDimensionLine.Draw(pp.AnkerLage(0).dY, " <A1y ")
                    g.Restore(gs)
                    gs = g.Save()
                    g.RotateTransform(-90)
                    g.TranslateTransform(pp.AnkerLage(0).dY * s, -cDimensionLine.DimLinesGap * 2)
                    cDimensionLine.Draw(pp.AnkerLage(2).dY - pp.AnkerLage(0).dY, " A1y<>A3y ")

                    g.Restore(gs)
                    gs = g.Save()
                    g.RotateTransform(-90)
                    g.TranslateTransform(pp.AnkerLage(2).dY * s, -cDimensionLine.DimLinesGap * 2)
                    cDimensionLine.Draw(bw - pp.AnkerLage(2).dY, " A3y> ")
                End If
            End If

            ' The Y-rib chain goes to the right of the plate: after the rotation, y offset bl*s +
            ' gap moves it past the right edge. It runs through the margin, AchsenAnzahl - 1
            ' spacings and the margin again, which for the earlier example is 500, 1000, 1000,
            ' 500. Zero values are not drawn, but the origin still advances.
            If elemType = cInputData.enElementTyp.Platte_Kassettendecke Then
                ' untereinander oben rechts der Figur (bohrungen)

                g.Restore(gs)
                gs = g.Save()
                g.RotateTransform(-90)
                g.TranslateTransform(0, bl * s + cDimensionLine.DimLinesGap)
                If SH_achsen / 2 <> 0 Then
                    cDimensionLine.Draw(SH_achsen / 2, "")
                End If
                g.TranslateTransform(SH_achsen / 2 * s, 0)
                For i = 0 To inpdata.Geom_PlatteKasettendecke.RippenGeometrie_Y.AchsenAnzahl - 2
                    If inpdata.Geom_PlatteKasettendecke.RippenGeometrie_Y.Achse(0) <> 0 Then
                        cDimensionLine.Draw(inpdata.Geom_PlatteKasettendecke.RippenGeometrie_Y.Achse(0), " ay ")
                    End If
                    g.TranslateTransform(inpdata.Geom_PlatteKasettendecke.RippenGeometrie_Y.Achse(0) * s, 0)
                Next
                If SH_achsen / 2 <> 0 Then
                    cDimensionLine.Draw(SH_achsen / 2, "")
                End If


                ' In the unflipped gs frame, negative y goes up the screen, so bw*s + gap places
                ' the X-rib chain just above the top edge of the plate.
                g.Restore(gs)
                gs = g.Save()
                g.TranslateTransform(0, -bw * s - cDimensionLine.DimLinesGap)
                If SH_textfelder / 2 <> 0 Then
                    cDimensionLine.Draw(SH_textfelder / 2, "")
                End If
                g.TranslateTransform(SH_textfelder / 2 * s, 0)
                For i = 0 To inpdata.Geom_PlatteKasettendecke.RippenGeometrie_X.AchsenAnzahl - 2
                    If inpdata.Geom_PlatteKasettendecke.RippenGeometrie_X.Achse(0) <> 0 Then
                        cDimensionLine.Draw(inpdata.Geom_PlatteKasettendecke.RippenGeometrie_X.Achse(0), " ax ")
                    End If
                    g.TranslateTransform(inpdata.Geom_PlatteKasettendecke.RippenGeometrie_X.Achse(0) * s, 0)
                Next
                If SH_textfelder / 2 <> 0 Then
                    cDimensionLine.Draw(SH_textfelder / 2, "")
                End If
            End If

        End If


        ' The transform is reset so that the next drawing call does not inherit the plate offset
        ' or the rotation.
        inpdata = Nothing
        g.ResetTransform()

    End Sub

    ''' <summary>
    ''' Draws the side view across the plate width. The horizontal extent is BauteilBreite, the Y
    ''' ribs are shown in cross-section as trapezoids, and the X-rib height is shown as a rectangle
    ''' that spans the whole width.
    ''' </summary>
    Protected Overrides Sub Draw_RIGHT(ByVal elemType As cInputData.enElementTyp)

        If elemType <> cInputData.enElementTyp.Platte_Kassettendecke Then
            Exit Sub
        End If

        Dim InpDB As cInputData = MyDataBox.LocalPosition.InputData
        Dim PlatteKD As cRippenDecke = InpDB.Geom_PlatteKasettendecke
        g.ResetTransform()
        Dim BauteilHoehe As Single = PlatteKD.PlattenDicke
        Dim BauteilLaenge As Single = PlatteKD.BauteilBreite
        Dim RippenHoehe As Single = 0
        If elemType = cInputData.enElementTyp.Platte_Kassettendecke Then
            ' H is the slab thickness plus the deeper of the two rib heights. For example, 200 +
            ' max(400, 300) gives 600.
            RippenHoehe = Math.Max(PlatteKD.RippenGeometrie_Y.RippenHoehe, PlatteKD.RippenGeometrie_X.RippenHoehe)
        Else
            RippenHoehe = PlatteKD.RippenGeometrie_Y.RippenHoehe
        End If


        Dim H As Single = PlatteKD.PlattenDicke + RippenHoehe
        ' SetNullPt receives the total height and the horizontal extent. The point it returns is
        ' passed on to DrawGehaenge further down.
        Dim pt As PointF = SetNullPt(PlatteKD, H, BauteilLaenge)


        ' draw Rib
        ' draw Rib symbol
        If elemType = cInputData.enElementTyp.Platte_Kassettendecke Then

            ' The band is offset by the difference between the maximum rib height and the X rib
            ' height. With 400 and 300, it starts 100 units in, is 300 units deep, and ends at the
            ' full rib depth.
            g.TranslateTransform(0, (RippenHoehe - PlatteKD.RippenGeometrie_X.RippenHoehe) * s)

            Dim rect As New RectangleF(0, 0, BauteilLaenge * s, PlatteKD.RippenGeometrie_X.RippenHoehe * s)
            g.DrawRectangle(penLine, rect.X, rect.Y, rect.Width, rect.Height)

        End If



        ' All follwing Transformations/Translations go from "Nullpunkt" (Ileftbottom position of the OBJECT)
        '-----------------------------------------------------------------------------
        g.Restore(gsNull)
        gsNull = g.Save()
        ' After this shift, y = 0 lies H*s from the saved origin. The outline uses negative y, so
        ' the slab thickness and rib depth are measured back toward that origin.
        g.TranslateTransform(0, H * s)


        ' draw Rib symbol
        ' draw Rib
        Dim ribbPoints = New List(Of PointF)
        ' The outline starts at the slab's left edge and rises through the slab thickness before
        ' the ribs are added.
        ribbPoints.Add(New PointF(0, 0))
        ribbPoints.Add(New PointF(0, -BauteilHoehe * s))

        ' Alle Werte stehen absolut im s-Massstab
        Dim alphaBreite As Single = PlatteKD.BauteilBreite - (PlatteKD.RippenGeometrie_Y.Achse(0) * (PlatteKD.RippenGeometrie_Y.AchsenAnzahl - 1))  ' zB. 2560
        ' With RippenBreiteOben 230 and RippenBreiteUnten 480, X1 = 1280 - 115 and X2 = 1280 -
        ' 240. These are the left corners of the first rib at the slab face and at the rib tip.
        Dim X1 As Single = (alphaBreite / 2) - (PlatteKD.RippenGeometrie_Y.RippenBreiteOben / 2) ' Zb. 1165
        Dim X2 As Single = (alphaBreite / 2) - ((PlatteKD.RippenGeometrie_Y.RippenBreiteUnten) / 2) ' zB 1040

        ' Each rib adds four corners: top-left, bottom-left, bottom-right and top-right, each
        ' shifted by i spacings. Because the points walk from left to right, the closed outline
        ' does not cross itself.
        For i = 0 To PlatteKD.RippenGeometrie_Y.AchsenAnzahl - 1
            'zeichne die Rippe
            'Oberen Kante zu obersten Kante der Rippen
            'x + Div_innere_Lage (der abstand zwischen den Rippen)
            ribbPoints.Add(New PointF(X1 * s + PlatteKD.RippenGeometrie_Y.Achse(0) * s * i, -BauteilHoehe * s))
            ribbPoints.Add(New PointF(X2 * s + PlatteKD.RippenGeometrie_Y.Achse(0) * s * i, -(BauteilHoehe + PlatteKD.RippenGeometrie_Y.RippenHoehe) * s))
            ribbPoints.Add(New PointF(X2 * s + ((PlatteKD.RippenGeometrie_Y.RippenBreiteUnten) * s) + PlatteKD.RippenGeometrie_Y.Achse(0) * s * i, -(BauteilHoehe + PlatteKD.RippenGeometrie_Y.RippenHoehe) * s))
            ribbPoints.Add(New PointF(X1 * s + ((PlatteKD.RippenGeometrie_Y.RippenBreiteOben) * s) + PlatteKD.RippenGeometrie_Y.Achse(0) * s * i, -BauteilHoehe * s))
        Next
        'Gezeichnet sind die unteren und die oberen Linien
        'Dazu zeichne ich die Verbidungslinien
        ribbPoints.Add(New PointF(BauteilLaenge * s, -BauteilHoehe * s))

        ' These points close the outline down the right edge and back along the base to the
        ' starting point.
        ribbPoints.Add(New PointF(BauteilLaenge * s, 0))

        ribbPoints.Add(New PointF(0, 0))  ' damit der Namen der Kurven in der Hoehen sicht erscheint


        'Zeichnen des objectes. Hier ist die ganze Figur zu Punkten zusammengefasst
        ribbPoints.Reverse()


        ' Reversing the list only changes the direction in which the outline is traced. The shape
        ' that is filled and outlined stays the same.
        Dim aparts() As PointF = ribbPoints.ToArray


        ' GraphicsPath needs one type byte per point, and every point is a straight Line segment.
        ' Reversing a list of identical bytes leaves it unchanged.
        Dim types As New List(Of Byte)
        For i = 0 To ribbPoints.Count - 1
            types.Add(Drawing2D.PathPointType.Line)
        Next
        types.Reverse()
        Dim types2() As Byte = types.ToArray
        Dim RibbsGraphicsPath As New Drawing2D.GraphicsPath(aparts, types2)
        g.FillPath(brushFilling, RibbsGraphicsPath)
        g.DrawPath(penLine, RibbsGraphicsPath)


        ' Draw axe dimensionline

        'Neue Pen erstellen und einstellen, sowie die Punkte sezten
        Dim myPen_vector As Pen


        'Differnz


        Dim dashVals(3) As Single
        dashVals(0) = 36              'Intervell 
        dashVals(1) = 2               'Linier
        dashVals(2) = 1
        dashVals(3) = 2

        myPen_vector = New Pen(Color.Black)
        myPen_vector.DashPattern = dashVals

        ' The centre lines sit at alphaBreite/2 plus i spacings, so they pass through the middle
        ' of each trapezoid. They extend 0.75 DimLinesGap past the base and past the rib tips.
        For i = 0 To PlatteKD.RippenGeometrie_Y.AchsenAnzahl - 1
            ptStart.X = (alphaBreite / 2 + PlatteKD.RippenGeometrie_Y.Achse(0) * i) * s
            ptStart.Y = cDimensionLine.DimLinesGap * 0.75
            ptEnd.X = ptStart.X
            ptEnd.Y = -(BauteilHoehe + PlatteKD.RippenGeometrie_Y.RippenHoehe) * s - cDimensionLine.DimLinesGap * 0.75
            g.DrawLine(myPen_vector, ptStart, ptEnd)
        Next
        myPen_vector.Dispose()
        RibbsGraphicsPath.Dispose()


        'Einstellung einer neuen Pen
        Dim brushEmpty As New SolidBrush(Color.White)

        ' The pattern 4 on, 2 off is used for openings that end before the plate length.
        dashVals(0) = 4              'Intervell 
        dashVals(1) = 2               'Linier
        dashVals(2) = 4
        dashVals(3) = 2
        ' Diverse Aussparungen am Seitenflaecheteil (Hier(show detaile wird nichts gezeichnet)
        For i = 0 To PlatteKD.Aussparungen.Count - 1

            ' An opening that reaches the plate length (dX + Laenge at or beyond BauteilLaenge) is
            ' drawn solid, otherwise dashed. penLine is shared, so its style is set back to Solid
            ' after each opening.
            If ((PlatteKD.Aussparungen(i).dX + PlatteKD.Aussparungen(i).Laenge) >= PlatteKD.BauteilLaenge) Then
                penLine.DashStyle = Drawing2D.DashStyle.Solid
            Else
                penLine.DashPattern = dashVals
            End If

            ' The opening's edges in this view are at dY and dY + Breite. For example, dY 500 and
            ' Breite 800 with s = 0.1 put them at 50 px and 130 px, each line as long as the slab
            ' thickness.
            ptStart.X = (PlatteKD.Aussparungen(i).dY) * s
            ptStart.Y = 0
            ptEnd.X = ptStart.X
            ptEnd.Y = (BauteilHoehe * s)
            g.DrawLine(penLine, ptStart, ptEnd)

            ptStart.X = (PlatteKD.Aussparungen(i).dY + PlatteKD.Aussparungen(i).Breite) * s
            ptStart.Y = 0
            ptEnd.X = ptStart.X
            ptEnd.Y = (BauteilHoehe * s)
            g.DrawLine(penLine, ptStart, ptEnd)

            penLine.DashStyle = Drawing2D.DashStyle.Solid
        Next
        brushEmpty.Dispose()

        If MyDataBox.LocalPosition.Results.IsValid Then

            With MyDataBox.LocalPosition.Results

                ' draw heaviness centre 
                g.Restore(gsNull)
                gsNull = g.Save()
                ' In this view the centre of gravity is placed horizontally by Schwerpunkt.Y and
                ' vertically at H + Schwerpunkt.Z, measured from the gsNull origin.
                g.TranslateTransform(.Schwerpunkt.Y * s, (H + .Schwerpunkt.Z) * s)
                cGraphSymbol_HeavinessCenter.Draw(-1)

            End With

            ' Anchors and the hanger are drawn by base-class helpers that are given H and the view
            ' type. DrawGehaenge also receives the point that SetNullPt returned.
            DrawAnker(H, enViewType.Right)


            ' draw record elements
            DrawGehaenge(pt, H, BauteilLaenge, cPreviewBase.enViewType.Right)

        End If

        '------------------------------------------------------------------------------------
        'beginn hier der masse der skizze untereinander
        If cDimensionLine.Visible Then

            Dim inpDB2 As cInputData = MyDataBox.LocalPosition.InputData

            ' Beginn aussparungen Dimensionslinien
            Dim aussCount As Single = 0
            Dim distY As Single

            ' Openings with zero length or zero width are skipped entirely, so they neither get a
            ' row nor advance the row counter.
            For i = 0 To PlatteKD.Aussparungen.Count - 1
                If PlatteKD.Aussparungen(i).Laenge = 0 Or PlatteKD.Aussparungen(i).Breite = 0 Then
                    Continue For
                End If

                ' aussCount counts only the drawn openings, so rows stack without gaps at one,
                ' two, three DimLinesGap beyond the slab thickness.
                aussCount += 1
                'obere am rand
                g.Restore(gs)
                gs = g.Save()
                g.TranslateTransform(0, (-BauteilHoehe * s - (cDimensionLine.DimLinesGap * aussCount)))

                If PlatteKD.Aussparungen(i).dY <> 0 Then
                    cDimensionLine.Draw(PlatteKD.Aussparungen(i).dY, " dY" & (i + 1).ToString & " ")
                End If

                g.TranslateTransform(PlatteKD.Aussparungen(i).dY * s, 0)
                If PlatteKD.Aussparungen(i).Breite <> 0 Then
                    cDimensionLine.Draw(PlatteKD.Aussparungen(i).Breite, " B" & (i + 1).ToString & " ")
                End If

                g.TranslateTransform(PlatteKD.Aussparungen(i).Breite * s, 0)
                ' The remaining distance after the opening: width 3000, dY 500 and Breite 800 give
                ' 1700.
                distY = BauteilLaenge - PlatteKD.Aussparungen(i).dY - PlatteKD.Aussparungen(i).Breite

                ' The rest is omitted when it is zero, because the opening reaches the edge. It is
                ' also omitted when it equals the whole width, which only happens when dY + Breite
                ' is 0.
                If distY <> 0 AndAlso distY <> BauteilLaenge Then
                    cDimensionLine.Draw(distY, "")
                End If

            Next
            'Ende hier die aussparungen am oberenrand selber

            'Beginn die gesamte Laenge der Skitze
            g.Restore(gs)
            gs = g.Save()
            ' The rib chain sits one gap out: half margin, the spacings, then half margin. With
            ' 2560 and 1720 this reads 1280, 1720, 1720, 1280.
            g.TranslateTransform(0, cDimensionLine.DimLinesGap)

            If BauteilLaenge <> 0 AndAlso alphaBreite <> 0 Then
                cDimensionLine.Draw(alphaBreite / 2, "")
            End If

            g.TranslateTransform(alphaBreite / 2 * s, 0)
            Dim aText As String = ""

            ' The label depends on the element type: " a " for Platte_Pi, " ay " otherwise.
            If elemType = cInputData.enElementTyp.Platte_Pi Then
                aText = " a "
            Else
                aText = " ay "
            End If

            For i = 0 To PlatteKD.RippenGeometrie_Y.AchsenAnzahl - 2
                If BauteilLaenge <> 0 AndAlso PlatteKD.RippenGeometrie_Y.Achse(0) <> 0 Then
                    cDimensionLine.Draw(PlatteKD.RippenGeometrie_Y.Achse(0), aText)
                End If
                g.TranslateTransform(PlatteKD.RippenGeometrie_Y.Achse(0) * s, 0)
            Next

            If BauteilLaenge <> 0 AndAlso alphaBreite <> 0 Then
                cDimensionLine.Draw(alphaBreite / 2, "")
            End If

            'Hier die gesamte Breite der skitze
            g.Restore(gs)
            gs = g.Save()
            ' The overall width goes one row further out, at two gaps, and only when both the
            ' width and H are nonzero.
            g.TranslateTransform(0, 2 * cDimensionLine.DimLinesGap)
            If BauteilLaenge <> 0 AndAlso H <> 0 Then
                cDimensionLine.Draw(BauteilLaenge, " B ")
            End If

            ' Dimline height  ------------------------------
            'beginn BauteilHoehe
            'untereinand links
            g.Restore(gs)
            gs = g.Save()
            ' The rotated frame places the total-height dimension D on the left-hand side, one gap
            ' out.
            g.RotateTransform(-90)
            g.TranslateTransform(0, -cDimensionLine.DimLinesGap)
            If BauteilLaenge <> 0 AndAlso H <> 0 Then
                cDimensionLine.Draw(H, " D ")
            End If

            ' unter den Dimline for different rips heights
            ''----------------------------------------------------
            'virtual -y axe
            g.Restore(gs)
            gs = g.Save()
            g.RotateTransform(-90)
            ' On the right-hand side, the height is split into the rib-height difference and the
            ' remainder. With Y ribs 400, X ribs 300 and a slab 200, H = 600, which gives 100 then
            ' 500. Nothing is drawn when both rib heights are equal.
            g.TranslateTransform(0, BauteilLaenge * s + cDimensionLine.DimLinesGap)

            Dim Hoehenunterschied As Single = Math.Abs(PlatteKD.RippenGeometrie_X.RippenHoehe - PlatteKD.RippenGeometrie_Y.RippenHoehe)

            If Hoehenunterschied <> 0 Then

                If BauteilLaenge <> 0 AndAlso PlatteKD.RippenGeometrie_Y.RippenHoehe <> 0 Then
                    cDimensionLine.Draw(Hoehenunterschied, "")
                End If
                g.TranslateTransform(Hoehenunterschied * s, 0)
                If BauteilLaenge <> 0 AndAlso H - Hoehenunterschied <> 0 Then
                    cDimensionLine.Draw(H - Hoehenunterschied, "")
                End If
            End If

            ' end difference between y and x-rips
            '----------------------------------------------------

            ' Anker Positions

            If inpDB2.AnkerAnzahl = 4 Then

                'untereinand links
                If BauteilLaenge <> 0 Then
                    ' With four anchors, a row at three gaps measures anchor 0 and anchor 2 along
                    ' dY and the rest of the width. Entries 0 and 2 must therefore exist.
                    g.Restore(gs)
                    gs = g.Save()
                    g.TranslateTransform(0, cDimensionLine.DimLinesGap * 3)
                    cDimensionLine.Draw(inpDB2.AnkerLage(0).dY, " <A1y ")
                    g.Restore(gs)
                    gs = g.Save()
                    g.TranslateTransform(inpDB2.AnkerLage(0).dY * s, cDimensionLine.DimLinesGap * 3)
                    cDimensionLine.Draw(inpDB2.AnkerLage(2).dY - inpDB2.AnkerLage(0).dY, " A1y<>A3y ")

                    g.Restore(gs)
                    gs = g.Save()
                    g.TranslateTransform(inpDB2.AnkerLage(2).dY * s, cDimensionLine.DimLinesGap * 3)
                    cDimensionLine.Draw(BauteilLaenge - inpDB2.AnkerLage(2).dY, " A3y> ")
                End If

            End If

        End If
        ' The transform is reset so that later drawing starts from identity.
        InpDB = Nothing
        g.ResetTransform()

    End Sub

    ''' <summary>
    ''' Draws the front view along the plate length. The horizontal extent is BauteilLaenge, the X
    ''' ribs appear as trapezoids, and the Y-rib height is shown as a band over the whole length.
    ''' </summary>
    Protected Overrides Sub Draw_FRONT(ByVal elemType As cInputData.enElementTyp)

        If elemType <> cInputData.enElementTyp.Platte_Kassettendecke Then
            Exit Sub
        End If

        Dim InpDB As cInputData = MyDataBox.LocalPosition.InputData
        Dim inpdata As cInputData = InpDB
        Dim PlatteKD As cRippenDecke = InpDB.Geom_PlatteKasettendecke
        g.ResetTransform()
        Dim BauteilHoehe As Single = PlatteKD.PlattenDicke
        Dim BauteilLaenge As Single = PlatteKD.BauteilLaenge
        Dim RippenHoehe As Single = 0
        RippenHoehe = Math.Max(PlatteKD.RippenGeometrie_Y.RippenHoehe, PlatteKD.RippenGeometrie_X.RippenHoehe)


        Dim H As Single = PlatteKD.PlattenDicke + RippenHoehe
        Dim pt As PointF = SetNullPt(PlatteKD, H, BauteilLaenge)


        ' The band is offset by the maximum rib height minus the Y rib height, so its far edge
        ' lines up with the full rib depth.
        g.TranslateTransform(0, (RippenHoehe - PlatteKD.RippenGeometrie_Y.RippenHoehe) * s)

        Dim rect As New RectangleF(0, 0, BauteilLaenge * s, PlatteKD.RippenGeometrie_Y.RippenHoehe * s)
        g.DrawRectangle(penLine, rect.X, rect.Y, rect.Width, rect.Height)

        '-----------------------------------------------------------------------------
        g.Restore(gsNull)
        gsNull = g.Save()
        g.TranslateTransform(0, H * s)

        ' draw Rib symbol
        ' draw Rib
        Dim ribbPoints = New List(Of PointF)
        ribbPoints.Add(New PointF(0, 0))
        ribbPoints.Add(New PointF(0, -BauteilHoehe * s))

        ' Alle Werte stehen absolut im s-Massstab
        Dim alphaBreite As Single = PlatteKD.BauteilLaenge - (PlatteKD.RippenGeometrie_X.Achse(0) * (PlatteKD.RippenGeometrie_X.AchsenAnzahl - 1))  ' zB. 2560
        Dim X1 As Single = (alphaBreite / 2) - (PlatteKD.RippenGeometrie_X.RippenBreiteOben / 2) ' Zb. 1165
        Dim X2 As Single = (alphaBreite / 2) - ((PlatteKD.RippenGeometrie_X.RippenBreiteUnten) / 2) ' zB 1040

        For i = 0 To PlatteKD.RippenGeometrie_X.AchsenAnzahl - 1
            'zeichne die Rippe
            'Oberen Kante zu obersten Kante der Rippen
            'x + Div_innere_Lage (der abstand zwischen den Rippen)
            ribbPoints.Add(New PointF(X1 * s + PlatteKD.RippenGeometrie_X.Achse(0) * s * i, -BauteilHoehe * s))
            ribbPoints.Add(New PointF(X2 * s + PlatteKD.RippenGeometrie_X.Achse(0) * s * i, -(BauteilHoehe + PlatteKD.RippenGeometrie_X.RippenHoehe) * s))
            ribbPoints.Add(New PointF(X2 * s + ((PlatteKD.RippenGeometrie_X.RippenBreiteUnten) * s) + PlatteKD.RippenGeometrie_X.Achse(0) * s * i, -(BauteilHoehe + PlatteKD.RippenGeometrie_X.RippenHoehe) * s))
            ribbPoints.Add(New PointF(X1 * s + ((PlatteKD.RippenGeometrie_X.RippenBreiteOben) * s) + PlatteKD.RippenGeometrie_X.Achse(0) * s * i, -BauteilHoehe * s))
        Next
        'Gezeichnet sind die unteren und die oberen Linien
        'Dazu zeichne ich die Verbidungslinien
        ribbPoints.Add(New PointF(BauteilLaenge * s, -BauteilHoehe * s))

        ribbPoints.Add(New PointF(BauteilLaenge * s, 0))

        ribbPoints.Add(New PointF(0, 0))  ' damit der Namen der Kurven in der Hoehen sicht erscheint


        'Zeichnen des objectes. Hier ist die ganze Figur zu Punkten zusammengefasst
        ribbPoints.Reverse()


        Dim aparts() As PointF = ribbPoints.ToArray


        Dim types As New List(Of Byte)
        For i = 0 To ribbPoints.Count - 1
            types.Add(Drawing2D.PathPointType.Line)
        Next
        types.Reverse()
        Dim types2() As Byte = types.ToArray
        Dim RibbsGraphicsPath As New Drawing2D.GraphicsPath(aparts, types2)
        g.FillPath(brushFilling, RibbsGraphicsPath)
        g.DrawPath(penLine, RibbsGraphicsPath)


        ' Draw axe dimensionline

        'Neue Pen erstellen und einstellen, sowie die Punkte sezten
        Dim myPen_vector As Pen


        'Differnz


        Dim dashVals(3) As Single
        dashVals(0) = 36              'Intervell 
        dashVals(1) = 2               'Linier
        dashVals(2) = 1
        dashVals(3) = 2

        myPen_vector = New Pen(Color.Black)
        myPen_vector.DashPattern = dashVals

        For i = 0 To PlatteKD.RippenGeometrie_X.AchsenAnzahl - 1
            ptStart.X = (alphaBreite / 2 + PlatteKD.RippenGeometrie_X.Achse(0) * i) * s
            ptStart.Y = cDimensionLine.DimLinesGap * 0.75
            ptEnd.X = ptStart.X
            ptEnd.Y = -(BauteilHoehe + PlatteKD.RippenGeometrie_X.RippenHoehe) * s - cDimensionLine.DimLinesGap * 0.75
            g.DrawLine(myPen_vector, ptStart, ptEnd)
        Next
        myPen_vector.Dispose()
        RibbsGraphicsPath.Dispose()


        'Einstellung einer neuen Pen
        Dim brushEmpty As New SolidBrush(Color.White)

        dashVals(0) = 4              'Intervell 
        dashVals(1) = 2               'Linier
        dashVals(2) = 4
        dashVals(3) = 2
        ' Diverse Aussparungen am Seitenflaecheteil (Hier(show detaile wird nichts gezeichnet)
        For i = 0 To PlatteKD.Aussparungen.Count - 1
            ' Since PlatteKD was taken from inpdata, the reference test compares the same object.
            ' Openings with dY at or below 0 are drawn solid, all others dashed.
            If PlatteKD Is inpdata.Geom_PlatteKasettendecke Then
                If PlatteKD.Aussparungen(i).dY <= 0 Then
                    penLine.DashStyle = Drawing2D.DashStyle.Solid
                Else
                    penLine.DashPattern = dashVals
                End If
            End If

            ' In this view the opening's edges are at dX and dX + Laenge. The shared penLine is
            ' set back to Solid after each opening.
            ptStart.X = (PlatteKD.Aussparungen(i).dX) * s
            ptStart.Y = 0
            ptEnd.X = ptStart.X
            ptEnd.Y = (BauteilHoehe * s)
            g.DrawLine(penLine, ptStart, ptEnd)

            ptStart.X = (PlatteKD.Aussparungen(i).dX + PlatteKD.Aussparungen(i).Laenge) * s
            ptStart.Y = 0
            ptEnd.X = ptStart.X
            ptEnd.Y = (BauteilHoehe * s)
            g.DrawLine(penLine, ptStart, ptEnd)

            penLine.DashStyle = Drawing2D.DashStyle.Solid
        Next
        brushEmpty.Dispose()

        If MyDataBox.LocalPosition.Results.IsValid Then

            With MyDataBox.LocalPosition.Results

                ' draw heaviness centre 
                g.Restore(gsNull)
                gsNull = g.Save()
                ' The centre of gravity is placed horizontally by Schwerpunkt.X and vertically at
                ' H + Schwerpunkt.Z.
                g.TranslateTransform(.Schwerpunkt.X * s, (H + .Schwerpunkt.Z) * s)
                cGraphSymbol_HeavinessCenter.Draw(-1)

            End With

            DrawAnker(H, enViewType.Front)


            ' draw record elements
            DrawGehaenge(pt, H, BauteilLaenge, cPreviewBase.enViewType.Front)

        End If

        '------------------------------------------------------------------------------------
        'beginn hier der masse der skizze untereinander
        If cDimensionLine.Visible Then

            Dim inpDB2 As cInputData = MyDataBox.LocalPosition.InputData

            ' Beginn aussparungen Dimensionslinien
            Dim aussCount As Single = 0
            Dim distX As Single

            ' Opening rows use dX and Laenge along the length. For example, length 5000, dX 1000
            ' and Laenge 1500 leave a remainder of 2500.
            For i = 0 To PlatteKD.Aussparungen.Count - 1
                If PlatteKD.Aussparungen(i).Laenge = 0 Or PlatteKD.Aussparungen(i).Breite = 0 Then
                    Continue For
                End If

                aussCount += 1
                'obere am rand
                g.Restore(gs)
                gs = g.Save()
                g.TranslateTransform(0, (-BauteilHoehe * s - (cDimensionLine.DimLinesGap * aussCount)))

                If PlatteKD.Aussparungen(i).dX <> 0 Then
                    cDimensionLine.Draw(PlatteKD.Aussparungen(i).dX, " dX" & (i + 1).ToString & " ")
                End If

                g.TranslateTransform(PlatteKD.Aussparungen(i).dX * s, 0)
                If PlatteKD.Aussparungen(i).Laenge <> 0 Then
                    cDimensionLine.Draw(PlatteKD.Aussparungen(i).Laenge, " L" & (i + 1).ToString & " ")
                End If

                g.TranslateTransform(PlatteKD.Aussparungen(i).Laenge * s, 0)
                distX = BauteilLaenge - PlatteKD.Aussparungen(i).dX - PlatteKD.Aussparungen(i).Laenge
                If distX <> 0 AndAlso distX <> BauteilLaenge Then
                    cDimensionLine.Draw(distX, "")
                End If

            Next


            'Ende hier die aussparungen am oberenrand selber


            'Beginn die gesamte Laenge der Skitze
            g.Restore(gs)
            gs = g.Save()
            g.TranslateTransform(0, cDimensionLine.DimLinesGap)

            If BauteilLaenge <> 0 AndAlso alphaBreite <> 0 Then
                cDimensionLine.Draw(alphaBreite / 2, "")
            End If

            g.TranslateTransform(alphaBreite / 2 * s, 0)
            ' The X-rib chain carries the label " ax ", with half margins at both ends as in the
            ' side view.
            For i = 0 To PlatteKD.RippenGeometrie_X.AchsenAnzahl - 2
                If BauteilLaenge <> 0 AndAlso PlatteKD.RippenGeometrie_X.Achse(0) <> 0 Then
                    cDimensionLine.Draw(PlatteKD.RippenGeometrie_X.Achse(0), " ax ")
                End If
                g.TranslateTransform(PlatteKD.RippenGeometrie_X.Achse(0) * s, 0)
            Next

            If BauteilLaenge <> 0 AndAlso alphaBreite <> 0 Then
                cDimensionLine.Draw(alphaBreite / 2, "")
            End If

            'Hier die gesamte Breite der skitze
            g.Restore(gs)
            gs = g.Save()
            g.TranslateTransform(0, 2 * cDimensionLine.DimLinesGap)
            If BauteilLaenge <> 0 AndAlso H <> 0 Then
                ' The overall length is shown at two gaps, labelled " L ".
                cDimensionLine.Draw(BauteilLaenge, " L ")
            End If

            ' Dimline height  ------------------------------
            'beginn BauteilHoehe
            'untereinand links
            g.Restore(gs)
            gs = g.Save()
            g.RotateTransform(-90)
            g.TranslateTransform(0, -cDimensionLine.DimLinesGap)
            If BauteilLaenge <> 0 AndAlso H <> 0 Then
                cDimensionLine.Draw(H, " D ")
            End If

            ' unter den Dimline for different rips heights
            ''----------------------------------------------------
            'virtual -y axe
            g.Restore(gs)
            gs = g.Save()
            g.RotateTransform(-90)
            g.TranslateTransform(0, BauteilLaenge * s + cDimensionLine.DimLinesGap)

            ' The height split matches the side view, but the difference segment is drawn only
            ' when the X rib height is nonzero.
            Dim Hoehenunterschied As Single = Math.Abs(PlatteKD.RippenGeometrie_Y.RippenHoehe - PlatteKD.RippenGeometrie_X.RippenHoehe)

            If Hoehenunterschied <> 0 Then

                If BauteilLaenge <> 0 AndAlso PlatteKD.RippenGeometrie_X.RippenHoehe <> 0 Then
                    cDimensionLine.Draw(Hoehenunterschied, "")
                End If
                g.TranslateTransform(Hoehenunterschied * s, 0)
                If BauteilLaenge <> 0 AndAlso H - Hoehenunterschied <> 0 Then
                    cDimensionLine.Draw(H - Hoehenunterschied, "")
                End If
            End If

            ' end difference between y and x-rips
            '----------------------------------------------------

            ' Anker Positions

            If inpDB2.AnkerAnzahl = 4 Then

                'untereinand links
                If BauteilLaenge <> 0 Then
                    ' Anchors 0 and 1 are measured along dX at three gaps: the edge to A1x, A1x to
                    ' A2x, and A2x to the far end.
                    g.Restore(gs)
                    gs = g.Save()
                    g.TranslateTransform(0, cDimensionLine.DimLinesGap * 3)
                    cDimensionLine.Draw(inpDB2.AnkerLage(0).dX, " <A1x ")
                    g.Restore(gs)
                    gs = g.Save()
                    g.TranslateTransform(inpDB2.AnkerLage(0).dX * s, cDimensionLine.DimLinesGap * 3)
                    cDimensionLine.Draw(inpDB2.AnkerLage(1).dX - inpDB2.AnkerLage(0).dX, " A1x<>A2x ")

                    g.Restore(gs)
                    gs = g.Save()
                    g.TranslateTransform(inpDB2.AnkerLage(1).dX * s, cDimensionLine.DimLinesGap * 3)
                    cDimensionLine.Draw(BauteilLaenge - inpDB2.AnkerLage(1).dX, " A2x> ")
                End If

            End If

        End If
        ' The transform is reset so that the next view does not inherit this one.
        InpDB = Nothing
        g.ResetTransform()

    End Sub

#End Region

End Class
