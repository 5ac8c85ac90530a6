''' <summary>
''' Draws the previews of a rectangular Schacht element: a top view, a right view and a front view,
''' plus a live drag preview in the top view. SetScale stores its factor in s, and every length is
''' multiplied by s to turn model units into drawing units. SetNullPt (right and front views) or
''' inline code (top view) then moves the drawing origin and saves two states: gs, holding the
''' translation only, for dimension lines, and gsNull, holding the extra Y flip, for symbols placed
''' by model coordinates. Each symbol is drawn after restoring and re-saving gsNull, so its
''' translation starts from the origin rather than adding to the one before. Symbols that depend on
''' results appear only while Results.IsValid, and dimension lines only while
''' cDimensionLine.Visible.
''' </summary>
Public Class cPreview_SchachtRechteckig
    Inherits cPreview_PlatteStd

    ''' <summary>
    ''' For SchachtKasten_InSohleInnen this places the origin itself; every other
    ''' AnkerAnordnungsPrinzip falls back to the base class. The width is centred, and the height is
    ''' chosen so that the element, the part of the Gehaenge symbol above it and the rows of
    ''' dimension lines fit in previewArea, or at least so that the dimension rows stay visible.
    ''' </summary>
    Protected Overrides Function SetNullPt(ByRef MyObj As IGeometryBasics, ByVal elemHeight As Single, ByVal elemLength As Single) As System.Drawing.PointF

        With MyDataBox.LocalPosition.InputData
            If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then

                'Es wird versucht die Zeichnung in die vorgegebene Zeichenfläche einzupassen.
                'Wenn es der Fall ist wird die Zeichnung nach unten verschoben, um Platz für die Bemassung zu haben.
                'Wenn es nicht der Fall ist, wird die Zeichnung zentriert.
                'In beiden Fällen nimmt die Zeichnung die volle Breite der Fläche ein.

                'Bestimme wieviele Bemassungslinien Platz nehmen.
                Dim itemCount As Integer = 0
                ' Counts only Aussparungen with nonzero Laenge and Breite, because a zero-size
                ' opening gets no dimension row. Example: three entries, one with Breite 0, give
                ' itemCount 2.
                For cnt = 0 To MyObj.Aussparungen.Count - 1
                    If MyObj.Aussparungen.Item(cnt).Laenge = 0 Or MyObj.Aussparungen.Item(cnt).Breite = 0 Then Continue For
                    itemCount = itemCount + 1
                Next cnt

                ' The X offset is (Width - elemLength*s)/2, which centres the element
                ' horizontally. Example: Width 400, elemLength 2000, s 0.15 gives 300 drawn units
                ' and an offset of 50 past previewAreaOffset.X.
                Dim nullPt As PointF = New PointF(previewAreaOffset.X, previewAreaOffset.Y)
                nullPt.X = nullPt.X + (previewArea.Width / 2 - elemLength * s / 2)

                Dim restHangetTyp2 As Single = cGraphSymbol_Gehaenge.TotalHeight - (.Geom_SchachtRechteckig.BauteilDicke - .Geom_SchachtRechteckig.DeckelDicke)
                If restHangetTyp2 < 0 Then restHangetTyp2 = 0
                ' Total drawn height is the element plus the leftover Gehaenge height plus one
                ' DimLinesGap per counted opening and two more rows. Example: 200 + 80 + 10*(1+2)
                ' = 310.
                Dim HgtOfEleAndGehaenge As Single = elemHeight * s + restHangetTyp2 * s + cDimensionLine.DimLinesGap * (itemCount + 2)
                ' When the stack overflows, the Gehaenge symbol is told to extend the bounds and
                ' is limited to the height the element and dimension rows leave over. Example:
                ' Height 300, total 310, rest*s 80 gives MaxHeight 300 - 230 = 70.
                If HgtOfEleAndGehaenge > previewArea.Height Then
                    cGraphSymbol_Gehaenge.IsExtendingBounds = True
                    cGraphSymbol_Gehaenge.MaxHeight = previewArea.Height - (HgtOfEleAndGehaenge - restHangetTyp2 * s)
                    ' In the overflow case the origin sits just above the reserved dimension rows.
                    ' Example: 300 - 10*3 gives Y = offset + 270.
                    nullPt.Y = nullPt.Y + (previewArea.Height - cDimensionLine.DimLinesGap * (itemCount + 2))
                Else
                    ' When the stack fits, it is centred vertically. Example: Height 400,
                    ' elemHeight*s 200, rest*s 80 and gap rows 30 give 200 + 100 + 40 - 15 = 325
                    ' past the offset.
                    cGraphSymbol_Gehaenge.IsExtendingBounds = False
                    nullPt.Y = nullPt.Y + (previewArea.Height / 2 + elemHeight * s / 2 + restHangetTyp2 * s / 2 - cDimensionLine.DimLinesGap * (itemCount + 2) / 2)
                End If

                ' gs is saved before the flip, so dimension lines drawn from it keep Y pointing
                ' down. gsNull is saved after ScaleTransform(1, -1), so model coordinates grow
                ' upward from the origin.
                g.TranslateTransform(nullPt.X, nullPt.Y)
                gs = g.Save
                g.ScaleTransform(1, -1)
                gsNull = g.Save
                Return nullPt
            Else
                Return MyBase.SetNullPt(MyObj, elemHeight, elemLength)
            End If
        End With
    End Function

    ''' <summary>
    ''' s is the smaller of the free height and the free width divided by the largest of
    ''' BauteilBreite, BauteilLaenge and BauteilDicke. One factor serves every view this way, and
    ''' the longest extent always fits.
    ''' </summary>
    Protected Overrides Function SetScale(ByVal elemType As cInputData.enElementTyp) As Single

        With MyDataBox.LocalPosition.InputData
            Dim geo As cGeometrie_SchachtRechteckig = .Geom_SchachtRechteckig
            Dim elemBreite As Single = .Geom_SchachtRechteckig.BauteilBreite
            Dim elemLaenge As Single = .Geom_SchachtRechteckig.BauteilLaenge
            Dim dimLinesGap As Integer

            'Die Null liegt grob in der Mitte der Zeichnung.
            'Das Bauteil nimmt sich den Platz was wiederum mit einer Bemaßung versehen wird.
            'Bei der Berechnung des Massstabes muss das System berücksichtigt werden.

            If elemBreite <> 0 And elemLaenge <> 0 Then
                If cDimensionLine.Visible Then
                    dimLinesGap = cDimensionLine.DimLinesGap
                Else
                    dimLinesGap = 0
                End If
                'in Preview Breite = vertikal (Y) Länge = horizontal (X)
                Dim outerDimension As SizeF = New SizeF
                ' Each side loses BBoxMargin and one dimension gap. Example: a 400x300 area with
                ' margin 10 and gap 20 leaves 340x240. With a largest extent of 2000 this gives s
                ' = min(240/2000, 340/2000) = 0.12.
                outerDimension.Height = previewArea.Height - BBoxMargin * 2 - dimLinesGap * 2
                outerDimension.Width = previewArea.Width - BBoxMargin * 2 - dimLinesGap * 2
                Dim elemMaxDimension As Single = Math.Max(.Geom_SchachtRechteckig.BauteilBreite, .Geom_SchachtRechteckig.BauteilLaenge)
                elemMaxDimension = Math.Max(elemMaxDimension, .Geom_SchachtRechteckig.BauteilDicke)
                Me.s = Math.Min(outerDimension.Height / elemMaxDimension, outerDimension.Width / elemMaxDimension)
                ' If the area is smaller than the margins, the free size and thus s would be
                ' negative; s is clamped to 0 in that case.
                If s < 0 Then s = 0
            Else
                Me.s = 0
            End If
            ' DimensionLinesMargin is set on both paths, so it is 0 whenever dimension lines are
            ' hidden or the element has no area.
            Me.DimensionLinesMargin = dimLinesGap
        End With
        Return s
    End Function

    ''' <summary>
    ''' Chooses the two extents the view shows and passes them to CalculateScale: Top uses Breite
    ''' and Laenge, Front uses Dicke and Laenge, Right uses Dicke and Breite. For any other viewType
    ''' both values stay at the Single default of 0.
    ''' </summary>
    Protected Overrides Function SetScale(ByVal elemType As cInputData.enElementTyp, ByVal viewType As cPreviewBase.enViewType) As Single
        With MyDataBox.LocalPosition.InputData
            Dim geo As cGeometrie_SchachtRechteckig = .Geom_SchachtRechteckig

            Dim elemBreite As Single
            Dim elemLaenge As Single
            Select Case viewType
                Case cPreviewBase.enViewType.Top
                    elemBreite = geo.BauteilBreite
                    elemLaenge = geo.BauteilLaenge
                Case cPreviewBase.enViewType.Front
                    elemBreite = geo.BauteilDicke
                    elemLaenge = geo.BauteilLaenge
                Case cPreviewBase.enViewType.Right
                    elemBreite = geo.BauteilDicke
                    elemLaenge = geo.BauteilBreite
            End Select

            Return CalculateScale(elemBreite, elemLaenge, geo, viewType)
        End With
    End Function

    ''' <summary>
    ''' Sets the origin itself, without SetNullPt: the element is centred, and the origin is at its
    ''' lower left corner, Y = offset + Height/2 + Breite*s/2. After the flip, the rectangle
    ''' therefore extends right and up from that corner. The view shows, in this order, the walls,
    ''' the point loads, the result symbols and the dimension lines.
    ''' </summary>
    Protected Overrides Sub Draw_TOP(ByVal elemType As cInputData.enElementTyp)
        With MyDataBox.LocalPosition.InputData
            With .Geom_SchachtRechteckig

                g.ResetTransform()

                Dim elemBreite As Single = .BauteilBreite
                Dim elemLaenge As Single = .BauteilLaenge
                Dim StepColor As Color = Color.FromArgb(150, 150, 140)

                Dim nullPt As PointF = New PointF(previewAreaOffset.X, previewAreaOffset.Y)
                nullPt.X = nullPt.X + (previewArea.Width / 2 - elemLaenge * s / 2)
                nullPt.Y = nullPt.Y + (previewArea.Height / 2 + elemBreite * s / 2)

                g.TranslateTransform(nullPt.X, nullPt.Y)
                gs = g.Save
                Dim ptPoint() As PointF = {New PointF(0, 0)}
                ' The origin is converted with TransformPoints and reported via
                ' FireNullChanged_TOP_Platte before the Y flip is applied.
                TransformPoints(g, Drawing2D.CoordinateSpace.Page, Drawing2D.CoordinateSpace.World, ptPoint)
                FireNullChanged_TOP_Platte(ptPoint(0))
                g.ScaleTransform(1, -1)
                gsNull = g.Save

                Dim entireBlockRect As RectangleF = New RectangleF(0, 0, elemLaenge * s, elemBreite * s)
                g.FillRectangle(brushFilling, entireBlockRect)
                g.DrawRectangle(penLine, entireBlockRect.X, entireBlockRect.Y, entireBlockRect.Width, entireBlockRect.Height)
                ' The inner opening is inset by WandDicke on every side. Example: Laenge 2000 and
                ' WandDicke 150 give an opening (2000 - 300)*s wide.
                g.TranslateTransform(.WandDicke * s, .WandDicke * s)
                Dim cutOutBlockRect As RectangleF = New RectangleF(0, 0, (elemLaenge - 2 * .WandDicke) * s, (elemBreite - 2 * .WandDicke) * s)
                ' The opening's fill depends on DeckelModus: Unten fills it with StepColor, Kein
                ' fills it white, and Oben keeps the outer fill and gets a dashed outline instead.
                If .DeckelModus = cInputData.enDeckelModus.Unten Then
                    g.FillRectangle(New SolidBrush(StepColor), cutOutBlockRect)
                ElseIf .DeckelModus = cInputData.enDeckelModus.Kein Then
                    g.FillRectangle(New SolidBrush(Color.White), cutOutBlockRect)
                End If
                If .DeckelModus = cInputData.enDeckelModus.Oben Then
                    Dim DashValues() As Single = {8, 4, 8, 4}
                    penLine.DashPattern = DashValues
                End If
                g.DrawRectangle(penLine, cutOutBlockRect.X, cutOutBlockRect.Y, cutOutBlockRect.Width, cutOutBlockRect.Height)
                ' The pen is set back to solid after the inner outline, so later uses of penLine
                ' draw solid lines.
                penLine.DashStyle = Drawing2D.DashStyle.Solid
                'punktlasten zeichnen
                Dim PL As cPointLoadList = MyDataBox.LocalPosition.InputData.GetCurrentGeometry.Punktlasten
                ' Graphics.Restore drops the saved state, so gsNull is saved again at once. This
                ' keeps a valid state for the next item and stops translations from adding up.
                For cnt = 0 To PL.Count - 1
                    g.Restore(gsNull)
                    gsNull = g.Save
                    g.TranslateTransform(PL.Item(cnt).dX * s, PL.Item(cnt).dY * s)

                    ' The pens and brush of the shared point-load symbol are set before every
                    ' call, because other code reassigns them (Draw_TOP_Moving switches them to
                    ' gray).
                    cGraphSymbol_PointLoad.penAxe = New Pen(Color.Green)
                    cGraphSymbol_PointLoad.penSymbol = New Pen(Color.DarkGreen)
                    cGraphSymbol_PointLoad.brushSymbol = New SolidBrush(Color.Green)

                    cGraphSymbol_PointLoad.Draw(cnt)
                    ' The selection frame appears only for the selected point load, and only while
                    ' the "tpGewicht" section is active.
                    If cnt = PL.SelectedIndex AndAlso DataSectionName = "tpGewicht" Then
                        cGraphSymbol_ItemSelection.Draw(New SizeF(cGraphSymbol_PointLoad.AxeLenght, cGraphSymbol_PointLoad.AxeLenght))
                    End If
                Next cnt

                ' Gehaenge, rope, centre-of-gravity and anchor symbols are drawn only when
                ' Results.IsValid.
                If MyDataBox.LocalPosition.Results.IsValid Then
                    'Traversen in den rechtworkenden Schacht einzeichnen

                    If MyDataBox.LocalPosition.InputData.GehaengeTyp = cInputData.enGehaengeTyp.Traverse Then
                        g.Restore(gsNull)
                        gsNull = g.Save
                        cGraphSymbol_Traverse.Draw(s, enViewType.Top)
                    ElseIf MyDataBox.LocalPosition.InputData.GehaengeTyp = cInputData.enGehaengeTyp.DoppelTraverse Then
                        g.Restore(gsNull)
                        gsNull = g.Save
                        cGraphSymbol_DoppelTraverse.Draw(s)
                    End If

                    g.Restore(gsNull)
                    gsNull = g.Save
                    cGraphSymbol_Seilen.Draw(s)

                    'Versuche immer den Schwerpunkt einzuzeichnen.
                    With MyDataBox.LocalPosition.Results
                        g.Restore(gsNull)
                        gsNull = g.Save
                        ' Schwerpunkt X and Y are model coordinates from the flipped origin, so
                        ' they are scaled by s the same way as the element.
                        g.TranslateTransform(.Schwerpunkt.X * s, .Schwerpunkt.Y * s)
                        cGraphSymbol_HeavinessCenter.Draw(0)
                    End With

                    'Die Anker werden nur gelegt falls sie nicht alle auf den Koordinaten 0/0 liegen (ungültig)
                    Dim allZero As Boolean = True
                    With MyDataBox.LocalPosition.InputData
                        For cnt = 0 To .AnkerLage.Count - 1
                            If .AnkerLage.Item(cnt).dX = 0 AndAlso .AnkerLage.Item(cnt).dY = 0 Then
                                'ok
                            Else
                                allZero = False
                                Exit For
                            End If
                        Next cnt
                    End With

                    If allZero = False Then

                        With MyDataBox.LocalPosition.InputData
                            For cnt = 0 To .AnkerLage.Count - 1
                                g.Restore(gsNull)
                                gsNull = g.Save
                                g.TranslateTransform(.AnkerLage.Item(cnt).dX * s, .AnkerLage.Item(cnt).dY * s)
                                'Das Symbol wird rot, wenn eine Koordinate out of Range ist.
                                If .AnkerLage.Item(cnt).Valid Then
                                    cGraphSymbol_Anchor.penAxe = New Pen(Color.Blue)
                                    cGraphSymbol_Anchor.penSymbol = New Pen(Color.Blue)
                                    cGraphSymbol_Anchor.brushSymbol = New SolidBrush(Color.Blue)
                                Else
                                    cGraphSymbol_Anchor.penAxe = New Pen(Color.Red)
                                    cGraphSymbol_Anchor.penSymbol = New Pen(Color.Red)
                                    cGraphSymbol_Anchor.brushSymbol = New SolidBrush(Color.Red)
                                End If
                                cGraphSymbol_Anchor.Draw(cnt)
                                ' The selection frame is drawn only in manuell mode, for the
                                ' selected index, while the "tpAnkerAnordnung" section is active.
                                If MyDataBox.LocalPosition.InputData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.manuell Then
                                    If cnt = MyDataBox.LocalPosition.InputData.AnkerLage.SelectedIndex AndAlso DataSectionName = "tpAnkerAnordnung" Then
                                        cGraphSymbol_ItemSelection.Draw(New SizeF(cGraphSymbol_Anchor.AxeLenght, cGraphSymbol_Anchor.AxeLenght))
                                    End If
                                End If
                            Next cnt
                        End With
                        'Ankeranordnungskreis,

                        Dim raditr As Single = MyDataBox.LocalPosition.Results.AnkerAnordnungsRadius

                        With MyDataBox.LocalPosition.Results
                            'Variante 3x3hwechsel 
                            If MyDataBox.LocalPosition.InputData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.automatisch AndAlso MyDataBox.LocalPosition.InputData.AnkerLage.Count = 3 Then
                                g.Restore(gsNull)
                                gsNull = g.Save
                                g.TranslateTransform((.Schwerpunkt.X - .AnkerAnordnungsRadius) * s, (.Schwerpunkt.Y - .AnkerAnordnungsRadius) * s)
                                Dim DashValues() As Single = {1, 6, 1, 6}
                                Dim redPen As Pen = New Pen(Color.DimGray)
                                redPen.DashPattern = DashValues
                                ' High-quality smoothing applies to the circle only and is set
                                ' back to Default right after.
                                g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
                                g.DrawEllipse(redPen, New RectangleF(0, 0, raditr * 2 * s, raditr * 2 * s))
                                g.SmoothingMode = Drawing2D.SmoothingMode.Default
                            End If
                        End With
                    End If
                End If

                'Bemassung
                If cDimensionLine.Visible Then
                    With MyDataBox.LocalPosition.InputData
                        'horizontal:
                        g.Restore(gs)
                        gs = g.Save
                        g.TranslateTransform(0, cDimensionLine.DimLinesGap)
                        If (elemBreite <> 0 AndAlso elemLaenge <> 0) Then cDimensionLine.Draw(elemLaenge, " L ")

                        g.Restore(gs)
                        gs = g.Save
                        ' This row sits one gap above the top edge and starts WandDicke in from
                        ' the left, so it measures the inner length. Example: 2000 - 2*150 = 1700.
                        g.TranslateTransform(0, -elemBreite * s - cDimensionLine.DimLinesGap)
                        g.TranslateTransform(.Geom_SchachtRechteckig.WandDicke * s, 0)
                        Dim hgtwd As Single = elemLaenge - 2 * .Geom_SchachtRechteckig.WandDicke
                        If (elemBreite <> 0 AndAlso hgtwd <> 0) Then cDimensionLine.Draw(hgtwd, "")


                        'vertical:
                        g.Restore(gs)
                        gs = g.Save
                        ' RotateTransform(-90) makes local +X point up and local +Y point right. A
                        ' translation of -DimLinesGap in Y therefore puts the B dimension left of
                        ' the element.
                        g.RotateTransform(-90)
                        g.TranslateTransform(0, -cDimensionLine.DimLinesGap)
                        If elemLaenge <> 0 AndAlso elemBreite <> 0 Then cDimensionLine.Draw(elemBreite, " B ")

                        g.Restore(gs)
                        gs = g.Save
                        g.RotateTransform(-90)
                        ' A Y translation of Laenge*s + gap puts the inner-width dimension right
                        ' of the element. The X shift of WandDicke starts it at the inner face.
                        g.TranslateTransform(0, elemLaenge * s + cDimensionLine.DimLinesGap)
                        g.TranslateTransform(.Geom_SchachtRechteckig.WandDicke * s, 0)
                        Dim leng As Single = elemBreite - 2 * .Geom_SchachtRechteckig.WandDicke
                        If elemLaenge <> 0 AndAlso leng <> 0 Then cDimensionLine.Draw(leng, "")

                        'Anker
                        'horizontal Richtung X 
                        If .AnkerAnzahl = 4 Then
                            ' A chain is skipped when the first anchor's coordinate on that axis
                            ' is 0.
                            If elemLaenge <> 0 AndAlso .AnkerLage.Item(0).dX <> 0 Then
                                g.Restore(gs)
                                gs = g.Save
                                g.TranslateTransform(0, cDimensionLine.DimLinesGap * 2)
                                cDimensionLine.Draw(.AnkerLage.Item(0).dX, " <A1x ")
                                g.Restore(gs)
                                gs = g.Save
                                g.TranslateTransform(.AnkerLage.Item(0).dX * s, cDimensionLine.DimLinesGap * 2)
                                cDimensionLine.Draw(.AnkerLage.Item(1).dX - .AnkerLage.Item(0).dX, " A1x<>A2x ")
                                g.Restore(gs)
                                gs = g.Save
                                g.TranslateTransform(.AnkerLage.Item(1).dX * s, cDimensionLine.DimLinesGap * 2)
                                cDimensionLine.Draw(elemLaenge - .AnkerLage.Item(1).dX, " A2x> ")
                            End If

                            'vertikal
                            If elemBreite <> 0 AndAlso .AnkerLage.Item(0).dY <> 0 Then
                                g.Restore(gs)
                                gs = g.Save
                                g.RotateTransform(-90)
                                g.TranslateTransform(0, -cDimensionLine.DimLinesGap * 2)
                                cDimensionLine.Draw(.AnkerLage.Item(0).dY, " <A1y ")
                                g.Restore(gs)
                                gs = g.Save
                                g.RotateTransform(-90)
                                g.TranslateTransform(.AnkerLage.Item(0).dY * s, -cDimensionLine.DimLinesGap * 2)
                                cDimensionLine.Draw(.AnkerLage.Item(2).dY - .AnkerLage.Item(0).dY, " A1y<>A3y ")
                                g.Restore(gs)
                                gs = g.Save
                                g.RotateTransform(-90)
                                g.TranslateTransform(.AnkerLage.Item(2).dY * s, -cDimensionLine.DimLinesGap * 2)
                                cDimensionLine.Draw(elemBreite - .AnkerLage.Item(2).dY, " A3y> ")
                            End If
                        End If

                        ' With three anchors, each anchor's absolute coordinate gets its own row
                        ' at 2, 3 and 4 gaps: below the element for X, left of it for Y.
                        If .AnkerAnzahl = 3 Then
                            g.Restore(gs)
                            gs = g.Save
                            g.TranslateTransform(0, cDimensionLine.DimLinesGap * 2)
                            If elemLaenge <> 0 Then cDimensionLine.Draw(.AnkerLage.Item(0).dX, " A1x ")
                            g.Restore(gs)
                            gs = g.Save
                            g.TranslateTransform(0, cDimensionLine.DimLinesGap * 3)
                            If elemLaenge <> 0 Then cDimensionLine.Draw(.AnkerLage.Item(1).dX, " A2x ")
                            g.Restore(gs)
                            gs = g.Save
                            g.TranslateTransform(0, cDimensionLine.DimLinesGap * 4)
                            If elemLaenge <> 0 Then cDimensionLine.Draw(.AnkerLage.Item(2).dX, " A3x ")
                            g.Restore(gs)
                            gs = g.Save
                            g.RotateTransform(-90)
                            g.TranslateTransform(0, -cDimensionLine.DimLinesGap * 2)
                            If elemBreite <> 0 Then cDimensionLine.Draw(.AnkerLage.Item(0).dY, " A1y ")
                            g.Restore(gs)
                            gs = g.Save
                            g.RotateTransform(-90)
                            g.TranslateTransform(0, -cDimensionLine.DimLinesGap * 3)
                            If elemBreite <> 0 Then cDimensionLine.Draw(.AnkerLage.Item(1).dY, " A2y ")
                            g.Restore(gs)
                            gs = g.Save
                            g.RotateTransform(-90)
                            g.TranslateTransform(0, -cDimensionLine.DimLinesGap * 4)
                            If elemBreite <> 0 Then cDimensionLine.Draw(.AnkerLage.Item(2).dY, " A3y ")
                        End If
                    End With
                End If
            End With
            ' The transform is reset so that drawing after this view does not inherit the last
            ' translation or rotation.
            g.ResetTransform()
        End With
    End Sub

    ''' <summary>
    ''' Side view with BauteilBreite across and BauteilDicke up. SetNullPt sets the origin and saves
    ''' gs and gsNull, so it must run before any drawing here. Dashed lines mark the inner wall
    ''' faces and, unless DeckelModus is Kein, the inner face of the DeckelDicke band.
    ''' </summary>
    Protected Overrides Sub Draw_RIGHT(ByVal elemType As cInputData.enElementTyp)
        With MyDataBox.LocalPosition.InputData

            Dim geo As cGeometrie_SchachtRechteckig = .Geom_SchachtRechteckig
            g.ResetTransform()

            Dim elemDicke As Single = geo.BauteilDicke
            Dim elemBreite As Single = geo.BauteilBreite

            Dim nullPt As PointF = SetNullPt(geo, elemDicke, elemBreite)

            Dim entireBlockRect As RectangleF = New RectangleF(0, 0, elemBreite * s, elemDicke * s)

            g.FillRectangle(brushFilling, entireBlockRect)
            g.DrawRectangle(penLine, entireBlockRect.X, entireBlockRect.Y, entireBlockRect.Width, entireBlockRect.Height)
            'rechtworkender Schacht soll mit teilweise offenen Linien gezeichnet werden:

            Dim DashValues() As Single = {8, 4, 8, 4}
            Dim BlackWhitePen As Pen = New Pen(Color.Black)
            BlackWhitePen.DashPattern = DashValues
            ' The inner wall lines are WandDicke in from each side. Their height leaves out the
            ' DeckelDicke band: at the bottom for Unten, at the top for Oben, nowhere for Kein.
            ' Example: Dicke 1200, DeckelDicke 200, s 0.1, Unten gives a line from Y 20 to 120.
            ptStart.X = geo.WandDicke * s
            ptEnd.X = ptStart.X
            'Richtung Y,  von  0 bis BauteilDicke  (L)
            'Deckel oben
            If geo.DeckelModus = cInputData.enDeckelModus.Unten Then
                ptStart.Y = geo.DeckelDicke * s
                ptEnd.Y = elemDicke * s
            ElseIf geo.DeckelModus = cInputData.enDeckelModus.Oben Then
                ptStart.Y = 0
                ptEnd.Y = elemDicke * s - geo.DeckelDicke * s
            Else
                ptStart.Y = 0
                ptEnd.Y = elemDicke * s
            End If
            g.DrawLine(BlackWhitePen, ptStart, ptEnd)

            ptStart.X = elemBreite * s - geo.WandDicke * s
            ptEnd.X = ptStart.X
            g.DrawLine(BlackWhitePen, ptStart, ptEnd)

            ' The horizontal dashed line runs between the inner wall faces at the band's inner
            ' edge. For Kein nothing is drawn.
            ptStart.X = geo.WandDicke * s
            ptEnd.X = elemBreite * s - geo.WandDicke * s
            'Richtung X,  von 0 bis BauteilBreite  (w)
            'Deckel oben (Y = 0)
            If geo.DeckelModus = cInputData.enDeckelModus.Unten Then
                ptStart.Y = geo.DeckelDicke * s
                ptEnd.Y = ptStart.Y
                g.DrawLine(BlackWhitePen, ptStart, ptEnd)
            ElseIf geo.DeckelModus = cInputData.enDeckelModus.Oben Then
                ptStart.Y = elemDicke * s - geo.DeckelDicke * s
                ptEnd.Y = ptStart.Y
                g.DrawLine(BlackWhitePen, ptStart, ptEnd)
            End If
            ' The dashed pen is created in this method and disposed once the outlines are done.
            BlackWhitePen.Dispose()

            If MyDataBox.LocalPosition.Results.IsValid Then
                'Schwerpunktschild
                With MyDataBox.LocalPosition.Results
                    g.Restore(gsNull)
                    gsNull = g.Save
                    ' In this view the centre of gravity is placed by Schwerpunkt Y across and Z
                    ' up.
                    g.TranslateTransform(.Schwerpunkt.Y * s, .Schwerpunkt.Z * s)
                    cGraphSymbol_HeavinessCenter.Draw(-1)
                End With

                'Ankergruppe
                DrawAnker(elemDicke, enViewType.Right)

                'Gehängegruppe
                DrawGehaenge(nullPt, elemDicke, elemBreite, enViewType.Right)

            End If

            If cDimensionLine.Visible Then
                With MyDataBox.LocalPosition.InputData
                    g.Restore(gs)
                    gs = g.Save
                    g.TranslateTransform(0, cDimensionLine.DimLinesGap)
                    If elemBreite <> 0 Then cDimensionLine.Draw(elemBreite, " B ")

                    g.Restore(gs)
                    gs = g.Save
                    g.RotateTransform(-90)
                    g.TranslateTransform(0, -cDimensionLine.DimLinesGap)
                    If elemDicke <> 0 Then cDimensionLine.Draw(elemDicke, " H ")

                    g.Restore(gs)
                    gs = g.Save
                    g.RotateTransform(-90)
                    ' The right-hand height dimension is split by DeckelModus, with local +X
                    ' pointing up after the rotation. Unten puts DeckelDicke first and then the
                    ' rest, Oben puts the rest first and then DeckelDicke, and Kein shows the full
                    ' BauteilDicke. Example: 1200 and 200 under Unten give 200, then 1000.
                    g.TranslateTransform(0, elemBreite * s + cDimensionLine.DimLinesGap)
                    If geo.DeckelModus = cInputData.enDeckelModus.Unten Then
                        If geo.DeckelDicke <> 0 Then cDimensionLine.Draw(geo.DeckelDicke, " db ")
                        g.TranslateTransform(geo.DeckelDicke * s, 0)
                        Dim hgtwd As Single = geo.BauteilDicke - geo.DeckelDicke
                        If hgtwd <> 0 Then cDimensionLine.Draw(hgtwd, "")
                    ElseIf geo.DeckelModus = cInputData.enDeckelModus.Oben Then
                        Dim hgtwd As Single = geo.BauteilDicke - geo.DeckelDicke
                        If hgtwd <> 0 Then cDimensionLine.Draw(hgtwd, "")
                        g.TranslateTransform((hgtwd) * s, 0)
                        If geo.DeckelDicke <> 0 Then cDimensionLine.Draw(geo.DeckelDicke, " db ")
                    Else
                        cDimensionLine.Draw(geo.BauteilDicke, "")
                    End If
                    'Anker
                    If .AnkerAnzahl = 4 Then
                        'horizontal Richtung Y    
                        If elemBreite <> 0 AndAlso .AnkerLage.Item(1).dY <> 0 Then
                            g.Restore(gs)
                            gs = g.Save
                            g.TranslateTransform(0, cDimensionLine.DimLinesGap * 2)
                            cDimensionLine.Draw(.AnkerLage.Item(1).dY, " <A2y ")
                            g.Restore(gs)
                            gs = g.Save
                            g.TranslateTransform(.AnkerLage.Item(1).dY * s, cDimensionLine.DimLinesGap * 2)
                            cDimensionLine.Draw(.AnkerLage.Item(2).dY - .AnkerLage.Item(1).dY, " A2y<>A3y ")
                            g.Restore(gs)
                            gs = g.Save
                            g.TranslateTransform(.AnkerLage.Item(2).dY * s, cDimensionLine.DimLinesGap * 2)
                            cDimensionLine.Draw(elemBreite - .AnkerLage.Item(2).dY, " A3y> ")
                        End If
                        'vertikal Richtung Z
                        If elemDicke <> 0 AndAlso .AnkerLage.Item(1).dZ <> 0 Then
                            g.Restore(gs)
                            gs = g.Save
                            g.RotateTransform(-90)
                            g.TranslateTransform(0, -cDimensionLine.DimLinesGap * 2)
                            cDimensionLine.Draw(.AnkerLage.Item(1).dZ, " <A2z ")
                            g.Restore(gs)
                            gs = g.Save
                            g.RotateTransform(-90)
                            g.TranslateTransform(.AnkerLage.Item(1).dZ * s, -cDimensionLine.DimLinesGap * 2)
                            cDimensionLine.Draw(elemDicke - .AnkerLage.Item(1).dZ, " A2z> ")
                        End If
                    End If
                    ' With three anchors each anchor's dY gets its own row below the element. The
                    ' Z chain left of it uses item 0 and is skipped when that dZ is 0.
                    If .AnkerAnzahl = 3 Then
                        g.Restore(gs)
                        gs = g.Save
                        g.TranslateTransform(0, cDimensionLine.DimLinesGap * 2)
                        If elemBreite <> 0 Then cDimensionLine.Draw(.AnkerLage.Item(0).dY, " A1y ")
                        g.Restore(gs)
                        gs = g.Save
                        g.TranslateTransform(0, cDimensionLine.DimLinesGap * 3)
                        If elemBreite <> 0 Then cDimensionLine.Draw(.AnkerLage.Item(1).dY, " A2y ")
                        g.Restore(gs)
                        gs = g.Save
                        g.TranslateTransform(0, cDimensionLine.DimLinesGap * 4)
                        If elemBreite <> 0 Then cDimensionLine.Draw(.AnkerLage.Item(2).dY, " A3y ")
                        If elemDicke <> 0 AndAlso .AnkerLage.Item(0).dZ <> 0 Then
                            g.Restore(gs)
                            gs = g.Save
                            g.RotateTransform(-90)
                            g.TranslateTransform(0, -cDimensionLine.DimLinesGap * 2)
                            cDimensionLine.Draw(.AnkerLage.Item(0).dZ, " <A1z ")
                            g.Restore(gs)
                            gs = g.Save
                            g.RotateTransform(-90)
                            g.TranslateTransform(.AnkerLage.Item(0).dZ * s, -cDimensionLine.DimLinesGap * 2)
                            cDimensionLine.Draw(elemDicke - .AnkerLage.Item(0).dZ, " A1z> ")
                        End If
                    End If
                End With
            End If
            g.ResetTransform()
        End With
    End Sub

    ''' <summary>
    ''' Front view, like Draw_RIGHT but with BauteilLaenge across and X in place of Y. SetNullPt
    ''' again runs first and gets Dicke and Laenge as height and length.
    ''' </summary>
    Protected Overrides Sub Draw_FRONT(ByVal elemType As cInputData.enElementTyp)
        With MyDataBox.LocalPosition.InputData

            Dim geo As cGeometrie_SchachtRechteckig = .Geom_SchachtRechteckig
            g.ResetTransform()

            Dim elemDicke As Single = geo.BauteilDicke
            Dim elemLaenge As Single = geo.BauteilLaenge

            Dim nullPt As PointF = SetNullPt(geo, elemDicke, elemLaenge)

            Dim entireBlockRect As RectangleF = New RectangleF(0, 0, elemLaenge * s, elemDicke * s)

            g.FillRectangle(brushFilling, entireBlockRect)
            g.DrawRectangle(penLine, entireBlockRect.X, entireBlockRect.Y, entireBlockRect.Width, entireBlockRect.Height)
            'rechtworkender Schacht soll mit teilweise offenen Linien gezeichnet werden:

            Dim DashValues() As Single = {8, 4, 8, 4}
            Dim BlackWhitePen As Pen = New Pen(Color.Black)
            BlackWhitePen.DashPattern = DashValues
            ' As in the right view, the inner wall lines are WandDicke in from each side and leave
            ' out the DeckelDicke band that DeckelModus names.
            ptStart.X = geo.WandDicke * s
            ptEnd.X = ptStart.X
            'Richtung Y,  von  0 bis BauteilDicke  (L)
            'Deckel oben
            If geo.DeckelModus = cInputData.enDeckelModus.Unten Then
                ptStart.Y = geo.DeckelDicke * s
                ptEnd.Y = elemDicke * s
            ElseIf geo.DeckelModus = cInputData.enDeckelModus.Oben Then
                ptStart.Y = 0
                ptEnd.Y = elemDicke * s - geo.DeckelDicke * s
            Else
                ptStart.Y = 0
                ptEnd.Y = elemDicke * s
            End If
            g.DrawLine(BlackWhitePen, ptStart, ptEnd)

            ptStart.X = elemLaenge * s - geo.WandDicke * s
            ptEnd.X = ptStart.X
            g.DrawLine(BlackWhitePen, ptStart, ptEnd)

            ptStart.X = geo.WandDicke * s
            ptEnd.X = elemLaenge * s - geo.WandDicke * s
            'Richtung X,  von 0 bis BauteilBreite  (w)
            'Deckel oben (Y = 0)
            If geo.DeckelModus = cInputData.enDeckelModus.Unten Then
                ptStart.Y = geo.DeckelDicke * s
                ptEnd.Y = ptStart.Y
                g.DrawLine(BlackWhitePen, ptStart, ptEnd)
            ElseIf geo.DeckelModus = cInputData.enDeckelModus.Oben Then
                ptStart.Y = elemDicke * s - geo.DeckelDicke * s
                ptEnd.Y = ptStart.Y
                g.DrawLine(BlackWhitePen, ptStart, ptEnd)
            End If
            BlackWhitePen.Dispose()

            If MyDataBox.LocalPosition.Results.IsValid Then
                'Schwerpunktschild
                With MyDataBox.LocalPosition.Results
                    g.Restore(gsNull)
                    gsNull = g.Save
                    ' In this view the centre of gravity uses Schwerpunkt X across and Z up.
                    g.TranslateTransform(.Schwerpunkt.X * s, .Schwerpunkt.Z * s)
                    cGraphSymbol_HeavinessCenter.Draw(-1)
                End With

                'Ankergruppe
                DrawAnker(elemDicke, enViewType.Front)

                'Gehängegruppe:
                DrawGehaenge(nullPt, elemDicke, elemLaenge, enViewType.Front)

            End If

            If cDimensionLine.Visible Then
                With MyDataBox.LocalPosition.InputData
                    g.Restore(gs)
                    gs = g.Save
                    g.TranslateTransform(0, cDimensionLine.DimLinesGap)
                    If elemLaenge <> 0 Then cDimensionLine.Draw(elemLaenge, " L ")

                    g.Restore(gs)
                    gs = g.Save
                    g.RotateTransform(-90)
                    g.TranslateTransform(0, -cDimensionLine.DimLinesGap)
                    If elemDicke <> 0 Then cDimensionLine.Draw(elemDicke, " H ")

                    ' The height dimension right of the element is split by DeckelModus in the
                    ' same way as in Draw_RIGHT.
                    g.Restore(gs)
                    gs = g.Save
                    g.RotateTransform(-90)
                    g.TranslateTransform(0, elemLaenge * s + cDimensionLine.DimLinesGap)
                    If geo.DeckelModus = cInputData.enDeckelModus.Unten Then
                        If geo.DeckelDicke <> 0 Then cDimensionLine.Draw(geo.DeckelDicke, " db ")
                        g.TranslateTransform(geo.DeckelDicke * s, 0)
                        Dim hgtwd As Single = geo.BauteilDicke - geo.DeckelDicke
                        If hgtwd <> 0 Then cDimensionLine.Draw(hgtwd, "")
                    ElseIf geo.DeckelModus = cInputData.enDeckelModus.Oben Then
                        Dim hgtwd As Single = geo.BauteilDicke - geo.DeckelDicke
                        If hgtwd <> 0 Then cDimensionLine.Draw(hgtwd, "")
                        g.TranslateTransform((hgtwd) * s, 0)
                        If geo.DeckelDicke <> 0 Then cDimensionLine.Draw(geo.DeckelDicke, " db ")
                    Else
                        cDimensionLine.Draw(geo.BauteilDicke, "")
                    End If
                    'Anker
                    If .AnkerAnzahl = 4 Then
                        'horizontal Richtung X    
                        If elemLaenge <> 0 AndAlso .AnkerLage.Item(0).dX <> 0 Then
                            g.Restore(gs)
                            gs = g.Save
                            g.TranslateTransform(0, cDimensionLine.DimLinesGap * 2)
                            cDimensionLine.Draw(.AnkerLage.Item(0).dX, " <A1x ")
                            g.Restore(gs)
                            gs = g.Save
                            g.TranslateTransform(.AnkerLage.Item(0).dX * s, cDimensionLine.DimLinesGap * 2)
                            cDimensionLine.Draw(.AnkerLage.Item(1).dX - .AnkerLage.Item(0).dX, " A1x<>A2x ")
                            g.Restore(gs)
                            gs = g.Save
                            g.TranslateTransform(.AnkerLage.Item(1).dX * s, cDimensionLine.DimLinesGap * 2)
                            cDimensionLine.Draw(elemLaenge - .AnkerLage.Item(1).dX, " A2x> ")
                        End If
                        'vertikal Richtung Z
                        If elemDicke <> 0 AndAlso .AnkerLage.Item(0).dZ <> 0 Then
                            g.Restore(gs)
                            gs = g.Save
                            g.RotateTransform(-90)
                            g.TranslateTransform(0, -cDimensionLine.DimLinesGap * 2)
                            cDimensionLine.Draw(.AnkerLage.Item(0).dZ, " <A1z ")
                            g.Restore(gs)
                            gs = g.Save
                            g.RotateTransform(-90)
                            g.TranslateTransform(.AnkerLage.Item(0).dZ * s, -cDimensionLine.DimLinesGap * 2)
                            cDimensionLine.Draw(elemDicke - .AnkerLage.Item(0).dZ, " A1z> ")
                        End If
                    End If

                    ' With three anchors each anchor's dX gets its own row at 2, 3 and 4 gaps. The
                    ' Z chain is drawn only when item 0's dZ is not 0.
                    If .AnkerAnzahl = 3 Then
                        g.Restore(gs)
                        gs = g.Save
                        g.TranslateTransform(0, cDimensionLine.DimLinesGap * 2)
                        If elemLaenge <> 0 Then cDimensionLine.Draw(.AnkerLage.Item(0).dX, " A1x ")
                        g.Restore(gs)
                        gs = g.Save
                        g.TranslateTransform(0, cDimensionLine.DimLinesGap * 3)
                        If elemLaenge <> 0 Then cDimensionLine.Draw(.AnkerLage.Item(1).dX, " A2x ")
                        g.Restore(gs)
                        gs = g.Save
                        g.TranslateTransform(0, cDimensionLine.DimLinesGap * 4)
                        If elemLaenge <> 0 Then cDimensionLine.Draw(.AnkerLage.Item(2).dX, " A3x ")
                        If elemDicke <> 0 AndAlso .AnkerLage.Item(0).dZ <> 0 Then
                            g.Restore(gs)
                            gs = g.Save
                            g.RotateTransform(-90)
                            g.TranslateTransform(0, -cDimensionLine.DimLinesGap * 2)
                            cDimensionLine.Draw(.AnkerLage.Item(0).dZ, " <A1z ")
                            g.Restore(gs)
                            gs = g.Save
                            g.RotateTransform(-90)
                            g.TranslateTransform(.AnkerLage.Item(0).dZ * s, -cDimensionLine.DimLinesGap * 2)
                            cDimensionLine.Draw(elemDicke - .AnkerLage.Item(0).dZ, " A1z> ")
                        End If
                    End If
                End With
            End If
            g.ResetTransform()

        End With
    End Sub

    ''' <summary>
    ''' Draws the dragged anchor or point load in gray at the mouse position, offset by
    ''' sizMouseDelta times s. The origin comes from ptNull_TOP_Platte, with the same Y flip as
    ''' Draw_TOP. Inside the wall bands the position snaps depending on the case.
    ''' </summary>
    Protected Overrides Sub Draw_TOP_Moving(ByVal elemType As cInputData.enElementTyp)


        Dim scale As Single = s
        Dim penMove As Pen = New Pen(Color.Gray)
        With MyDataBox.LocalPosition.InputData
            ' wall is half the wall thickness in drawing units, so snapping to it puts the symbol
            ' on the middle of the wall. Example: WandDicke 200 and s 0.1 give 10.
            Dim wall As Single = .Geom_SchachtRechteckig.WandDicke / 2 * s
            'Nullpunkt verschieben.
            g.TranslateTransform(ptNull_TOP_Platte.X, ptNull_TOP_Platte.Y)
            g.ScaleTransform(1, -1)
            If TypeOf objSelectedGraphics Is cAnchor Then
                Dim act As cAnchor = CType(objSelectedGraphics, cAnchor)
                cGraphSymbol_Anchor.penAxe = penMove
                cGraphSymbol_Anchor.penBasic = penMove
                cGraphSymbol_Anchor.penSymbol = penMove
                cGraphSymbol_Anchor.brushSymbol = New SolidBrush(penMove.Color)
                ' The state is saved before the snap translation and restored after the symbol is
                ' drawn, so the translation does not outlast this symbol.
                Dim gsPt As System.Drawing.Drawing2D.GraphicsState = g.Save()
                Select Case .AnkerAnordnungsPrinzip
                    ' For InWaendenStirnseitig, a mouse inside a wall band snaps to the middle of
                    ' that wall on the crossing axis and follows the mouse on the other. The X
                    ' bands are tested before the Y bands, so in a corner the left or right wall
                    ' wins.
                    Case cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenStirnseitig
                        If Me.ptMouseCurrent.X <= .Geom_SchachtRechteckig.WandDicke * Me.s Then
                            g.TranslateTransform(wall, Me.ptMouseCurrent.Y - Me.sizMouseDelta.Height * scale)
                        ElseIf Me.ptMouseCurrent.X >= .Geom_SchachtRechteckig.BauteilLaenge * Me.s - .Geom_SchachtRechteckig.WandDicke * Me.s Then
                            g.TranslateTransform(.Geom_SchachtRechteckig.BauteilLaenge * Me.s - wall, Me.ptMouseCurrent.Y - Me.sizMouseDelta.Height * scale)
                        ElseIf Me.ptMouseCurrent.Y <= .Geom_SchachtRechteckig.WandDicke * Me.s Then
                            g.TranslateTransform(Me.ptMouseCurrent.X - Me.sizMouseDelta.Width * scale, wall)
                        ElseIf ptMouseCurrent.Y >= .Geom_SchachtRechteckig.BauteilBreite * Me.s - .Geom_SchachtRechteckig.WandDicke * Me.s Then
                            g.TranslateTransform(Me.ptMouseCurrent.X - Me.sizMouseDelta.Width * scale, .Geom_SchachtRechteckig.BauteilBreite * Me.s - wall)
                        Else
                            g.TranslateTransform(Me.ptMouseCurrent.X - Me.sizMouseDelta.Width * scale, Me.ptMouseCurrent.Y - Me.sizMouseDelta.Height * scale)
                        End If
                    ' For InWaendenWandseitig the snap goes to the outer edge, 0 or the full
                    ' Laenge or Breite, instead of the middle of the wall.
                    Case cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig
                        If Me.ptMouseCurrent.X <= .Geom_SchachtRechteckig.WandDicke * Me.s Then
                            g.TranslateTransform(0.0F, Me.ptMouseCurrent.Y - Me.sizMouseDelta.Height * scale)
                        ElseIf Me.ptMouseCurrent.X >= .Geom_SchachtRechteckig.BauteilLaenge * Me.s - .Geom_SchachtRechteckig.WandDicke * Me.s Then
                            g.TranslateTransform(.Geom_SchachtRechteckig.BauteilLaenge * Me.s, Me.ptMouseCurrent.Y - Me.sizMouseDelta.Height * scale)
                        ElseIf Me.ptMouseCurrent.Y <= .Geom_SchachtRechteckig.WandDicke * Me.s Then
                            g.TranslateTransform(Me.ptMouseCurrent.X - Me.sizMouseDelta.Width * scale, 0.0F)
                        ElseIf ptMouseCurrent.Y >= .Geom_SchachtRechteckig.BauteilBreite * Me.s - .Geom_SchachtRechteckig.WandDicke * Me.s Then
                            g.TranslateTransform(Me.ptMouseCurrent.X - Me.sizMouseDelta.Width * scale, .Geom_SchachtRechteckig.BauteilBreite * Me.s)
                        Else
                            g.TranslateTransform(Me.ptMouseCurrent.X - Me.sizMouseDelta.Width * scale, Me.ptMouseCurrent.Y - Me.sizMouseDelta.Height * scale)
                        End If
                    ' Anchors in the Sohle follow the mouse without snapping.
                    Case cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen, cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleAussen
                        g.TranslateTransform(Me.ptMouseCurrent.X - Me.sizMouseDelta.Width * scale, Me.ptMouseCurrent.Y - Me.sizMouseDelta.Height * scale)
                End Select
                cGraphSymbol_Anchor.Draw(-1)
                g.Restore(gsPt)
            ElseIf TypeOf objSelectedGraphics Is cPointLoad Then
                Dim act As cPointLoad = CType(objSelectedGraphics, cPointLoad)
                cGraphSymbol_PointLoad.penAxe = penMove
                cGraphSymbol_PointLoad.penBasic = penMove
                cGraphSymbol_PointLoad.penSymbol = penMove
                cGraphSymbol_PointLoad.brushSymbol = New SolidBrush(penMove.Color)
                Dim gsPt As System.Drawing.Drawing2D.GraphicsState = g.Save()
                ' For point loads, DeckelModus Unten or Kein snaps to the middle of the wall. The
                ' right and top bands also require the mouse to be inside the element's outer
                ' edge; past it the symbol follows the mouse.
                Select Case .Geom_SchachtRechteckig.DeckelModus
                    'bei Deckel offen
                    Case (cInputData.enDeckelModus.Unten), (cInputData.enDeckelModus.Kein)
                        If Me.ptMouseCurrent.X <= .Geom_SchachtRechteckig.WandDicke * Me.s Then
                            g.TranslateTransform(wall, Me.ptMouseCurrent.Y - Me.sizMouseDelta.Height * scale)
                        ElseIf Me.ptMouseCurrent.X >= .Geom_SchachtRechteckig.BauteilLaenge * Me.s - .Geom_SchachtRechteckig.WandDicke * Me.s AndAlso Me.ptMouseCurrent.X <= .Geom_SchachtRechteckig.BauteilLaenge * Me.s Then
                            g.TranslateTransform(.Geom_SchachtRechteckig.BauteilLaenge * Me.s - wall, Me.ptMouseCurrent.Y - Me.sizMouseDelta.Height * scale)
                        ElseIf Me.ptMouseCurrent.Y <= .Geom_SchachtRechteckig.WandDicke * Me.s Then
                            g.TranslateTransform(Me.ptMouseCurrent.X - Me.sizMouseDelta.Width * scale, wall)
                        ElseIf ptMouseCurrent.Y >= .Geom_SchachtRechteckig.BauteilBreite * Me.s - .Geom_SchachtRechteckig.WandDicke * Me.s AndAlso ptMouseCurrent.Y <= .Geom_SchachtRechteckig.BauteilBreite * Me.s Then
                            g.TranslateTransform(Me.ptMouseCurrent.X - Me.sizMouseDelta.Width * scale, .Geom_SchachtRechteckig.BauteilBreite * Me.s - wall)
                        Else
                            g.TranslateTransform(Me.ptMouseCurrent.X - Me.sizMouseDelta.Width * scale, Me.ptMouseCurrent.Y - Me.sizMouseDelta.Height * scale)
                        End If
                        'bei Deckel geschlossen
                    Case (cInputData.enDeckelModus.Oben)
                        g.TranslateTransform(Me.ptMouseCurrent.X - Me.sizMouseDelta.Width * scale, Me.ptMouseCurrent.Y - Me.sizMouseDelta.Height * scale)
                End Select
                cGraphSymbol_PointLoad.Draw(-1)
                g.Restore(gsPt)
            End If
            ' The current mouse point is kept as ptMousePrevious for the next move.
            ptMousePrevious = New PointF(ptMouseCurrent.X, ptMouseCurrent.Y)
        End With
    End Sub

End Class
