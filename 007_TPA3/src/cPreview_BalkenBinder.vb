''' <summary>
''' Draws the preview of a beam whose height runs from a start value to a middle value at the knick
''' position and on to an end value, with a cross-section made of a top flange, a sloped transition,
''' a web, a lower slope and a bottom flange. The SetScale overloads fit the largest extents into
''' the preview area and set the shared scale s, which every Draw method then multiplies into model
''' lengths. Draw_TOP, Draw_FRONT and Draw_RIGHT draw plan, elevation and end views, and the ISO
''' slot shows a separately scaled cross-section at the height chosen by DetailViewMode. The views
''' share the Graphics object g and the saved states gs (unflipped, used for dimension lines) and
''' gsNull (base for symbols), restoring and re-saving them before each element so translations
''' never pile up. MouseUp_TOP writes a dragged anchor or point load back into the input data and
''' recalculates, while Draw_TOP_Moving paints the gray drag preview in between.
''' </summary>
Public Class cPreview_BalkenBinder
    Inherits cPreview_BalkenDoppelTtraeger

    ''' <summary>
    ''' Chooses the cross-section shown in the detail view: h1 uses BinderHoeheStart, H uses
    ''' BinderHoeheMitte and h2 uses BinderHoeheEnde; widths and flange depths are the same for all
    ''' three.
    ''' </summary>
    Public Enum enDetailViewMode
        h1
        H
        h2
    End Enum
    ''' <summary>
    ''' Starts at h1, so the detail view shows the start section until a caller picks another
    ''' height.
    ''' </summary>
    Private _DetailViewMode As enDetailViewMode = enDetailViewMode.h1
    ''' <summary>
    ''' Only stores the mode; nothing here redraws, so the new height shows up on the next call of
    ''' Draw_BalkenDetail.
    ''' </summary>
    Public Property DetailViewMode As enDetailViewMode
        Get
            Return _DetailViewMode
        End Get
        Set(value As enDetailViewMode)
            _DetailViewMode = value
        End Set
    End Property

    ' Gray symbol pen and brush of the top view's drag preview, created once.
    Private Shared ReadOnly penTopMovingGray As New Pen(Color.Gray)
    ''' <summary>
    ''' Being Shared, this pen and brush serve every preview instance, so the width set on the pen
    ''' in Draw_TOP_Moving applies to all of them.
    ''' </summary>
    Private Shared ReadOnly brushTopMovingGray As New SolidBrush(Color.Gray)

    ''' <summary>
    ''' Computes the scale for the single-view layout: the tallest of the three heights and the
    ''' component length must both fit into the preview area after removing BBoxMargin and a band
    ''' for dimension lines on each side. The result is stored in s and returned, and the band width
    ''' is published through DimensionLinesMargin. Example: preview 400 x 300, BBoxMargin 10, band
    ''' 40 gives 200 x 300 of room; height 2 and length 10 give min(100, 30) = 30 pixels per unit.
    ''' </summary>
    Protected Overrides Function SetScale(elemType As cInputData.enElementTyp) As Single

        ' Only the binder geometry is read from the input data; elemType plays no part in this
        ' overload.
        Dim InputData As cInputData = MyDataBox.LocalPosition.InputData
        Dim DimLineHeight As Integer 'Wird benötigt um die Dimensionslinien an das Bauteil annähern zu können (s.u.)
        Dim geometrie As cGeometrie_BalkenBinder = InputData.Geom_BalkenBinder

        ' The profile is sloped, so the highest of start, middle and end height decides the
        ' vertical room needed, not the start height alone.
        Dim bauteilHoehe As Single = Math.Max(geometrie.BinderHoeheStart, geometrie.BinderHoeheEnde)
        bauteilHoehe = Math.Max(bauteilHoehe, geometrie.BinderHoeheMitte)
        Dim bauteilLaenge As Single = geometrie.BauteilLaenge

        ' A zero height or length would make the ratios below divide by zero, so the scale falls
        ' to 0 and the dimension band stays at its initial 0.
        If ((bauteilHoehe = 0) Or (bauteilLaenge = 0)) Then
            s = 0
            DimensionLinesMargin = DimLineHeight
            Return s
        End If

        'calculate DimlineHeight
        If cDimensionLine.Visible Then
            ' One dimension-line row is reserved per opening (Aussparung) that has both a non-zero
            ' length and width; openings with either measure at 0 add no row.
            Dim DimlinesCount As Integer = 0
            For Each db In geometrie.Aussparungen
                If Not db.Laenge = 0 AndAlso Not db.Breite = 0 Then DimlinesCount += 1
            Next
            ' Example: three openings, one of them with width 0, give two rows, so the band is 2 *
            ' DimLinesGap on each side.
            DimLineHeight = DimlinesCount * cDimensionLine.DimLinesGap
            'Abstand richtet sich top/bottom on count
            'left/right beim Standard-Berstand zur DLinie
            If DimLineHeight = 0 Then DimLineHeight = 2 * cDimensionLine.DimLinesGap
        Else
            DimLineHeight = 0
        End If

        Dim previewAreaSize As New SizeF
        ' The margin and the dimension band are subtracted twice because they are kept free on
        ' both opposite edges of the preview.
        previewAreaSize.Height = previewArea.Height - 2 * BBoxMargin - 2 * DimLineHeight
        previewAreaSize.Width = previewArea.Width - 2 * BBoxMargin - 2 * DimLineHeight
        ' Taking the smaller ratio keeps the proportions and guarantees both the height and the
        ' length fit; the other direction keeps spare room.
        s = Math.Min(previewAreaSize.Height / bauteilHoehe, previewAreaSize.Width / bauteilLaenge)
        ' When the preview is smaller than its margins the available size turns negative; the
        ' scale is clamped to 0 instead of mirroring the drawing.
        If s < 0 Then s = 0

        ' Stored after the scale so that callers see the band that was actually subtracted above.
        DimensionLinesMargin = DimLineHeight

        Return s
    End Function

    ''' <summary>
    ''' Picks the two extents that each view shows and leaves the fitting to CalculateScale: plan
    ''' uses length by the wider flange, elevation uses length by the tallest height, and the end
    ''' view uses the wider flange by the tallest height.
    ''' </summary>
    Protected Overrides Function SetScale(elemType As cInputData.enElementTyp,
                                          viewType As enViewType) As Single

        Dim geometrie As cGeometrie_BalkenBinder = MyDataBox.LocalPosition.InputData.Geom_BalkenBinder
        Dim bauteilHoehe As Single = Math.Max(geometrie.BinderHoeheStart, geometrie.BinderHoeheEnde)
        bauteilHoehe = Math.Max(bauteilHoehe, geometrie.BinderHoeheMitte)
        Dim bauteilBreite As Single
        Dim bauteilLaenge As Single

        Select Case viewType
            Case enViewType.Top
                bauteilBreite = Math.Max(geometrie.BreiteOben, geometrie.BreiteUnten)
                bauteilLaenge = geometrie.BauteilLaenge
            Case enViewType.Front
                bauteilBreite = bauteilHoehe
                bauteilLaenge = geometrie.BauteilLaenge
            Case enViewType.Right
                bauteilBreite = bauteilHoehe
                bauteilLaenge = Math.Max(geometrie.BreiteOben, geometrie.BreiteUnten)
            Case Else
                ' Views other than Top, Front and Right leave the function without a Return, so it
                ' yields the default Single value 0.
                Exit Function
        End Select

        Return CalculateScale(bauteilBreite,
                              bauteilLaenge,
                              geometrie,
                              viewType)

    End Function


    ''' <summary>
    ''' The ISO slot shows the cross-section detail instead of a 3D view; enViewType.Right is passed
    ''' so the coordinate symbol matches an end-on look.
    ''' </summary>
    Protected Overrides Sub Draw_ISO(elemType As cInputData.enElementTyp)
        Draw_BalkenDetail(elemType, enViewType.Right)
    End Sub

    ''' <summary>
    ''' Draws the plan view. The origin is put at the lower left corner of the footprint, centred in
    ''' the preview; gs keeps that unflipped state for dimension lines, and gsNull adds a Y flip so
    ''' model coordinates point upwards for the outline and symbols. Every element restores gsNull
    ''' and saves it again, so each starts from the clean base transform. Symbols after the outline
    ''' are only drawn when the calculation results are valid.
    ''' </summary>
    Protected Overrides Sub Draw_TOP(elemType As cInputData.enElementTyp)

        Dim InputData As cInputData = MyDataBox.LocalPosition.InputData
        With InputData
            Dim geometrie As cGeometrie_BalkenBinder = .Geom_BalkenBinder
            g.ResetTransform()

            'Draw rect area
            Dim r As New Drawing.RectangleF(0, 0, 1, 1)
            ' The footprint is component length by the wider of the two flanges, because that
            ' flange forms the visible outer edge from above.
            r.Width = geometrie.BauteilLaenge
            r.Height = Math.Max(geometrie.BreiteOben, geometrie.BreiteUnten)
            r.X += PreviewAreaOffset.X
            r.Y += PreviewAreaOffset.Y

            'Set Nullpoint for drawing
            Dim ptNull As New PointF(PreviewAreaOffset.X, PreviewAreaOffset.Y)
            ' The origin goes half the scaled footprint left of the preview centre and half its
            ' height below it, because the Y flip that follows draws the footprint upwards.
            ' Example: preview width 400, length 10, s 30 gives X = offset + 200 - 150 = offset +
            ' 50.
            ptNull.X += previewArea.Width / 2 - r.Width * s / 2
            ptNull.Y += previewArea.Height / 2 + r.Height * s / 2

            g.TranslateTransform(ptNull.X,
                                 ptNull.Y)
            ' gs holds the translated but still unflipped state; the dimension-line section
            ' restores it, so those lines use screen-down Y.
            gs = g.Save()

            'Fire Event for nullpoint changed
            Dim arrNull() As PointF = {New PointF(0, 0)}
            ' Converts the origin from world to page coordinates with the transform just set, so
            ' listeners receive the pixel position of the model origin.
            TransformPoints(g, Drawing2D.CoordinateSpace.Page,
                              Drawing2D.CoordinateSpace.World,
                              arrNull)
            Me.FireNullChanged_TOP_Platte(arrNull(0))

            'Scale Y-coords up in plot direction
            g.ScaleTransform(1, -1)
            ' gsNull is the flipped base state; every later Restore(gsNull) returns here before
            ' the next element is placed.
            gsNull = g.Save()

            'Create DashPattern
            Dim dashValues() As Single = {36, 2, 1, 2}
            Dim p As New Pen(Color.Black)
            p.DashPattern = dashValues

            ' Create a a smaller DashPattern
            dashValues(0) = 8
            dashValues(1) = 4
            dashValues(2) = 8
            dashValues(3) = 4
            ' The short-dash pen marks edges that lie below the outline seen from above, such as
            ' the web faces and the narrower flange.
            Dim p2 As New Pen(Color.Black)
            p2.DashPattern = dashValues

            'Draw Lines for each height part
            Dim r1 As New RectangleF(0, 0, 1, 1)
            ' When the top flange is at least as wide as the bottom flange it forms the filled
            ' outline, and the web edges and a narrower bottom flange are shown dashed inside it;
            ' otherwise the filled top flange sits centred in a wider bottom-flange outline.
            If geometrie.BreiteOben >= geometrie.BreiteUnten Then
                r1 = New RectangleF(0, 0, r.Width * s, r.Height * s)
                g.FillRectangle(brushFilling, r1)
                g.DrawRectangle(penLine, r1.X, r1.Y, r1.Width, r1.Height)

                ' Centres the web inside the footprint: its lower edge sits (footprint width - web
                ' width) / 2 above the bottom. Example: footprint 0.5, web 0.1 gives 0.2 * s, and
                ' the second line lands another 0.1 * s higher because translations add up.
                g.TranslateTransform(0, (r.Height - geometrie.BreiteMitte) / 2 * s)
                g.DrawLine(p2, 0, 0, r.Width * s, 0)
                g.TranslateTransform(0, geometrie.BreiteMitte * s)
                g.DrawLine(p2, 0, 0, r.Width * s, 0)

                If Not geometrie.BreiteUnten = geometrie.BreiteOben Then
                    ' Returns to the base state so the bottom-flange edge offsets are measured
                    ' from the footprint edge again and not from the last web line.
                    g.Restore(gsNull) 'restore cplot
                    gsNull = g.Save()
                    g.TranslateTransform(0, (r.Height - geometrie.BreiteUnten) / 2 * s)
                    g.DrawLine(p2, 0, 0, r.Width * s, 0)
                    g.TranslateTransform(0, geometrie.BreiteUnten * s)
                    g.DrawLine(p2, 0, 0, r.Width * s, 0)
                End If
            Else
                ' Here the filled rectangle is only as wide as the top flange and is shifted by
                ' the next translation to sit centred in the wider footprint.
                r1 = New RectangleF(0, 0, r.Width * s, geometrie.BreiteOben * s)
                g.TranslateTransform(0, (r.Height - geometrie.BreiteOben) / 2 * s)
                g.FillRectangle(brushFilling, r1)
                g.DrawRectangle(penLine, r1.X, r1.Y, r1.Width, r1.Height)

                g.Restore(gsNull) 'restore cplot
                gsNull = g.Save()
                g.TranslateTransform(0, (r.Height - geometrie.BreiteMitte) / 2 * s)
                g.DrawLine(p2, 0, 0, r.Width * s, 0)
                g.TranslateTransform(0, geometrie.BreiteMitte * s)
                g.DrawLine(p2, 0, 0, r.Width * s, 0)

                If Not geometrie.BreiteUnten = geometrie.BreiteOben Then
                    g.Restore(gsNull) 'restore cplot
                    gsNull = g.Save()
                    ' The wider bottom flange is only outlined, not filled, so the top flange fill
                    ' drawn before stays visible.
                    r1 = New RectangleF(0, 0, r.Width * s, geometrie.BreiteUnten * s)
                    g.TranslateTransform(0, (r.Height - geometrie.BreiteUnten) / 2 * s)
                    g.DrawRectangle(penLine, r1.X, r1.Y, r1.Width, r1.Height)
                End If
            End If


            ' Drops the translations of whichever branch ran, so the knick line starts from the
            ' footprint corner.
            g.Restore(gsNull) 'restore cplot

            'cut line for knickachse
            gsNull = g.Save()
            ' The knick line spans the top flange; when the bottom flange is wider it is shifted
            ' up by half the width difference to match the centred top flange.
            If geometrie.BreiteOben < geometrie.BreiteUnten Then
                g.TranslateTransform(0, (geometrie.BreiteUnten - geometrie.BreiteOben) / 2 * s)
            End If
            g.DrawLine(penLine, geometrie.KnickAchse * s, 0, geometrie.KnickAchse * s, geometrie.BreiteOben * s)

            'draw pointload
            Dim PLL As cPointLoadList = .GetCurrentGeometry.Punktlasten
            ' Each point load is drawn at its dX, dY times the scale; the shared symbol's pens and
            ' brush are set again before every draw because other views and the drag preview also
            ' change them.
            For i As Integer = 0 To PLL.Count - 1
                g.Restore(gsNull) 'restore cplot
                gsNull = g.Save()
                g.TranslateTransform(PLL(i).dX * s, PLL(i).dY * s)
                cGraphSymbol_PointLoad.penAxe = penPointLoadAxe
                cGraphSymbol_PointLoad.penSymbol = penPointLoadSymbol
                cGraphSymbol_PointLoad.brushSymbol = brushPointLoadSymbol
                cGraphSymbol_PointLoad.Draw(i)
                ' The selection frame is only added for the selected load and only while the
                ' weight tab, named "tpGewicht", is the active data section.
                If i = PLL.SelectedIndex AndAlso DataSectionName = "tpGewicht" Then
                    cGraphSymbol_ItemSelection.Draw(New SizeF(cGraphSymbol_PointLoad.AxeLenght, cGraphSymbol_PointLoad.AxeLenght))
                End If
            Next

            'Draw Suspension symbol
            If MyDataBox.LocalPosition.Results.IsValid Then
                ' Traverse and DoppelTraverse each get their own symbol; any other suspension type
                ' only gets the rope symbol below.
                If .GehaengeTyp = cInputData.enGehaengeTyp.Traverse Then
                    g.Restore(gsNull) 'restore cplot
                    gsNull = g.Save()
                    cGraphSymbol_Traverse.Draw(s, enViewType.Top)
                ElseIf .GehaengeTyp = cInputData.enGehaengeTyp.DoppelTraverse Then
                    g.Restore(gsNull) 'restore cplot
                    gsNull = g.Save()
                    cGraphSymbol_DoppelTraverse.Draw(s)
                End If

                g.Restore(gsNull) 'restore cplot
                gsNull = g.Save()
                cGraphSymbol_Seilen.Draw(s)


                'Draw Schwerpunkt
                With MyDataBox.LocalPosition.Results
                    ' The check admits plate types and the three beam types, Balken_Binder among
                    ' them; for other element types the centre of gravity is not drawn.
                    If elemType = cInputData.enElementTyp.Platte_Standard _
                        Or elemType = cInputData.enElementTyp.Platte_Pi _
                        Or elemType = cInputData.enElementTyp.Platte_Kassettendecke _
                        Or elemType = cInputData.enElementTyp.Balken_Rechteck _
                        Or elemType = cInputData.enElementTyp.Balken_Doppel_T_Traeger _
                        Or elemType = cInputData.enElementTyp.Balken_Binder Then

                        g.Restore(gsNull) 'restore cplot
                        gsNull = g.Save()
                        ' In plan the centre of gravity is placed with its X and Y coordinates.
                        g.TranslateTransform(.Schwerpunkt.X * s, .Schwerpunkt.Y * s)
                        cGraphSymbol_HeavinessCenter.Draw(0)
                    End If
                End With

                'Draw Anchors
                Dim NoAnkerAvailable As Boolean = True
                With MyDataBox.LocalPosition.InputData
                    For i As Integer = 0 To .AnkerLage.Count - 1
                        If .AnkerLage(i).dX <> 0 OrElse .AnkerLage(i).dY <> 0 Then
                            NoAnkerAvailable = False
                            Exit For
                        End If
                    Next
                End With
                If Not NoAnkerAvailable Then
                    With MyDataBox.LocalPosition.InputData
                        For i As Integer = 0 To .AnkerLage.Count - 1
                            g.Restore(gsNull) 'restore cplot
                            gsNull = g.Save()
                            g.TranslateTransform(.AnkerLage(i).dX * s,
                                                 .AnkerLage(i).dY * s)
                            ' Valid and invalid anchors get different pens and brushes, set on the
                            ' shared symbol before each draw.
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
                            ' The selection frame appears only in manual placement mode, for the
                            ' selected anchor, and while the anchor tab "tpAnkerAnordnung" is
                            ' active.
                            If .AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.manuell _
                               AndAlso i = .AnkerLage.SelectedIndex _
                               AndAlso DataSectionName = "tpAnkerAnordnung" Then
                                cGraphSymbol_ItemSelection.Draw(New SizeF(cGraphSymbol_Anchor.AxeLenght, cGraphSymbol_Anchor.AxeLenght))
                            End If
                        Next
                    End With
                End If

            End If


            'Draw dimension lines
            If cDimensionLine.Visible Then
                ' Dimension lines are drawn from gs, the unflipped state, so positive Y points
                ' down, below the footprint, and negative Y points above it.
                With MyDataBox.LocalPosition.InputData
                    'length
                    g.Restore(gs) 'restore cplot
                    gs = g.Save()
                    ' The overall length line sits one gap below the bottom edge of the footprint.
                    g.TranslateTransform(0, cDimensionLine.DimLinesGap)
                    If Not r.Width = 0 Then cDimensionLine.Draw(r.Width, " L ")

                    'draw height
                    g.Restore(gs) 'restore cplot
                    gs = g.Save()
                    ' After turning -90 degrees local X runs up the screen and local Y runs right,
                    ' so moving by -gap in Y puts the width line one gap left of the footprint.
                    g.RotateTransform(-90)
                    g.TranslateTransform(0, -cDimensionLine.DimLinesGap)
                    If Not r.Height = 0 Then cDimensionLine.Draw(r.Height, " B ")

                    ''Knickachse
                    g.Restore(gs) 'restore cplot
                    gs = g.Save()
                    ' Moving up by the scaled footprint width plus one gap places the knick chain
                    ' above the top edge: L1 from the start to the knick, then the remaining
                    ' length from the knick to the end.
                    g.TranslateTransform(0, -(r.Height * s + cDimensionLine.DimLinesGap))
                    If Not geometrie.KnickAchse = 0 Then
                        cDimensionLine.Draw(geometrie.KnickAchse, " L1 ")
                        ' The second segment must start at the knick, so the origin is moved there
                        ' only when L1 was drawn; with a knick at 0 the remainder starts at the
                        ' origin and equals the full length.
                        g.TranslateTransform(geometrie.KnickAchse * s, 0)
                    End If
                    If Not geometrie.BauteilLaenge - geometrie.KnickAchse = 0 Then cDimensionLine.Draw(geometrie.BauteilLaenge - geometrie.KnickAchse, "")

                    'Anchorpositions x
                    If .AnkerAnzahl = 2 Then
                        If Not r.Width = 0 Then
                            g.Restore(gs) 'restore cplot
                            gs = g.Save()
                            g.TranslateTransform(0, cDimensionLine.DimLinesGap * 2)
                            cDimensionLine.Draw(.AnkerLage(0).dX, " <A1x ")
                            g.Restore(gs) 'restore cplot
                            gs = g.Save()
                            g.TranslateTransform(.AnkerLage(0).dX * s, cDimensionLine.DimLinesGap * 2)
                            cDimensionLine.Draw(.AnkerLage(1).dX - .AnkerLage(0).dX, " A1x<>A2x ")
                            g.Restore(gs) 'restore cplot
                            gs = g.Save()
                            g.TranslateTransform(.AnkerLage(1).dX * s, cDimensionLine.DimLinesGap * 2)
                            cDimensionLine.Draw(r.Width - .AnkerLage(1).dX, " A2x> ")
                        End If

                        'anchorpositions y
                        If Not r.Height = 0 Then
                            g.Restore(gs) 'restore cplot
                            gs = g.Save()
                            g.RotateTransform(-90)
                            g.TranslateTransform(0, -cDimensionLine.DimLinesGap * 2)
                            cDimensionLine.Draw(.AnkerLage(0).dY, " <A1y ")
                            g.Restore(gs) 'restore cplot
                            gs = g.Save()
                            g.RotateTransform(-90)
                            g.TranslateTransform(.AnkerLage(0).dY * s, -cDimensionLine.DimLinesGap * 2)
                            cDimensionLine.Draw(r.Height - .AnkerLage(0).dY, " A1y> ")

                        End If
                    End If

                    'Anchorpositions x
                    If .AnkerAnzahl = 4 Then
                        If Not r.Width = 0 Then
                            g.Restore(gs) 'restore cplot
                            gs = g.Save()
                            g.TranslateTransform(0, cDimensionLine.DimLinesGap * 2)
                            cDimensionLine.Draw(.AnkerLage(0).dX, " <A1x ")
                            g.Restore(gs) 'restore cplot
                            gs = g.Save()
                            g.TranslateTransform(.AnkerLage(0).dX * s, cDimensionLine.DimLinesGap * 2)
                            cDimensionLine.Draw(.AnkerLage(1).dX - .AnkerLage(0).dX, " A1x<>A2x ")
                            g.Restore(gs) 'restore cplot
                            gs = g.Save()
                            g.TranslateTransform(.AnkerLage(1).dX * s, cDimensionLine.DimLinesGap * 2)
                            cDimensionLine.Draw(.AnkerLage(2).dX - .AnkerLage(1).dX, " A2x<>A3x ")
                            g.Restore(gs) 'restore cplot
                            gs = g.Save()
                            g.TranslateTransform(.AnkerLage(2).dX * s, cDimensionLine.DimLinesGap * 2)
                            cDimensionLine.Draw(.AnkerLage(3).dX - .AnkerLage(2).dX, " A3x<>A4x ")
                            g.Restore(gs) 'restore cplot
                            gs = g.Save()
                            g.TranslateTransform(.AnkerLage(3).dX * s, cDimensionLine.DimLinesGap * 2)
                            cDimensionLine.Draw(r.Width - .AnkerLage(3).dX, " A4x> ")
                        End If

                        'anchorpositions y
                        If Not r.Height = 0 Then
                            g.Restore(gs) 'restore cplot
                            gs = g.Save()
                            g.RotateTransform(-90)
                            g.TranslateTransform(0, -cDimensionLine.DimLinesGap * 2)
                            cDimensionLine.Draw(.AnkerLage(0).dY, " <A1y ")
                            g.Restore(gs) 'restore cplot
                            gs = g.Save()
                            g.RotateTransform(-90)
                            g.TranslateTransform(.AnkerLage(0).dY * s, -cDimensionLine.DimLinesGap * 2)
                            cDimensionLine.Draw(r.Height - .AnkerLage(0).dY, " A1y> ")

                        End If
                    End If

                End With
            End If
        End With
        ' Leaves g without any transform so later painting on the same Graphics is not shifted or
        ' flipped.
        g.ResetTransform()
    End Sub


    ''' <summary>
    ''' Draws the elevation: the outline runs along the bottom at height 0 and along the top from
    ''' the start height to the middle height at the knick and on to the end height. Inner lines
    ''' show the flange and slope boundaries, horizontal at the bottom and following the sloped top
    ''' above. SetNullPt places the origin; gs and gsNull are restored here without being saved in
    ''' this method, so they have to hold states from an earlier call.
    ''' </summary>
    Protected Overrides Sub Draw_FRONT(elemType As cInputData.enElementTyp)

        Dim InputData As cInputData = MyDataBox.LocalPosition.InputData
        With InputData
            Dim geometrie As cGeometrie_BalkenBinder = .Geom_BalkenBinder
            g.ResetTransform()

            'Determine max height
            Dim bauteilHoehe As Single = Math.Max(geometrie.BinderHoeheStart, geometrie.BinderHoeheEnde)
            bauteilHoehe = Math.Max(bauteilHoehe, geometrie.BinderHoeheMitte)
            Dim bauteilLaenge As Single = geometrie.BauteilLaenge

            'Draw rect area
            Dim r As New Drawing.RectangleF(0, 0, 1, 1)
            r.Width = bauteilHoehe
            r.Height = bauteilLaenge
            r.X += PreviewAreaOffset.X
            r.Y += PreviewAreaOffset.Y

            'Set Nullpoint for drawing
            Dim ptNull As PointF = SetNullPt(geometrie,
                                             bauteilHoehe,
                                             bauteilLaenge)

            Dim arrPTs As New List(Of PointF)
            ' Outline points in order: origin, bottom right, end height, middle height at the
            ' knick, start height and back to the origin, closing the five-sided profile.
            arrPTs.Add(New PointF(0,
                                  0))
            arrPTs.Add(New PointF(geometrie.BauteilLaenge * s,
                                  0))
            arrPTs.Add(New PointF(geometrie.BauteilLaenge * s,
                                  geometrie.BinderHoeheEnde * s))
            arrPTs.Add(New PointF(geometrie.KnickAchse * s,
                                  geometrie.BinderHoeheMitte * s))
            arrPTs.Add(New PointF(0,
                                  geometrie.BinderHoeheStart * s))
            arrPTs.Add(New PointF(0,
                                  0))
            ' Reversing only changes the direction the outline is traced; the filled shape stays
            ' the same.
            arrPTs.Reverse()
            Dim arrPTsArr() As PointF = arrPTs.ToArray
            Dim arrByte As New List(Of Byte)
            ' Every point gets type 1, which marks a line segment in a GraphicsPath, so the path
            ' is a chain of straight edges through all points.
            For i As Integer = 0 To arrPTs.Count - 1
                arrByte.Add(1)
            Next
            arrByte.Reverse()
            Dim arrType() As Byte = arrByte.ToArray
            Dim polyGP As New Drawing2D.GraphicsPath(arrPTsArr, arrType)
            g.FillPath(brushFilling, polyGP)
            g.DrawPath(penLine, polyGP)

            ' Bottom flange: one horizontal line at the flange depth gu and one at gu plus the
            ' lower slope su, across the full length.
            g.DrawLine(penLine, 0, geometrie.HoeheGurtUnten * s, bauteilLaenge * s, geometrie.HoeheGurtUnten * s)
            g.DrawLine(penLine, 0, (geometrie.HoeheGurtUnten + geometrie.HoeheSchraegeUnten) * s, bauteilLaenge * s, (geometrie.HoeheGurtUnten + geometrie.HoeheSchraegeUnten) * s)
            ' The boundary between upper slope and web follows the top edge lowered by go + so,
            ' from the start to the knick and then to the end. Example: start height 1.0, go 0.1
            ' and so 0.05 put it at 0.85 at the start.
            g.DrawLine(penLine, 0, (geometrie.BinderHoeheStart - geometrie.HoeheGurtOben - geometrie.HoeheSchraegeOben) * s, geometrie.KnickAchse * s, (geometrie.BinderHoeheMitte - geometrie.HoeheGurtOben - geometrie.HoeheSchraegeOben) * s)
            g.DrawLine(penLine, geometrie.KnickAchse * s, (geometrie.BinderHoeheMitte - geometrie.HoeheGurtOben - geometrie.HoeheSchraegeOben) * s, bauteilLaenge * s, (geometrie.BinderHoeheEnde - geometrie.HoeheGurtOben - geometrie.HoeheSchraegeOben) * s)
            ' The lower edge of the top flange follows the top edge lowered by go only, in the
            ' same two pieces.
            g.DrawLine(penLine, 0, (geometrie.BinderHoeheStart - geometrie.HoeheGurtOben) * s, geometrie.KnickAchse * s, (geometrie.BinderHoeheMitte - geometrie.HoeheGurtOben) * s)
            g.DrawLine(penLine, geometrie.KnickAchse * s, (geometrie.BinderHoeheMitte - geometrie.HoeheGurtOben) * s, bauteilLaenge * s, (geometrie.BinderHoeheEnde - geometrie.HoeheGurtOben) * s)

            'Draw Schwerpunkt
            If MyDataBox.LocalPosition.Results.IsValid Then
                With MyDataBox.LocalPosition.Results
                    g.Restore(gsNull) 'restore cplot
                    gsNull = g.Save()
                    ' In elevation the centre of gravity uses X along the length and Z as height.
                    g.TranslateTransform(.Schwerpunkt.X * s, .Schwerpunkt.Z * s)
                    cGraphSymbol_HeavinessCenter.Draw(-1)
                End With

                ' Anchors and suspension are drawn by shared helpers that take the height and the
                ' view type; they sit inside the valid-results block like the centre of gravity.
                DrawAnker(bauteilHoehe, enViewType.Front)
                DrawGehaenge(ptNull, bauteilHoehe, bauteilLaenge, enViewType.Front)
            End If


            'Draw dimension lines
            If cDimensionLine.Visible Then
                With MyDataBox.LocalPosition.InputData
                    'draw length
                    g.Restore(gs) 'restore cplot
                    gs = g.Save()
                    ' The overall length line sits two gaps out and the knick chain one gap out,
                    ' so the finer split is nearer to the outline.
                    g.TranslateTransform(0, 2 * cDimensionLine.DimLinesGap)
                    If Not bauteilLaenge = 0 AndAlso
                            Not bauteilHoehe = 0 Then cDimensionLine.Draw(bauteilLaenge, " L ")


                    ''Knickachse
                    g.Restore(gs) 'restore cplot
                    gs = g.Save()
                    g.TranslateTransform(0, cDimensionLine.DimLinesGap)
                    If Not geometrie.KnickAchse = 0 AndAlso
                                Not bauteilHoehe = 0 Then cDimensionLine.Draw(geometrie.KnickAchse, " L1 ")
                    ' This move runs even when L1 was skipped; with a knick at 0 it moves nothing,
                    ' and the remainder then covers the full length.
                    g.TranslateTransform(geometrie.KnickAchse * s, 0)
                    If Not geometrie.BauteilLaenge - geometrie.KnickAchse = 0 AndAlso
                                Not bauteilHoehe = 0 Then cDimensionLine.Draw(geometrie.BauteilLaenge - geometrie.KnickAchse, "")

                    'draw height
                    g.Restore(gs) 'restore cplot
                    gs = g.Save()
                    g.RotateTransform(-90)
                    ' On the left side the overall height H sits two gaps out and the start height
                    ' h1 one gap out; the end height h2 is placed on the right, past the scaled
                    ' length plus one gap.
                    g.TranslateTransform(0, -2 * cDimensionLine.DimLinesGap)
                    If Not bauteilLaenge = 0 AndAlso
                                Not bauteilHoehe = 0 Then cDimensionLine.Draw(bauteilHoehe, " H ")

                    g.Restore(gs) 'restore cplot
                    gs = g.Save()
                    g.RotateTransform(-90)
                    g.TranslateTransform(0, -1 * cDimensionLine.DimLinesGap)
                    If Not bauteilLaenge = 0 AndAlso
                               Not geometrie.BinderHoeheStart = 0 Then cDimensionLine.Draw(geometrie.BinderHoeheStart, " h1 ")

                    g.Restore(gs) 'restore cplot
                    gs = g.Save()
                    g.RotateTransform(-90)
                    g.TranslateTransform(0, geometrie.BauteilLaenge * s + cDimensionLine.DimLinesGap)
                    If Not bauteilLaenge = 0 AndAlso
                               Not geometrie.BinderHoeheEnde = 0 Then cDimensionLine.Draw(geometrie.BinderHoeheEnde, " h2 ")

                    'Anchorpositions x
                    If .AnkerAnzahl = 2 Then
                        If Not bauteilLaenge = 0 AndAlso
                                    Not bauteilHoehe = 0 Then
                            g.Restore(gs) 'restore cplot
                            gs = g.Save()
                            g.TranslateTransform(0, cDimensionLine.DimLinesGap * 3)
                            cDimensionLine.Draw(.AnkerLage(0).dX,
                                                " <A1x ")
                            g.Restore(gs) 'restore cplot
                            gs = g.Save()
                            g.TranslateTransform(.AnkerLage(0).dX * s, cDimensionLine.DimLinesGap * 3)
                            cDimensionLine.Draw(.AnkerLage(1).dX - .AnkerLage(0).dX,
                                                " A1x<>A2x ")
                            g.Restore(gs) 'restore cplot
                            gs = g.Save()
                            g.TranslateTransform(.AnkerLage(1).dX * s, cDimensionLine.DimLinesGap * 3)
                            cDimensionLine.Draw(bauteilLaenge - .AnkerLage(1).dX,
                                                " A2x> ")
                        End If
                    End If

                    If .AnkerAnzahl = 4 Then
                        If Not bauteilLaenge = 0 AndAlso
                                    Not bauteilHoehe = 0 Then
                            g.Restore(gs) 'restore cplot
                            gs = g.Save()
                            g.TranslateTransform(0, cDimensionLine.DimLinesGap * 3)
                            cDimensionLine.Draw(.AnkerLage(0).dX,
                                                " <A1x ")
                            g.Restore(gs) 'restore cplot
                            gs = g.Save()
                            g.TranslateTransform(.AnkerLage(0).dX * s, cDimensionLine.DimLinesGap * 3)
                            cDimensionLine.Draw(.AnkerLage(1).dX - .AnkerLage(0).dX,
                                                " A1x<>A2x ")
                            g.Restore(gs) 'restore cplot
                            gs = g.Save()
                            g.TranslateTransform(.AnkerLage(1).dX * s, cDimensionLine.DimLinesGap * 3)
                            cDimensionLine.Draw(.AnkerLage(2).dX - .AnkerLage(1).dX,
                                                " A2x<>A3x ")
                            g.Restore(gs) 'restore cplot
                            gs = g.Save()
                            g.TranslateTransform(.AnkerLage(2).dX * s, cDimensionLine.DimLinesGap * 3)
                            cDimensionLine.Draw(.AnkerLage(3).dX - .AnkerLage(2).dX,
                                                " A3x<>A4x ")
                            g.Restore(gs) 'restore cplot
                            gs = g.Save()
                            g.TranslateTransform(.AnkerLage(3).dX * s, cDimensionLine.DimLinesGap * 3)
                            cDimensionLine.Draw(bauteilLaenge - .AnkerLage(3).dX,
                                                " A4x> ")
                        End If
                    End If

                End With
            End If

        End With
        g.ResetTransform()
    End Sub

    ''' <summary>
    ''' Draws the end view as three cross-section profiles at the start, middle and end heights,
    ''' stacked on a common base. Between them, rectangles of top-flange width show the sloped top
    ''' surface, and vertical lines mark where the top-flange underside runs along the sides. The
    ''' start and middle profiles are filled white and the end profile is drawn last with the
    ''' filling brush, so it covers the others.
    ''' </summary>
    Protected Overrides Sub Draw_RIGHT(elemType As cInputData.enElementTyp)

        Dim InputData As cInputData = MyDataBox.LocalPosition.InputData
        With InputData
            Dim geometrie As cGeometrie_BalkenBinder = .Geom_BalkenBinder
            g.ResetTransform()

            'Draw rect area
            Dim r As New Drawing.RectangleF(0, 0, 1, 1)
            ' A copy of s under a local name; both names hold the same value throughout this
            ' method.
            Dim bauteilSkalierung As Single = Me.s
            ' The view is as wide as the wider flange and as tall as the highest of the three
            ' heights.
            r.Width = Math.Max(geometrie.BreiteOben, geometrie.BreiteUnten)
            r.Height = Math.Max(geometrie.BinderHoeheStart, geometrie.BinderHoeheEnde)
            r.Height = Math.Max(r.Height, geometrie.BinderHoeheMitte)
            r.X += PreviewAreaOffset.X
            r.Y += PreviewAreaOffset.Y

            'Set Nullpoint for drawing
            Dim ptNull As PointF = SetNullPt(geometrie,
                                             r.Height,
                                             r.Width)

            'Draw upper side
            g.Restore(gsNull) 'restore cplot
            gsNull = g.Save()
            ' Each profile is drawn from a frame moved up by its own height; its points then go
            ' from 0 down to minus that height, so all three share the same base line.
            g.TranslateTransform(0, geometrie.BinderHoeheStart * bauteilSkalierung)
            Dim arrPTs As New List(Of PointF)
            ' Points run around the section: top flange of width bo and depth go, the slope to the
            ' web width bm over so, the web, the slope to bu over su, and the bottom flange of
            ' depth gu. All are centred on half the view width. Example: view width 0.4, bo 0.3
            ' gives the left top corner at (0.2 - 0.15) * s = 0.05 * s.
            arrPTs.Add(New PointF(r.Width / 2 * bauteilSkalierung - geometrie.BreiteOben / 2 * bauteilSkalierung,
                                  0))
            arrPTs.Add(New PointF(r.Width / 2 * bauteilSkalierung - geometrie.BreiteOben / 2 * bauteilSkalierung,
                                  -geometrie.HoeheGurtOben * bauteilSkalierung))
            arrPTs.Add(New PointF(r.Width / 2 * bauteilSkalierung - geometrie.BreiteMitte / 2 * bauteilSkalierung,
                                  -(geometrie.HoeheGurtOben + geometrie.HoeheSchraegeOben) * bauteilSkalierung))
            arrPTs.Add(New PointF(r.Width / 2 * bauteilSkalierung - geometrie.BreiteMitte / 2 * bauteilSkalierung,
                                  -(geometrie.BinderHoeheStart - geometrie.HoeheGurtUnten - geometrie.HoeheSchraegeUnten) * bauteilSkalierung))
            arrPTs.Add(New PointF(r.Width / 2 * bauteilSkalierung - geometrie.BreiteUnten / 2 * bauteilSkalierung,
                                  -(geometrie.BinderHoeheStart - geometrie.HoeheGurtUnten) * bauteilSkalierung))
            arrPTs.Add(New PointF(r.Width / 2 * bauteilSkalierung - geometrie.BreiteUnten / 2 * bauteilSkalierung,
                                  -geometrie.BinderHoeheStart * bauteilSkalierung))
            arrPTs.Add(New PointF(r.Width / 2 * bauteilSkalierung + geometrie.BreiteUnten / 2 * bauteilSkalierung,
                                  -geometrie.BinderHoeheStart * bauteilSkalierung))
            arrPTs.Add(New PointF(r.Width / 2 * bauteilSkalierung + geometrie.BreiteUnten / 2 * bauteilSkalierung,
                                  -(geometrie.BinderHoeheStart - geometrie.HoeheGurtUnten) * bauteilSkalierung))
            arrPTs.Add(New PointF(r.Width / 2 * bauteilSkalierung + geometrie.BreiteMitte / 2 * bauteilSkalierung,
                                  -(geometrie.BinderHoeheStart - geometrie.HoeheGurtUnten - geometrie.HoeheSchraegeUnten) * bauteilSkalierung))
            arrPTs.Add(New PointF(r.Width / 2 * bauteilSkalierung + geometrie.BreiteMitte / 2 * bauteilSkalierung,
                                  -(geometrie.HoeheGurtOben + geometrie.HoeheSchraegeOben) * bauteilSkalierung))
            arrPTs.Add(New PointF(r.Width / 2 * bauteilSkalierung + geometrie.BreiteOben / 2 * bauteilSkalierung,
                                  -geometrie.HoeheGurtOben * bauteilSkalierung))
            arrPTs.Add(New PointF(r.Width / 2 * bauteilSkalierung + geometrie.BreiteOben / 2 * bauteilSkalierung,
                                  0))
            arrPTs.Add(New PointF(r.Width / 2 * bauteilSkalierung - geometrie.BreiteOben / 2 * bauteilSkalierung,
                                  0))
            arrPTs.Reverse()
            Dim arrPTsArr() As PointF = arrPTs.ToArray
            Dim arrByte As New List(Of Byte)
            For i As Integer = 0 To arrPTs.Count - 1
                arrByte.Add(1)
            Next
            arrByte.Reverse()
            Dim arrType() As Byte = arrByte.ToArray
            Dim polyGP As New Drawing2D.GraphicsPath(arrPTsArr, arrType)
            g.FillPath(Brushes.White, polyGP)
            g.DrawPath(penLine, polyGP)

            'Draw side facing
            g.Restore(gsNull) 'restore cplot
            gsNull = g.Save()
            ' The rectangle covers the height difference between the start and middle top edges,
            ' beginning at the lower of the two, with the top-flange width and left edge. Example:
            ' start 1.0 and middle 1.4 give a rectangle from 1.0 with a height of 0.4.
            g.TranslateTransform((r.Width - geometrie.BreiteOben) / 2 * bauteilSkalierung, Math.Min(geometrie.BinderHoeheStart, geometrie.BinderHoeheMitte) * bauteilSkalierung)
            Dim r1 As New RectangleF(0, 0, 1, 1)
            r1.Width = geometrie.BreiteOben * s
            r1.Height = Math.Abs(geometrie.BinderHoeheMitte - geometrie.BinderHoeheStart) * s
            g.FillRectangle(Brushes.White, r1.X, r1.Y, r1.Width, r1.Height)
            g.DrawRectangle(penLine, r1.X, r1.Y, r1.Width, r1.Height)

            'Draw upper side
            g.Restore(gsNull) 'restore cplot
            gsNull = g.Save()
            g.TranslateTransform(0, geometrie.BinderHoeheMitte * bauteilSkalierung)
            arrPTs = New List(Of PointF)
            arrPTs.Add(New PointF(r.Width / 2 * bauteilSkalierung - geometrie.BreiteOben / 2 * bauteilSkalierung,
                                  0))
            arrPTs.Add(New PointF(r.Width / 2 * bauteilSkalierung - geometrie.BreiteOben / 2 * bauteilSkalierung,
                                  -geometrie.HoeheGurtOben * bauteilSkalierung))
            arrPTs.Add(New PointF(r.Width / 2 * bauteilSkalierung - geometrie.BreiteMitte / 2 * bauteilSkalierung,
                                  -(geometrie.HoeheGurtOben + geometrie.HoeheSchraegeOben) * bauteilSkalierung))
            arrPTs.Add(New PointF(r.Width / 2 * bauteilSkalierung - geometrie.BreiteMitte / 2 * bauteilSkalierung,
                                  -(geometrie.BinderHoeheMitte - geometrie.HoeheGurtUnten - geometrie.HoeheSchraegeUnten) * bauteilSkalierung))
            arrPTs.Add(New PointF(r.Width / 2 * bauteilSkalierung - geometrie.BreiteUnten / 2 * bauteilSkalierung,
                                  -(geometrie.BinderHoeheMitte - geometrie.HoeheGurtUnten) * bauteilSkalierung))
            arrPTs.Add(New PointF(r.Width / 2 * bauteilSkalierung - geometrie.BreiteUnten / 2 * bauteilSkalierung,
                                  -geometrie.BinderHoeheMitte * bauteilSkalierung))
            arrPTs.Add(New PointF(r.Width / 2 * bauteilSkalierung + geometrie.BreiteUnten / 2 * bauteilSkalierung,
                                  -geometrie.BinderHoeheMitte * bauteilSkalierung))
            arrPTs.Add(New PointF(r.Width / 2 * bauteilSkalierung + geometrie.BreiteUnten / 2 * bauteilSkalierung,
                                  -(geometrie.BinderHoeheMitte - geometrie.HoeheGurtUnten) * bauteilSkalierung))
            arrPTs.Add(New PointF(r.Width / 2 * bauteilSkalierung + geometrie.BreiteMitte / 2 * bauteilSkalierung,
                                  -(geometrie.BinderHoeheMitte - geometrie.HoeheGurtUnten - geometrie.HoeheSchraegeUnten) * bauteilSkalierung))
            arrPTs.Add(New PointF(r.Width / 2 * bauteilSkalierung + geometrie.BreiteMitte / 2 * bauteilSkalierung,
                                  -(geometrie.HoeheGurtOben + geometrie.HoeheSchraegeOben) * bauteilSkalierung))
            arrPTs.Add(New PointF(r.Width / 2 * bauteilSkalierung + geometrie.BreiteOben / 2 * bauteilSkalierung,
                                  -geometrie.HoeheGurtOben * bauteilSkalierung))
            arrPTs.Add(New PointF(r.Width / 2 * bauteilSkalierung + geometrie.BreiteOben / 2 * bauteilSkalierung,
                                  0))
            arrPTs.Add(New PointF(r.Width / 2 * bauteilSkalierung - geometrie.BreiteOben / 2 * bauteilSkalierung,
                                  0))
            arrPTs.Reverse()
            arrPTsArr = arrPTs.ToArray
            arrByte = New List(Of Byte)
            For i As Integer = 0 To arrPTs.Count - 1
                arrByte.Add(1)
            Next
            arrByte.Reverse()
            arrType = arrByte.ToArray
            polyGP = New Drawing2D.GraphicsPath(arrPTsArr, arrType)
            g.FillPath(Brushes.White, polyGP)
            g.DrawPath(penLine, polyGP)

            'Draw side facing
            g.Restore(gsNull) 'restore cplot
            gsNull = g.Save()
            ' Same filler between the middle and end heights; if both are equal its height is 0
            ' and only a flat outline remains.
            g.TranslateTransform((r.Width - geometrie.BreiteOben) / 2 * bauteilSkalierung, Math.Min(geometrie.BinderHoeheEnde, geometrie.BinderHoeheMitte) * bauteilSkalierung)
            Dim r2 As New RectangleF(0, 0, 1, 1)
            r2.Width = geometrie.BreiteOben * s
            r2.Height = Math.Abs(geometrie.BinderHoeheMitte - geometrie.BinderHoeheEnde) * s
            g.FillRectangle(Brushes.White, r2.X, r2.Y, r2.Width, r2.Height)
            g.DrawRectangle(penLine, r2.X, r2.Y, r2.Width, r2.Height)

            'Draw upper side
            g.Restore(gsNull) 'restore cplot
            gsNull = g.Save()
            g.TranslateTransform(0, geometrie.BinderHoeheEnde * bauteilSkalierung)
            arrPTs = New List(Of PointF)
            arrPTs.Add(New PointF(r.Width / 2 * bauteilSkalierung - geometrie.BreiteOben / 2 * bauteilSkalierung,
                                  0))
            arrPTs.Add(New PointF(r.Width / 2 * bauteilSkalierung - geometrie.BreiteOben / 2 * bauteilSkalierung,
                                  -geometrie.HoeheGurtOben * bauteilSkalierung))
            arrPTs.Add(New PointF(r.Width / 2 * bauteilSkalierung - geometrie.BreiteMitte / 2 * bauteilSkalierung,
                                  -(geometrie.HoeheGurtOben + geometrie.HoeheSchraegeOben) * bauteilSkalierung))
            arrPTs.Add(New PointF(r.Width / 2 * bauteilSkalierung - geometrie.BreiteMitte / 2 * bauteilSkalierung,
                                  -(geometrie.BinderHoeheEnde - geometrie.HoeheGurtUnten - geometrie.HoeheSchraegeUnten) * bauteilSkalierung))
            arrPTs.Add(New PointF(r.Width / 2 * bauteilSkalierung - geometrie.BreiteUnten / 2 * bauteilSkalierung,
                                  -(geometrie.BinderHoeheEnde - geometrie.HoeheGurtUnten) * bauteilSkalierung))
            arrPTs.Add(New PointF(r.Width / 2 * bauteilSkalierung - geometrie.BreiteUnten / 2 * bauteilSkalierung,
                                  -geometrie.BinderHoeheEnde * bauteilSkalierung))
            arrPTs.Add(New PointF(r.Width / 2 * bauteilSkalierung + geometrie.BreiteUnten / 2 * bauteilSkalierung,
                                  -geometrie.BinderHoeheEnde * bauteilSkalierung))
            arrPTs.Add(New PointF(r.Width / 2 * bauteilSkalierung + geometrie.BreiteUnten / 2 * bauteilSkalierung,
                                  -(geometrie.BinderHoeheEnde - geometrie.HoeheGurtUnten) * bauteilSkalierung))
            arrPTs.Add(New PointF(r.Width / 2 * bauteilSkalierung + geometrie.BreiteMitte / 2 * bauteilSkalierung,
                                  -(geometrie.BinderHoeheEnde - geometrie.HoeheGurtUnten - geometrie.HoeheSchraegeUnten) * bauteilSkalierung))
            arrPTs.Add(New PointF(r.Width / 2 * bauteilSkalierung + geometrie.BreiteMitte / 2 * bauteilSkalierung,
                                  -(geometrie.HoeheGurtOben + geometrie.HoeheSchraegeOben) * bauteilSkalierung))
            arrPTs.Add(New PointF(r.Width / 2 * bauteilSkalierung + geometrie.BreiteOben / 2 * bauteilSkalierung,
                                  -geometrie.HoeheGurtOben * bauteilSkalierung))
            arrPTs.Add(New PointF(r.Width / 2 * bauteilSkalierung + geometrie.BreiteOben / 2 * bauteilSkalierung,
                                  0))
            arrPTs.Add(New PointF(r.Width / 2 * bauteilSkalierung - geometrie.BreiteOben / 2 * bauteilSkalierung,
                                  0))
            arrPTs.Reverse()
            arrPTsArr = arrPTs.ToArray
            arrByte = New List(Of Byte)
            For i As Integer = 0 To arrPTs.Count - 1
                arrByte.Add(1)
            Next
            arrByte.Reverse()
            arrType = arrByte.ToArray
            polyGP = New Drawing2D.GraphicsPath(arrPTsArr, arrType)
            g.FillPath(brushFilling, polyGP)
            g.DrawPath(penLine, polyGP)
            g.TranslateTransform(0, 0)

            'Draw side facing
            g.Restore(gsNull) 'restore cplot
            gsNull = g.Save()
            ' Vertical lines at both side edges of the top flange join the flange-underside
            ' heights of the start, middle and end sections.
            g.TranslateTransform((r.Width - geometrie.BreiteOben) / 2 * bauteilSkalierung, 0)
            g.DrawLine(penLine, 0, (geometrie.BinderHoeheStart - geometrie.HoeheGurtOben) * bauteilSkalierung, 0, (geometrie.BinderHoeheMitte - geometrie.HoeheGurtOben) * bauteilSkalierung)
            g.DrawLine(penLine, 0, (geometrie.BinderHoeheMitte - geometrie.HoeheGurtOben) * bauteilSkalierung, 0, (geometrie.BinderHoeheEnde - geometrie.HoeheGurtOben) * bauteilSkalierung)
            g.DrawLine(penLine, geometrie.BreiteOben * s, (geometrie.BinderHoeheStart - geometrie.HoeheGurtOben) * bauteilSkalierung, geometrie.BreiteOben * s, (geometrie.BinderHoeheMitte - geometrie.HoeheGurtOben) * bauteilSkalierung)
            g.DrawLine(penLine, geometrie.BreiteOben * s, (geometrie.BinderHoeheMitte - geometrie.HoeheGurtOben) * bauteilSkalierung, geometrie.BreiteOben * s, (geometrie.BinderHoeheEnde - geometrie.HoeheGurtOben) * bauteilSkalierung)

            'Draw Schwerpunkt
            If MyDataBox.LocalPosition.Results.IsValid Then
                With MyDataBox.LocalPosition.Results
                    g.Restore(gsNull) 'restore cplot
                    gsNull = g.Save()
                    ' In the end view the centre of gravity uses Y across the width and Z as
                    ' height.
                    g.TranslateTransform(.Schwerpunkt.Y * s, .Schwerpunkt.Z * s)
                    cGraphSymbol_HeavinessCenter.Draw(-1)
                End With

                DrawAnker(r.Height, enViewType.Right)
                DrawGehaenge(ptNull, r.Height, r.Width, enViewType.Right)
            End If

            'Draw dimension lines
            If cDimensionLine.Visible Then
                With MyDataBox.LocalPosition.InputData
                    'draw length
                    g.Restore(gs) 'restore cplot
                    gs = g.Save()
                    ' Width B sits one gap out and height H one gap to the left; h2 goes on the
                    ' right, past the scaled width plus one gap.
                    g.TranslateTransform(0, cDimensionLine.DimLinesGap)
                    If Not r.Width = 0 AndAlso
                            Not r.Height = 0 Then cDimensionLine.Draw(r.Width, " B ")

                    'draw height
                    g.Restore(gs) 'restore cplot
                    gs = g.Save()
                    g.RotateTransform(-90)
                    g.TranslateTransform(0, -cDimensionLine.DimLinesGap)
                    If Not r.Width = 0 AndAlso
                            Not r.Height = 0 Then cDimensionLine.Draw(r.Height, " H ")

                    g.Restore(gs) 'restore cplot
                    gs = g.Save()
                    g.RotateTransform(-90)
                    g.TranslateTransform(0, r.Width * s + cDimensionLine.DimLinesGap)
                    If Not r.Width = 0 AndAlso
                            Not geometrie.BinderHoeheEnde = 0 Then cDimensionLine.Draw(geometrie.BinderHoeheEnde, " h2 ")

                    'Anchorpositions y
                    If .AnkerAnzahl = 2 Then
                        If Not r.Width = 0 AndAlso
                            Not r.Height = 0 Then
                            g.Restore(gs) 'restore cplot
                            gs = g.Save()
                            g.TranslateTransform(0, cDimensionLine.DimLinesGap * 2)
                            cDimensionLine.Draw(.AnkerLage(0).dY,
                                                " <A1y ")
                            g.Restore(gs) 'restore cplot
                            gs = g.Save()
                            g.TranslateTransform(.AnkerLage(0).dY * s, cDimensionLine.DimLinesGap * 2)
                            cDimensionLine.Draw(r.Width - .AnkerLage(0).dY,
                                                " A1y> ")
                        End If
                    End If
                    'Anchorpositions y
                    If .AnkerAnzahl = 4 Then
                        If Not r.Width = 0 AndAlso
                            Not r.Height = 0 Then
                            g.Restore(gs) 'restore cplot
                            gs = g.Save()
                            g.TranslateTransform(0, cDimensionLine.DimLinesGap * 2)
                            cDimensionLine.Draw(.AnkerLage(0).dY,
                                                " <A1y ")
                            g.Restore(gs) 'restore cplot
                            gs = g.Save()
                            g.TranslateTransform(.AnkerLage(0).dY * s, cDimensionLine.DimLinesGap * 2)
                            cDimensionLine.Draw(r.Width - .AnkerLage(0).dY,
                                                " A1y> ")
                        End If
                    End If

                End With
            End If

        End With
        g.ResetTransform()
    End Sub

    ''' <summary>
    ''' Draws one cross-section at the height chosen by DetailViewMode with its own scale, so it
    ''' fills the preview regardless of the scale the other views use. The origin is at the lower
    ''' left of the section's bounding box; the outline is drawn in a flipped frame and the
    ''' dimension lines in the unflipped saved state gsDetail. s is set to the detail scale for the
    ''' dimension lines and put back at the end.
    ''' </summary>
    Private Sub Draw_BalkenDetail(elemType As cInputData.enElementTyp,
                                       localViewType As enViewType)


        Dim geometrie As cGeometrie_BalkenBinder = MyDataBox.LocalPosition.InputData.Geom_BalkenBinder
        Dim matrix As New cCoordSymbol
        ' The coordinate symbol for the given view is drawn before the transform is reset for the
        ' section.
        matrix.Draw(localViewType)

        'Draw rect area
        Dim r As New Drawing.RectangleF(0, 0, 1, 1)
        r.X += PreviewAreaOffset.X
        r.Y += PreviewAreaOffset.Y
        Dim bauteilSkalierung As Single = 1
        ' The bounding width is the wider flange, so both flanges fit; the height depends on the
        ' chosen section.
        r.Width = Math.Max(geometrie.BreiteOben, geometrie.BreiteUnten)
        Select Case _DetailViewMode
            Case enDetailViewMode.h1
                r.Height = geometrie.BinderHoeheStart
            Case enDetailViewMode.H
                r.Height = geometrie.BinderHoeheMitte
            Case enDetailViewMode.h2
                r.Height = geometrie.BinderHoeheEnde
            Case Else
                Exit Sub
        End Select

        Dim DimLinesHorizontalCount As Integer

        'calculate scale
        If Not r.Width = 0 And Not r.Height = 0 Then

            If cDimensionLine.Visible Then
                ' Two rows of dimension lines are reserved on every side when dimensions are
                ' shown. Example: preview height 300, margin 10, gap 20 gives 300 - 20 - 80 = 200;
                ' a section 1.2 high and 0.4 wide in 300 of width gives min(166.7, 750) = 166.7.
                DimLinesHorizontalCount = 2
            Else
                DimLinesHorizontalCount = 0
            End If

            Dim previewAreaSize As New SizeF
            previewAreaSize.Height = previewArea.Height - 2 * BBoxMargin - 2 * cDimensionLine.DimLinesGap * DimLinesHorizontalCount
            previewAreaSize.Width = previewArea.Width - 2 * BBoxMargin - 2 * cDimensionLine.DimLinesGap * DimLinesHorizontalCount

            bauteilSkalierung = Math.Min(previewAreaSize.Height / r.Height, previewAreaSize.Width / r.Width)

            If bauteilSkalierung < 0 Then bauteilSkalierung = 0
        Else
            bauteilSkalierung = 0
        End If


        'calculate nullpoint
        g.ResetTransform()

        Dim ptNull As New PointF(PreviewAreaOffset.X, PreviewAreaOffset.Y)
        ptNull.X += previewArea.Width / 2 - r.Width / 2 * bauteilSkalierung
        ' Y goes to the preview centre plus half the scaled height, so the origin is the bottom of
        ' the centred section on screen.
        ptNull.Y += previewArea.Height / 2 + r.Height / 2 * bauteilSkalierung
        g.TranslateTransform(ptNull.X,
                             ptNull.Y)
        Dim gsDetail As Drawing2D.GraphicsState = g.Save()

        g.ScaleTransform(1, -1)
        g.Restore(gsDetail) 'restore cplot

        ' gsDetail keeps the unflipped state with the origin at the lower left; all dimension
        ' lines below start from it.
        gsDetail = g.Save()
        g.ScaleTransform(1, -1)
        g.TranslateTransform(0, r.Height * bauteilSkalierung) 'align to ptNull.Y

        ' With Y flipped and the frame raised by the section height, local 0 is the top edge and
        ' the points reach down to minus the height, ending at the origin. Example: height 1.0 and
        ' scale 100 put the top edge 100 pixels above the origin.
        Dim arrPTs As New List(Of PointF)
        arrPTs.Add(New PointF(r.Width / 2 * bauteilSkalierung - geometrie.BreiteOben / 2 * bauteilSkalierung,
                              0))
        arrPTs.Add(New PointF(r.Width / 2 * bauteilSkalierung - geometrie.BreiteOben / 2 * bauteilSkalierung,
                              -geometrie.HoeheGurtOben * bauteilSkalierung))
        arrPTs.Add(New PointF(r.Width / 2 * bauteilSkalierung - geometrie.BreiteMitte / 2 * bauteilSkalierung,
                              -(geometrie.HoeheGurtOben + geometrie.HoeheSchraegeOben) * bauteilSkalierung))
        arrPTs.Add(New PointF(r.Width / 2 * bauteilSkalierung - geometrie.BreiteMitte / 2 * bauteilSkalierung,
                              -(r.Height - geometrie.HoeheGurtUnten - geometrie.HoeheSchraegeUnten) * bauteilSkalierung))
        arrPTs.Add(New PointF(r.Width / 2 * bauteilSkalierung - geometrie.BreiteUnten / 2 * bauteilSkalierung,
                              -(r.Height - geometrie.HoeheGurtUnten) * bauteilSkalierung))
        arrPTs.Add(New PointF(r.Width / 2 * bauteilSkalierung - geometrie.BreiteUnten / 2 * bauteilSkalierung,
                              -r.Height * bauteilSkalierung))
        arrPTs.Add(New PointF(r.Width / 2 * bauteilSkalierung + geometrie.BreiteUnten / 2 * bauteilSkalierung,
                              -r.Height * bauteilSkalierung))
        arrPTs.Add(New PointF(r.Width / 2 * bauteilSkalierung + geometrie.BreiteUnten / 2 * bauteilSkalierung,
                              -(r.Height - geometrie.HoeheGurtUnten) * bauteilSkalierung))
        arrPTs.Add(New PointF(r.Width / 2 * bauteilSkalierung + geometrie.BreiteMitte / 2 * bauteilSkalierung,
                              -(r.Height - geometrie.HoeheGurtUnten - geometrie.HoeheSchraegeUnten) * bauteilSkalierung))
        arrPTs.Add(New PointF(r.Width / 2 * bauteilSkalierung + geometrie.BreiteMitte / 2 * bauteilSkalierung,
                              -(geometrie.HoeheGurtOben + geometrie.HoeheSchraegeOben) * bauteilSkalierung))
        arrPTs.Add(New PointF(r.Width / 2 * bauteilSkalierung + geometrie.BreiteOben / 2 * bauteilSkalierung,
                              -geometrie.HoeheGurtOben * bauteilSkalierung))
        arrPTs.Add(New PointF(r.Width / 2 * bauteilSkalierung + geometrie.BreiteOben / 2 * bauteilSkalierung,
                              0))
        arrPTs.Add(New PointF(r.Width / 2 * bauteilSkalierung - geometrie.BreiteOben / 2 * bauteilSkalierung,
                              0))
        arrPTs.Reverse()
        Dim arrPTsArr() As PointF = arrPTs.ToArray
        Dim arrByte As New List(Of Byte)
        For i As Integer = 0 To arrPTs.Count - 1
            arrByte.Add(1)
        Next
        arrByte.Reverse()
        Dim arrType() As Byte = arrByte.ToArray
        Dim polyGP As New Drawing2D.GraphicsPath(arrPTsArr, arrType)

        'Draw detail
        g.FillPath(brushFilling, polyGP)
        ' penLine is shared with the other views, so its width is raised to 2 only for the outline
        ' and put back at once.
        Dim dblPenWidth As Single = penLine.Width
        penLine.Width = 2
        g.DrawPath(penLine, polyGP)
        penLine.Width = dblPenWidth

        'draw extension line
        Dim dashValues() As Single = {36, 2, 1, 2}
        Dim p As New Pen(Color.Black)
        p.DashPattern = dashValues
        ' The dash-dot centre axis runs vertically through the middle of the width and stops half
        ' a gap inside the top and bottom edges.
        ptStart.X = r.Width / 2 * bauteilSkalierung
        ptStart.Y = (-cDimensionLine.DimLinesGap * 0.5)
        ptEnd.X = ptStart.X
        ptEnd.Y = -r.Height * bauteilSkalierung + cDimensionLine.DimLinesGap * 0.5
        g.DrawLine(p, ptStart, ptEnd)

        If cDimensionLine.Visible Then

            'height
            Dim scaleBuffer = s
            s = bauteilSkalierung
            g.Restore(gsDetail) 'restore cplot
            gsDetail = g.Save()
            g.RotateTransform(-90)
            ' Back in the unflipped frame, turning -90 degrees and moving by -gap puts the height
            ' dimension one gap left of the section.
            g.TranslateTransform(0, -cDimensionLine.DimLinesGap)
            If r.Height > 0 Then
                Select Case _DetailViewMode
                    Case enDetailViewMode.h1
                        cDimensionLine.Draw(r.Height, " h1 ")
                    Case enDetailViewMode.H
                        cDimensionLine.Draw(r.Height, " H ")
                    Case enDetailViewMode.h2
                        cDimensionLine.Draw(r.Height, " h2 ")
                    Case Else
                        Exit Sub
                End Select
            End If

            'width between top
            g.Restore(gsDetail) 'restore cplot
            gsDetail = g.Save()
            ' The bm dimension sits one gap above the top edge and is centred like the web; the
            ' bars that follow drop from that line by go + so towards the web.
            g.TranslateTransform(0, -r.Height * bauteilSkalierung - cDimensionLine.DimLinesGap)
            If geometrie.BreiteMitte > 0 Then
                g.TranslateTransform(r.Width / 2 * bauteilSkalierung - geometrie.BreiteMitte / 2 * bauteilSkalierung, 0)
                cDimensionLine.Draw(geometrie.BreiteMitte, " bm ")
            End If

            'side bar for bm
            ptStart.X = 0
            ptStart.Y = 0
            ptEnd.X = 0
            ptEnd.Y = (geometrie.HoeheGurtOben + geometrie.HoeheSchraegeOben) * bauteilSkalierung
            g.DrawLine(penDimLine, ptStart, ptEnd)
            ptStart.X = geometrie.BreiteMitte * bauteilSkalierung
            ptStart.Y = 0
            ptEnd.X = ptStart.X
            ptEnd.Y = (geometrie.HoeheGurtOben + geometrie.HoeheSchraegeOben) * bauteilSkalierung
            g.DrawLine(penDimLine, ptStart, ptEnd)

            'width top
            g.Restore(gsDetail) 'restore cplot
            gsDetail = g.Save()
            ' The bo dimension sits two gaps above the top edge, beyond bm, and bu one gap below
            ' the bottom edge; each is centred over its own flange.
            g.TranslateTransform(0, -r.Height * bauteilSkalierung - 2 * cDimensionLine.DimLinesGap)
            If geometrie.BreiteOben > 0 Then
                g.TranslateTransform(r.Width / 2 * bauteilSkalierung - geometrie.BreiteOben / 2 * bauteilSkalierung, 0)
                cDimensionLine.Draw(geometrie.BreiteOben, " bo ")
            End If

            'width down
            g.Restore(gsDetail) 'restore cplot
            gsDetail = g.Save()
            g.TranslateTransform(0, cDimensionLine.DimLinesGap)
            If geometrie.BreiteUnten > 0 Then
                g.TranslateTransform(r.Width / 2 * bauteilSkalierung - geometrie.BreiteUnten / 2 * bauteilSkalierung, 0)
                cDimensionLine.Draw(geometrie.BreiteUnten, " bu ")
            End If

            g.Restore(gsDetail) 'restore cplot
            gsDetail = g.Save()
            g.RotateTransform(-90)
            ' On the right side, one gap beyond the width, the height is split from the bottom up
            ' into gu, su, the remaining web, so and go, each shifting the origin by its own
            ' length. Zero parts are skipped. Example: height 1.0 with gu 0.1, su 0.05, so 0.05,
            ' go 0.1 leaves a web of 0.7.
            g.TranslateTransform(0, r.Width * bauteilSkalierung + cDimensionLine.DimLinesGap)

            If geometrie.HoeheGurtUnten > 0 Then
                cDimensionLine.Draw(geometrie.HoeheGurtUnten, " gu ")
                g.TranslateTransform(geometrie.HoeheGurtUnten * bauteilSkalierung, 0)
            End If
            If geometrie.HoeheSchraegeUnten > 0 Then
                cDimensionLine.Draw(geometrie.HoeheSchraegeUnten, " su ")
                g.TranslateTransform(geometrie.HoeheSchraegeUnten * bauteilSkalierung, 0)
            End If
            ' The web segment is the section height minus all four flange and slope depths; if
            ' they add up to the height or more, the web segment is left out.
            Dim dimHeight As Single = r.Height - geometrie.HoeheGurtOben - geometrie.HoeheGurtUnten - geometrie.HoeheSchraegeOben - geometrie.HoeheSchraegeUnten
            If dimHeight > 0 Then
                cDimensionLine.Draw(dimHeight, "")
                g.TranslateTransform(dimHeight * bauteilSkalierung, 0)
            End If

            If geometrie.HoeheSchraegeOben > 0 Then
                cDimensionLine.Draw(geometrie.HoeheSchraegeOben, " so ")
                g.TranslateTransform(geometrie.HoeheSchraegeOben * bauteilSkalierung, 0)
            End If
            If geometrie.HoeheGurtOben > 0 Then
                cDimensionLine.Draw(geometrie.HoeheGurtOben, " go ")
                g.TranslateTransform(geometrie.HoeheGurtOben * bauteilSkalierung, 0)
            End If

            ' Puts back the scale saved above, so the next full view is not drawn at the detail
            ' scale.
            s = scaleBuffer
        End If

    End Sub

    ''' <summary>
    ''' Handles the end of a drag in the plan view: the dragged anchor or point load gets its new X
    ''' position, then anchor positions (in automatic mode) and results are recalculated and a
    ''' repaint is requested. The input data's event handlers are removed for the whole update and
    ''' added back at the end, so the writes happen with them detached.
    ''' </summary>
    Protected Overrides Sub MouseUp_TOP(elemType As cInputData.enElementTyp, sender As Object, e As System.Windows.Forms.MouseEventArgs)

        If objSelectedGraphics Is Nothing Then Exit Sub
        MyDataBox.LocalPosition.InputData.RemoveEventHandlers()

        With MyDataBox.LocalPosition.InputData
            Dim geometrie As cGeometrie_PlatteStandard = Nothing
            If elemType = cInputData.enElementTyp.Balken_Rechteck Then
                geometrie = .Geom_BalkenRechteck
            ElseIf elemType = cInputData.enElementTyp.Balken_Doppel_T_Traeger Then
                geometrie = .Geom_BalkenDoppelTtraeger
            ElseIf elemType = cInputData.enElementTyp.Balken_Binder Then
                geometrie = .Geom_BalkenBinder
            End If


            ' Without a drag in progress no position is written, but the drag state is still
            ' cleared and the calculation still runs below.
            If bMoving Then

                Dim scale As Single = s

                If TypeOf (objSelectedGraphics) Is cAnchor Then

                    Dim anchor As cAnchor = DirectCast(objSelectedGraphics, cAnchor)

                    'calculate new position of mouseSymbolonGrid
                    Dim ptNewCurrentPos As New PointF(0, 0)
                    ' The mouse position in pixels is turned into model units and the grab offset
                    ' taken off. Example: mouse X 330, scale 30, offset 1 gives 10; with length 10
                    ' it stays, and 12 would be clamped to 10.
                    ptNewCurrentPos.X = ptMouseCurrent.X / scale - sizMouseDelta.Width
                    ptNewCurrentPos.Y = ptMouseCurrent.Y / scale - sizMouseDelta.Height

                    'check boundaries
                    With geometrie
                        ' Only X is limited to the component length; the Y value is computed but
                        ' the anchor keeps its old dY and the point load only gets a new dX.
                        If ptNewCurrentPos.X > .BauteilLaenge Then ptNewCurrentPos.X = .BauteilLaenge
                        If ptNewCurrentPos.X < 0 Then ptNewCurrentPos.X = 0
                    End With

                    'Set Nullpoint for drawing
                    g.TranslateTransform(ptNull_TOP_Platte.X,
                                         ptNull_TOP_Platte.Y)

                    'Scale Y-coords up in plot direction
                    g.ScaleTransform(1, -1)

                    Dim ancorTmp As cAnchor = Nothing
                    ' A temporary anchor with the new X, the old Y and Z 0 is checked first, so
                    ' the stored anchor only changes when the candidate passes both checks.
                    ancorTmp = New cAnchor(anchor.Num,
                                           ptNewCurrentPos.X, anchor.dY, 0,
                                           anchor.Randabstand,
                                           anchor.Valid,
                                           anchor.ParentPosition)

                    If _
                        ancorTmp.ValidateCoordQuarter(New PointF(ancorTmp.dX, ancorTmp.dY)) AndAlso
                            ancorTmp.IsValid Then

                        ' Three ways of writing back: full symmetry and manual free four-anchor
                        ' traverse layouts write through dX, every other case writes the _dX field
                        ' directly.
                        If .AnkerSymetrie = cInputData.enAnkerSymetrie.Voll Then

                            ' Anchor numbers start at 1, so Num - 1 is the list index.
                            .AnkerLage(anchor.Num - 1).dX = ancorTmp.dX
                            Dim arrTmp() As Single = {.AnkerLage(anchor.Num - 1).dX - ancorTmp.dX,
                                                   .AnkerLage(anchor.Num - 1).dY - ancorTmp.dY}
                            ' The selection change is only fired when both differences between the
                            ' stored and the candidate position are below 0.01.
                            If arrTmp(0) < 0.01 AndAlso arrTmp(1) < 0.01 Then
                                FireSelectedGraphicsChanged(anchor)
                            End If

                        ElseIf _
                                .AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.manuell AndAlso
                                .AnkerSymetrie = cInputData.enAnkerSymetrie.Frei AndAlso
                                .AnkerAnzahl = 4 AndAlso .GehaengeTyp = cInputData.enGehaengeTyp.Traverse Then

                            .AnkerLage(anchor.Num - 1).dX = ancorTmp.dX
                            FireSelectedGraphicsChanged(anchor)

                        Else

                            .AnkerLage(anchor.Num - 1)._dX = ancorTmp.dX
                            FireSelectedGraphicsChanged(anchor)

                        End If

                    End If


                ElseIf TypeOf (objSelectedGraphics) Is cPointLoad Then

                    Dim PL As cPointLoad = DirectCast(objSelectedGraphics, cPointLoad)

                    'calculate new position of mouseSymbolonGrid
                    Dim ptNewCurrentPos As New PointF(0, 0)
                    ptNewCurrentPos.X = ptMouseCurrent.X / scale - sizMouseDelta.Width
                    ptNewCurrentPos.Y = ptMouseCurrent.Y / scale - sizMouseDelta.Height

                    'check boundaries
                    With geometrie
                        If ptNewCurrentPos.X > .BauteilLaenge Then ptNewCurrentPos.X = .BauteilLaenge
                        If ptNewCurrentPos.X < 0 Then ptNewCurrentPos.X = 0
                    End With

                    'Set Nullpoint for drawing
                    g.TranslateTransform(ptNull_TOP_Platte.X,
                                         ptNull_TOP_Platte.Y)

                    'Scale Y-coords up in plot direction
                    g.ScaleTransform(1, -1)
                    ' A load only moves when its IsValid check accepts the new position; the write
                    ' goes into the binder geometry's point-load list.
                    If PL.IsValid(ptNewCurrentPos) Then
                        .Geom_BalkenBinder.Punktlasten(PL.Num - 1).dX = ptNewCurrentPos.X
                        FireSelectedGraphicsChanged(PL)
                    End If

                End If
            End If

            ' The drag state is cleared whether or not a position was written, so the next mouse
            ' move starts a new drag.
            bMoving = False
            ptMouseMoveBegin = PointF.Empty

            'calc
            If MyDataBox.LocalPosition.InputData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.automatisch Then
                MyDataBox.Calculation.CalculateAnchorPositions_AutoMode()
            End If
            MyDataBox.Calculation.Calculate()

            ' Handlers go back before the repaint is requested, so later edits reach the listeners
            ' again.
            MyDataBox.LocalPosition.InputData.AddEventHandlers()
            Me.FireInvalidateDrawingSurface(sender)
        End With

    End Sub

    'Damit die Symbole im Top-Editmode sich über die GeometryBereiche hinausbewegen können
    Protected Overrides Sub Draw_TOP_Moving(elemType As cInputData.enElementTyp)

        ' Draws a gray copy of the dragged anchor or point load at the mouse X, on a fixed height
        ' of half the top width for the current beam type; other element types use height 0. It
        ' uses the plan-view origin and Y flip, so the copy lines up with Draw_TOP.
        Dim scale As Single = s
        ' pen refers to the shared gray pen itself, so setting its width here affects every later
        ' drag preview.
        Dim pen As Pen = penTopMovingGray
        ' cGraphSymbol_Anchor.Draw widens its pens to the anchor symbol thickness.
        pen.Width = 1

        Dim MoveHeight As Single = 0
        Select Case elemType
            Case cInputData.enElementTyp.Balken_Rechteck
                MoveHeight = MyDataBox.LocalPosition.InputData.Geom_BalkenRechteck.BauteilBreite / 2 * s
            Case cInputData.enElementTyp.Balken_Doppel_T_Traeger
                MoveHeight = MyDataBox.LocalPosition.InputData.Geom_BalkenDoppelTtraeger.BreiteOben / 2 * s
            Case cInputData.enElementTyp.Balken_Binder
                MoveHeight = MyDataBox.LocalPosition.InputData.Geom_BalkenBinder.BreiteOben / 2 * s
            Case Else
                ' do nothing
        End Select

        'Set Nullpoint for drawing
        g.TranslateTransform(ptNull_TOP_Platte.X,
                             ptNull_TOP_Platte.Y)

        'Scale Y-coords up in plot direction
        g.ScaleTransform(1, -1)

        If TypeOf (objSelectedGraphics) Is cAnchor Then

            Dim ancor As cAnchor = DirectCast(objSelectedGraphics, cAnchor)
            ' Overwrites the shared symbol pens with gray; penBasic is put back after the draw and
            ' Draw_TOP sets its own colours again on the next full redraw.
            Dim penBasicPrev As Pen = cGraphSymbol_Anchor.penBasic
            cGraphSymbol_Anchor.penAxe = pen
            cGraphSymbol_Anchor.penBasic = pen
            cGraphSymbol_Anchor.penSymbol = pen
            cGraphSymbol_Anchor.brushSymbol = brushTopMovingGray
            Dim localGS As Object = g.Save 'z.B. für isometrie gesichert
            ' X is the mouse position minus the grab offset converted back to pixels, the same
            ' point MouseUp_TOP stores. Example: mouse 330, offset 1, scale 30 gives 300 pixels,
            ' which is 10 model units there too.
            g.TranslateTransform(ptMouseCurrent.X - sizMouseDelta.Width * scale, MoveHeight)
            cGraphSymbol_Anchor.Draw(-1)
            cGraphSymbol_Anchor.penBasic = penBasicPrev
            g.Restore(localGS) ' restore cplot
        ElseIf TypeOf (objSelectedGraphics) Is cPointLoad Then
            Dim PL As cPointLoad = DirectCast(objSelectedGraphics, cPointLoad)
            Dim penBasicPrev As Pen = cGraphSymbol_PointLoad.penBasic
            cGraphSymbol_PointLoad.penAxe = pen
            cGraphSymbol_PointLoad.penBasic = pen
            cGraphSymbol_PointLoad.penSymbol = pen
            cGraphSymbol_PointLoad.brushSymbol = brushTopMovingGray
            Dim localGS As Object = g.Save 'z.B. für isometrie gesichert
            g.TranslateTransform(ptMouseCurrent.X - sizMouseDelta.Width * scale, MoveHeight)
            cGraphSymbol_PointLoad.Draw(-1)
            cGraphSymbol_PointLoad.penBasic = penBasicPrev
            g.Restore(localGS) ' restore cplot
        End If

        ' Keeps the position this preview was drawn at.
        ptMousePrevious = New PointF(ptMouseCurrent.X, ptMouseCurrent.Y)

    End Sub


End Class
