Public Class cPreview_Stuetze
    Inherits cPreview_PlatteStd

    ''' <summary>
    ''' Works out the length scale for the column preview and stores it in s. The margin for
    ''' dimension lines is also stored in DimensionLinesMargin for other methods to use.
    ''' </summary>
    Protected Overloads Overrides Function SetScale(ByVal elemType As cInputData.enElementTyp) As Single

        ' Rückgabewert = Skalenfaktor (Länge)

        ' In dieser Methode werden die Freiräume für die Bemaßungslinien berechnet


        ' Generate local datasource sorted as expected depending on vieType
        Dim id As cInputData = MyDataBox.LocalPosition.InputData


        Dim BemassungsFreiraum As Integer

        '---------------------------------------------------
        ' add margin for dimension lines from platte element 
        Dim l As cGeometrie_Stuetze = id.Geom_Stuetze

        ' The larger of width and length is fitted in both directions. This way the longer plan
        ' side decides the fit, whatever its orientation.
        Dim pb As Single = Math.Max(l.BauteilBreite, l.BauteilLaenge)
        Dim ph As Single = l.BauteilDicke

        ' Prüfung auf Null-Geometrie-Daten
        If ph <> 0 And pb <> 0 Then

            ' Berechnung nach der "Rechte-Hand-Regel": Aussen-Rand zwischen zwei Bemaßungslinien!
            ' Dafür brauchen wir die Zahl der vorhandenen Aussparungen!
            If cDimensionLine.Visible Then
                Dim dimLineCount As Integer = 0
                For Each ao As cOpening In l.Aussparungen
                    If Not ao.Laenge = 0 AndAlso Not ao.Breite = 0 Then
                        dimLineCount += 1
                    End If
                Next
                ' Each opening with a non-zero length and width reserves one dimension line gap on
                ' every side. For example, 3 such openings with a gap of 20 reserve 60 per side.
                BemassungsFreiraum = dimLineCount * cDimensionLine.DimLinesGap
                ' zumindest reservieren für 1 Bemaßungslinie weil die Gesamtmaße immer vorhanden sind !
                If BemassungsFreiraum = 0 Then BemassungsFreiraum = cDimensionLine.DimLinesGap
            Else
                BemassungsFreiraum = 0
            End If

            '-------------------------------------------------------

            ' Define Area for preview with the given margin (allowes for dimensioning lines etc.)
            Dim previewMargin As New SizeF() With
                    {
                        .Height = previewArea.Height - (2 * BBoxMargin) - (2 * BemassungsFreiraum),
                        .Width = previewArea.Width - (2 * BBoxMargin) - (2 * BemassungsFreiraum)
                    }
            ' Takes the tighter of the two fits so that both directions stay inside the area. For
            ' example, a free area of 400 x 300 with pb 5000 and ph 40 gives min(7.5, 0.08) =
            ' 0.08.
            s = Math.Min(previewMargin.Height / ph, previewMargin.Width / pb)

            ' The free area goes negative when the margins are larger than the preview area. The
            ' scale is then clamped to 0 instead of turning the drawing over.
            If s < 0 Then
                s = 0
            End If
        Else
            ' With a zero thickness or plan size no scale can be formed. The margin also stays 0,
            ' so DimensionLinesMargin is reset as well.
            s = 0
        End If

        ' notieren für Zugriff durch andere Methoden

        DimensionLinesMargin = BemassungsFreiraum

        '---------------------------------------------------


        id = Nothing
        ' The same value is also kept in the field s, which the drawing and mouse code read.
        Return s

    End Function
    ''' <param name="elemType"></param>
    ''' <param name="viewType">In dieser Methode ist der viewtype nicht relevant!</param>
    Protected Overloads Overrides Function SetScale(ByVal elemType As cInputData.enElementTyp, ByVal viewType As cPreviewBase.enViewType) As Single


        ' This scale depends on the view. It takes the two component dimensions that are visible
        ' in that view and hands them to CalculateScale.
        Dim id As cInputData = MyDataBox.LocalPosition.InputData
        Dim ge As IGeometryBasics = id.Geom_Stuetze

        Dim localViewType = viewType

        Dim w, l As Single

        ' For a view type other than Top, Front or Right, both w and l stay 0.
        Select Case localViewType
            Case enViewType.Top
                ' in der isometrischen und in der Top Ansicht sind die Proportionen identisch!
                w = ge.BauteilBreite
                l = ge.BauteilLaenge

            Case enViewType.Front
                w = ge.BauteilDicke
                l = ge.BauteilLaenge

            Case enViewType.Right
                w = ge.BauteilDicke
                l = ge.BauteilBreite

        End Select

        '------------------------------------------------
        ' define the area left for the graphics
        Dim previewAreaScaled As New RectangleF(0, 0, 1, 1)

        Return CalculateScale(w, l, ge, viewType)

    End Function

    ''' <summary>
    ''' Es werden keine Kopfplatten dargestellt!
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Draw_StuetzeDetail(ByVal elemType As cInputData.enElementTyp, ByVal localViewType As cPreviewBase.enViewType)

        '----------------------------------------------------------------------
        ' Generate local datasource sorted as expected depending on viewType

        Dim l = MyDataBox.LocalPosition.InputData.Geom_Stuetze

        ' Define coord-system and display it
        Dim cs As New cCoordSymbol
        cs.Draw(localViewType)

        'Define Area for preview
        Dim previewAreaScaled As New RectangleF(0, 0, 1, 1)
        previewAreaScaled.X += PreviewAreaOffset.X
        previewAreaScaled.Y += PreviewAreaOffset.Y

        ' This scale is local. The shared s is only swapped in while the dimension lines are drawn
        ' and then restored.
        Dim scale As Single = 1

        With previewAreaScaled

            ' The rectangle holds the component's length and width in model units. Pixels come
            ' only from multiplying by scale.
            .Width = l.BauteilLaenge
            .Height = l.BauteilBreite

        End With

        '---------------------------------------------------
        ' add margin for dimension lines from glass element 
        Dim dimMargin As Integer
        If previewAreaScaled.Width <> 0 And previewAreaScaled.Height <> 0 Then

            If cDimensionLine.Visible Then
                ' A fixed margin of two gaps is kept here, whatever the number of openings.
                dimMargin = 2 * cDimensionLine.DimLinesGap
            Else
                dimMargin = 0
            End If

            Dim previewMargin As New SizeF() With
                    {
                        .Height = previewArea.Height - (2 * BBoxMargin) - (2 * dimMargin),
                        .Width = previewArea.Width - (2 * BBoxMargin) - (2 * dimMargin)
                    }
            ' The same fit as in SetScale, but with the component's length and width instead of
            ' the larger side and the thickness.
            scale = Math.Min(previewMargin.Height / previewAreaScaled.Height, previewMargin.Width / previewAreaScaled.Width)

            If scale < 0 Then
                scale = 0
            End If
        Else
            scale = 0
        End If


        '---------------------------------------------------
        ' Draw
        g.ResetTransform()

        Dim localOrigin As New PointF(PreviewAreaOffset.X, PreviewAreaOffset.Y)

        ' damit tatsächlich alles auf dem Schirm angezeit wird, muss
        ' je nachdem, ob die Höhe oder Breite im Verhältnis größer ist
        ' verschoben werden
        localOrigin.X += (previewArea.Width / 2.0F) - (previewAreaScaled.Width / 2 * scale)
        ' Y is moved down by half the scaled height. After the flip below, the origin is the
        ' bottom-left corner and y points up.
        localOrigin.Y += (previewArea.Height / 2.0F) + (previewAreaScaled.Height / 2 * scale)

        g.TranslateTransform(localOrigin.X, localOrigin.Y)
        ' gs is saved before the flip. Restoring it later gives the bottom-left corner with y
        ' pointing down, which the dimension lines expect.
        Dim gs As Drawing2D.GraphicsState = g.Save()

        g.ScaleTransform(1, -1)

        '------------------------------------------------------------------------------------------------

        Dim currentPenWidth As Single = penLine.Width
        ' The outline is drawn with width 2, and the caller's pen width is restored right after.
        penLine.Width = 2

        g.FillRectangle(brushFilling, previewAreaScaled.X * scale, previewAreaScaled.Y * scale, previewAreaScaled.Width * scale, previewAreaScaled.Height * scale)
        g.DrawRectangle(penLine, previewAreaScaled.X * scale, previewAreaScaled.Y * scale, previewAreaScaled.Width * scale, previewAreaScaled.Height * scale)

        penLine.Width = currentPenWidth

        '------------------------------------------------------------------------------

        ' paint heaviness center and anchor marker
        ' these marks have to be done in any case, even the projection symbol is not available and the
        ' preview gets a "No-Display" sign instead 

        '----------------------------------------------------------
        ' paint center of heaviness marker

        ' use small dash
        ' for local dash definition see preview-basic-file

        Dim pattern(3) As Single
        ' The DashPattern values are multiples of the pen width: a long dash, a gap, a dot and a
        ' gap.
        pattern(0) = 36
        pattern(1) = 2
        pattern(2) = 1
        pattern(3) = 2
        Dim symbolPenLightGray As New Pen(Color.Black)
        symbolPenLightGray.DashPattern = pattern

        ' The centre line runs half a dimension line gap past each edge of the outline.
        ptStart.X = previewAreaScaled.Width / 2 * scale
        ptStart.Y = -cDimensionLine.DimLinesGap * 0.5
        ptEnd.X = ptStart.X
        ptEnd.Y = previewAreaScaled.Height * scale + cDimensionLine.DimLinesGap * 0.5
        g.DrawLine(symbolPenLightGray, ptStart, ptEnd)

        ptStart.X = -cDimensionLine.DimLinesGap * 0.5
        ptStart.Y = previewAreaScaled.Height / 2 * scale
        ptEnd.X = previewAreaScaled.Width * scale + cDimensionLine.DimLinesGap * 0.5
        ptEnd.Y = ptStart.Y
        g.DrawLine(symbolPenLightGray, ptStart, ptEnd)
        symbolPenLightGray.Dispose()


        ' -----------------------------------------------------------------
        ' immer da, selbst wenn das Ergebnis unvollständig ist ...
        Dim r As cResults = MyDataBox.LocalPosition.Results
        ' The centre of gravity is reached from the flipped corner, so its Y is measured upward
        ' from the bottom edge.
        g.TranslateTransform(r.Schwerpunkt.X * scale, r.Schwerpunkt.Y * scale)

        ' set description alignment
        If MyDataBox.LocalPosition.InputData.AnkerAnzahl = 1 Then
            ' The alignment is only changed when there is exactly one anchor. Otherwise the symbol
            ' keeps whatever alignment was set last.
            cGraphSymbol_HeavinessCenter.DescriptionAligment = cGraphSymbol_HeavinessCenter.enDescriptionAligment.LeftBottom
        End If

        cGraphSymbol_HeavinessCenter.Draw(0)
        r = Nothing

        ' ---------------------------------------------------------

        Dim StueckPositionen_Alle_Null_Werte As Boolean = True

        With MyDataBox.LocalPosition.InputData

            ' If any anchor has a non-zero position, anchors are drawn. An empty list or all
            ' anchors at (0, 0) leave the flag True, and then no anchor is drawn.
            For i = 0 To .AnkerLage.Count - 1
                If .AnkerLage(i).dX = 0 AndAlso .AnkerLage(i).dY = 0 Then
                    ' exit here 
                Else
                    StueckPositionen_Alle_Null_Werte = False
                    Exit For
                End If
            Next

        End With

        ' Anker nur dann zeichnen, wenn aktuelle Stücklast-Berechnung gültig
        If Not StueckPositionen_Alle_Null_Werte Then

            With MyDataBox.LocalPosition.InputData

                For i = 0 To .AnkerLage.Count - 1
                    ' Every anchor starts again from the unflipped corner, so translations do not
                    ' build up from one anchor to the next.
                    g.Restore(gs)
                    gs = g.Save()

                    ' Achsensystem horizontal spiegelen
                    g.ScaleTransform(1, -1)
                    g.TranslateTransform(.AnkerLage(i).dX * scale, .AnkerLage(i).dY * scale)

                    If .AnkerLage(i).Valid Then
                        ' Valid anchors are drawn blue and invalid ones red. The colours are set
                        ' on the shared symbol before every draw.
                        cGraphSymbol_Anchor.penAxe = New Pen(Color.Blue)
                        cGraphSymbol_Anchor.penSymbol = New Pen(Color.Blue)
                        cGraphSymbol_Anchor.brushSymbol = New SolidBrush(Color.Blue)
                    Else
                        cGraphSymbol_Anchor.penAxe = New Pen(Color.Red)
                        cGraphSymbol_Anchor.penSymbol = New Pen(Color.Red)
                        cGraphSymbol_Anchor.brushSymbol = New SolidBrush(Color.Red)
                    End If

                    cGraphSymbol_Anchor.Draw(i)

                Next

            End With

        End If

        ' paint dimension line
        If cDimensionLine.Visible Then
            ' 1. save current scale factor
            Dim sstore As Single = s

            ' 2. set locale scale facor to global scale factor
            s = scale

            ' A rotation of -90 turns local x upward on screen and local y to the right. The
            ' translation of -gap then puts the width dimension one gap left of the outline.
            g.Restore(gs)
            gs = g.Save()

            g.RotateTransform(-90)

            ' 3.call Dimensioning as necessary
            g.TranslateTransform(0, -cDimensionLine.DimLinesGap)

            If previewAreaScaled.Height > 0 Then
                cDimensionLine.Draw(previewAreaScaled.Height, " B ")
            End If

            g.Restore(gs)
            gs = g.Save()

            ' In unflipped space +y points down, so the length dimension lies one gap below the
            ' bottom edge.
            g.TranslateTransform(0, cDimensionLine.DimLinesGap)
            If previewAreaScaled.Width > 0 Then cDimensionLine.Draw(previewAreaScaled.Width, " L ")

            ' 4. set back to global scale factor
            s = sstore
        End If

    End Sub
    ''' <summary>
    ''' Draws the top view: the outline, the point loads, and, when results are valid, the lifting
    ''' gear, ropes, centre of gravity, anchors and the anchor radius circle. After that come the
    ''' dimension lines.
    ''' </summary>
    Protected Overrides Sub Draw_TOP(elemType As cInputData.enElementTyp)

        ' Only columns are drawn here. Any other element type draws nothing.
        If Not elemType = cInputData.enElementTyp.Stuetze Then Return

        ' base class does all necessary transformation for:
        ' TopView
        '       Generating a transformed data set from 3D down to 2D-TopView 
        '       applies to TopView and ...

        ' IsoView 

        ' Only the sign is slightly different

        ' Generate local datasource sorted as expected depending on 
        ' view direction Front/Right/Top/Long/Isometric
        Dim id As cInputData = MyDataBox.LocalPosition.InputData

        ' We need a fixed context for the preview-geometry (no selection!)
        Dim igeom As IGeometryBasics = id.Geom_Stuetze

        '----------------------------------------------------------------------
        ' Define Query range

        g.ResetTransform()
        Dim w As Single = igeom.BauteilBreite
        Dim l As Single = igeom.BauteilLaenge

        '----------------------------------------------------------------------
        ' Platten-Abmessungen drucken (Draufsicht von Oben) 5
        '----------------------------------------------------------------------
        Dim plateOrigin As New PointF(PreviewAreaOffset.X, PreviewAreaOffset.Y)

        ' damit tatsächlich alles auf dem Schirm angezeit wird, muss
        ' je nachdem, ob die Höhe oder Breite im Verhältnis größer ist
        ' verschoben werden
        plateOrigin.X += (previewArea.Width / 2.0F) - (l * s / 2)
        ' The outline is centred in the preview area. The origin lands on the bottom-left corner
        ' of the column.
        plateOrigin.Y += (previewArea.Height / 2.0F) + (w * s / 2)

        g.TranslateTransform(plateOrigin.X, plateOrigin.Y)
        ' gs is taken before the flip and is used later for the dimension lines.
        gs = g.Save()

        Dim pt() As PointF = {New PointF(0, 0)}
        ' The corner is turned into page coordinates and reported, because mouse positions are
        ' given relative to that point.
        TransformPoints(g, Drawing2D.CoordinateSpace.Page, Drawing2D.CoordinateSpace.World, pt)
        FireNullChanged_TOP_Platte(pt(0))

        g.ScaleTransform(1, -1)
        ' gsNull is the flipped corner. Every symbol restores it first, so that its own
        ' translation starts from the corner with y pointing up.
        gsNull = g.Save()

        ' Length runs along x and width along y, matching the dX and dY of loads and anchors.
        Dim rcPlateBBox As New RectangleF(0, 0, l * s, w * s)
        g.FillRectangle(brushFilling, rcPlateBBox)
        g.DrawRectangle(penLine, rcPlateBBox.X, rcPlateBBox.Y, rcPlateBBox.Width, rcPlateBBox.Height)
        g.ResetClip()

        '----------------------------------------------------------------------
        ' Aussparungen drucken (Draufsicht von Oben) 6
        '----------------------------------------------------------------------
        ' 10.01.20 Aussparungen sind bei der Stütze grundsätzlich auszuschließen


        '-------------------------------------------------------------------------------
        ' Punktlasten drucken - immer! Weil die Punktlast ein Eingabeelement ist
        '-------------------------------------------------------------------------------
        Dim x1 As Single = 0
        Dim y1 As Single = 0

        Dim pattern(3) As Single
        pattern(0) = 36
        pattern(1) = 2
        pattern(2) = 1
        pattern(3) = 2
        Dim symbolPenLightGray = New Pen(Color.Black)
        symbolPenLightGray.DashPattern = pattern
        symbolPenLightGray.DashStyle = Drawing2D.DashStyle.Solid
        symbolPenLightGray.Dispose()

        ' Aktuelle Geometrie als Referenz verwenden 
        With id.GetCurrentGeometry().Punktlasten

            ' Einen Graph Symbol erstellen für jedes Eintrag in der Liste
            For i = 0 To .Count - 1
                ' restore coord system
                g.Restore(gsNull)
                ' Restoring and saving again before each load stops the load translations from
                ' adding up.
                gsNull = g.Save()

                ' get to position
                g.TranslateTransform(.Item(i).dX * s, .Item(i).dY * s)

                ' calc colors and brushes here 

                cGraphSymbol_PointLoad.penAxe = New Pen(Color.Green)
                cGraphSymbol_PointLoad.penSymbol = New Pen(Color.DarkGreen)

                cGraphSymbol_PointLoad.brushSymbol = New SolidBrush(Color.Green)


                ' Punktlast nicht beschreiben!
                If elemType = cInputData.enElementTyp.Stuetze Then
                    ' Rule 2020.04 change to hide description for punktlasten if not necessary
                    cGraphSymbol_PointLoad.ShowDescription = False

                End If

                ' ShowDescription is set on the shared symbol and stays False for later draws.
                cGraphSymbol_PointLoad.Draw(i)

                ' Highlighting if current section was selected

                If i = .SelectedIndex AndAlso DataSectionName = "tpGewicht" Then
                    ' A load is highlighted only when it is the selected entry and the weight
                    ' section is the active one.
                    cGraphSymbol_ItemSelection.Draw(New SizeF(cGraphSymbol_PointLoad.AxeLenght, cGraphSymbol_PointLoad.AxeLenght))
                End If

            Next

        End With


        '----------------------------------------------------------------------
        ' Gehängeart drucken
        '----------------------------------------------------------------------
        ' Nur wenn gültige Hebergebnisse vorliegen

        If MyDataBox.LocalPosition.Results.IsValid Then

            ' The lifting gear symbol is only drawn for a Traverse or a DoppelTraverse. Any other
            ' gear type draws no gear symbol.
            If id.GehaengeTyp = cInputData.enGehaengeTyp.Traverse Then
                g.Restore(gsNull)
                gsNull = g.Save()
                cGraphSymbol_Traverse.Draw(s, cPreviewBase.enViewType.Top)
            ElseIf id.GehaengeTyp = cInputData.enGehaengeTyp.DoppelTraverse Then

                g.Restore(gsNull)
                gsNull = g.Save()
                cGraphSymbol_DoppelTraverse.Draw(s)
            End If


            '----------------------------------------------------------------------
            ' Seilpositionen und Gewichtsvektoren drucken
            '----------------------------------------------------------------------

            g.Restore(gsNull)
            gsNull = g.Save()
            cGraphSymbol_Seilen.Draw(s)


            ' paint heaviness center and anchor marker
            ' these marks have to be done in any case, even the projection symbol is not available and the
            ' preview gets a "No-Display" sign instead 

            ' -----------------------------------------------------------------
            ' immer da, selbst wenn das Ergebnis unvollständig ist ...
            Dim r As cResults = MyDataBox.LocalPosition.Results
            g.Restore(gsNull)
            gsNull = g.Save()
            ' The centre of gravity comes from the results, so it is only drawn here when the
            ' results are valid.
            g.TranslateTransform(r.Schwerpunkt.X * s, r.Schwerpunkt.Y * s)

            ' set description alignment
            If elemType = cInputData.enElementTyp.Stuetze AndAlso id.AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.Stuetze_ImKopf Then
                ' The alignment changes only when anchors are placed in the column head. Otherwise
                ' the last alignment set stays in effect.
                cGraphSymbol_HeavinessCenter.DescriptionAligment = cGraphSymbol_HeavinessCenter.enDescriptionAligment.LeftBottom
            End If

            cGraphSymbol_HeavinessCenter.Draw(0)
            r = Nothing

            ' ---------------------------------------------------------

            Dim StueckPositionen_Alle_Null_Werte As Boolean = True

            With MyDataBox.LocalPosition.InputData

                For i = 0 To .AnkerLage.Count - 1
                    If .AnkerLage(i).dX = 0 AndAlso .AnkerLage(i).dY = 0 Then
                        ' exit here 
                    Else
                        StueckPositionen_Alle_Null_Werte = False
                        Exit For
                    End If
                Next

            End With

            ' Anker nur dann zeichnen, wenn aktuelle Stücklast-Berechnung gültig
            If Not StueckPositionen_Alle_Null_Werte Then
                Dim er As Single


                With MyDataBox.LocalPosition.InputData

                    ' The anchor loop works like the detail view, but it translates from the
                    ' flipped gsNull, so no second flip is needed.
                    For i = 0 To .AnkerLage.Count - 1
                        g.Restore(gsNull)
                        gsNull = g.Save()

                        g.TranslateTransform(.AnkerLage(i).dX * s, .AnkerLage(i).dY * s)
                        ' draw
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


                        ' The selection mark is only shown in manual mode while the anchor layout
                        ' section is active.
                        If MyDataBox.LocalPosition.InputData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.manuell Then

                            If i = MyDataBox.LocalPosition.InputData.AnkerLage.SelectedIndex AndAlso DataSectionName = "tpAnkerAnordnung" Then

                                cGraphSymbol_ItemSelection.Draw(New SizeF(cGraphSymbol_Anchor.AxeLenght, cGraphSymbol_Anchor.AxeLenght))

                            End If

                        End If

                    Next

                End With
                er = MyDataBox.LocalPosition.Results.AnkerAnordnungsRadius

                ' draw Moment of resistance if plate is standing
                Dim res As cResults = MyDataBox.LocalPosition.Results

                ' The circle is drawn only when the mode value is 0 and there are exactly three
                ' anchors.
                If MyDataBox.LocalPosition.InputData.AnkerAnordnungsModus = 0 AndAlso
                                    (MyDataBox.LocalPosition.InputData.AnkerLage.Count = 3) Then

                    g.Restore(gsNull)
                    gsNull = g.Save()

                    ' Moves to the corner of the circle's bounding square, so a square of side 2r
                    ' is centred on the centre of gravity. For example, a centre of (1000, 200), r
                    ' = 150 and s = 0.5 give a corner at (425, 25) and a side of 150 px.
                    g.TranslateTransform((res.Schwerpunkt.X - res.AnkerAnordnungsRadius) *
                                        s, (res.Schwerpunkt.Y - res.AnkerAnordnungsRadius) * s)
                    ' The pattern array is reused for a dotted line of 1-unit dashes with 6-unit
                    ' gaps.
                    pattern(0) = 1
                    pattern(1) = 6
                    pattern(2) = 1
                    pattern(3) = 6
                    Dim ppp = New Pen(Color.DimGray)
                    ppp.DashPattern = pattern
                    ' High-quality smoothing is used only for the circle and is set back to
                    ' Default straight after.
                    g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
                    g.DrawEllipse(ppp,
                                            New RectangleF(0, 0,
                                                           er * 2 * s,
                                                           er * 2 * s))
                    g.SmoothingMode = Drawing2D.SmoothingMode.Default
                    ppp.Dispose()
                End If
                res = Nothing
            End If
        End If

        '------------------------------------------------------------------------------

        ' Ermittlung und Darstellung der Bemaßungspfeile

        ' global scale factor set at class Preview_Stuetze
        ' prüfung nur für Bauteile, weil die "null" Größen zwischen zwei Berechnungen angenommen werden können
        If cDimensionLine.Visible Then
            With MyDataBox.LocalPosition.InputData

                ' The dimension lines start from the unflipped corner, so they are not drawn
                ' through the y-flip.
                g.Restore(gs)
                gs = g.Save()
                ' The overall length dimension lies one gap below the outline.
                g.TranslateTransform(0, cDimensionLine.DimLinesGap)

                If Not l = 0 Then
                    cDimensionLine.Draw(l, " L ")
                End If

                g.Restore(gs)
                gs = g.Save()

                g.RotateTransform(-90)

                ' After the -90 rotation, this places the width dimension one gap to the left of
                ' the outline.
                g.TranslateTransform(0, -cDimensionLine.DimLinesGap)

                If Not w = 0 Then
                    cDimensionLine.Draw(w, " B ")
                End If

                ' -----------------------------------------------------------------------
                ' draw distance from the center of gravity to anchor points
                ' in prinziple only a nail-pair should be considered, but for the moment
                ' there is no other pair measure so the center of gravity should be ok for
                ' the moment

                If .AnkerAnzahl = 1 Then

                    If Not l = 0 Then
                        g.Restore(gs)
                        gs = g.Save()

                        ' one over the center of heaviness position
                        g.TranslateTransform(0, 2 * cDimensionLine.DimLinesGap)
                        ' Lengths go to Draw in model units, but translations are in pixels and
                        ' therefore multiplied by s. The first part runs from the left edge to the
                        ' anchor.
                        cDimensionLine.Draw(.AnkerLage(0).dX, " <A1x ")

                        g.Restore(gs)
                        gs = g.Save()

                        ' The second part starts at the anchor and covers the rest. For example, a
                        ' length of 6000 with dX 2500 gives 2500 and 3500.
                        g.TranslateTransform(.AnkerLage(0).dX * s, 2 * cDimensionLine.DimLinesGap)
                        cDimensionLine.Draw(l - .AnkerLage(0).dX, " A1x> ")
                    End If

                    If Not w = 0 Then

                        g.Restore(gs)
                        gs = g.Save()

                        g.RotateTransform(-90)
                        ' The anchor split sits two gaps out, beyond the overall width dimension
                        ' at one gap.
                        g.TranslateTransform(0, -2 * cDimensionLine.DimLinesGap)
                        cDimensionLine.Draw(.AnkerLage(0).dY, " <A1y ")

                        g.Restore(gs)
                        gs = g.Save()

                        g.RotateTransform(-90)
                        g.TranslateTransform(.AnkerLage(0).dY * s, -2 * cDimensionLine.DimLinesGap)

                        cDimensionLine.Draw(w - .AnkerLage(0).dY, " A1y> ")

                    End If

                End If


                ' With two anchors only the width split of the first anchor is dimensioned. No
                ' split along the length is drawn.
                If .AnkerAnzahl = 2 Then

                    If Not w = 0 Then

                        g.Restore(gs)
                        gs = g.Save()

                        g.RotateTransform(-90)
                        g.TranslateTransform(0, -2 * cDimensionLine.DimLinesGap)

                        cDimensionLine.Draw(.AnkerLage(0).dY, " <A1y ")

                        g.Restore(gs)
                        gs = g.Save()

                        g.RotateTransform(-90)
                        g.TranslateTransform(.AnkerLage(0).dY * s, -2 * cDimensionLine.DimLinesGap)

                        cDimensionLine.Draw(w - .AnkerLage(0).dY, " A1y> ")

                    End If

                End If

            End With


        End If


        '--------------------------------------------------

        ' Get to the temporary Null-Point for the TopViewPlate
        g.ResetTransform()


        '--------------------------------------------------


    End Sub

    ''' <summary>
    ''' The isometric view is not drawn for columns. Only the "not available" mark is shown.
    ''' </summary>
    Protected Overrides Sub Draw_ISO(ByVal elemType As cInputData.enElementTyp)

        DrawPreviewNotAvailableMark()

    End Sub

    ''' <summary>
    ''' Applies a finished drag of an anchor or point load along the length, then recalculates and
    ''' repaints.
    ''' </summary>
    Protected Overrides Sub MouseUp_TOP(elemType As cInputData.enElementTyp, ByVal sender As Object, ByVal e As MouseEventArgs)

        ' With nothing selected it returns before the input event handlers are removed, so there
        ' is nothing to restore.
        If objSelectedGraphics Is Nothing Then Return

        '-----------------------------------------------------

        MyDataBox.LocalPosition.InputData.RemoveEventHandlers()

        Dim id As cInputData = MyDataBox.LocalPosition.InputData
        Dim l As cGeometrie_PlatteStandard = id.Geom_Stuetze

        If bMoving Then
            ' Mouse pixels are turned back into model units with the same s that the top view was
            ' drawn with.
            Dim localScaleFactor As Single = s

            If TypeOf objSelectedGraphics Is cAnchor Then
                Dim objAnchor As cAnchor = objSelectedGraphics

                Dim vector As PointF = New PointF(0, 0)

                '--------------------------------------------
                ' Felderwechseln erlauben
                ' test for valid delta x if the input was only slightly changed (do not change orthogonal dimension!(Achsensymetrie!))

                vector.X = ptMouseCurrent.X / localScaleFactor - sizMouseDelta.Width
                ' The position is the mouse position over the scale, minus the grab offset. For
                ' example, 400 px at s = 0.2 with an offset of 50 gives 1950.
                vector.Y = ptMouseCurrent.Y / localScaleFactor - sizMouseDelta.Height

                'note: coordinate change for top view plate: x -> x , y = width - y
                'note: coordinate change for isometric platte: y -> x , x = height - y

                With l
                    ' X is clamped to the range 0 to the component length. Y is not clamped,
                    ' because only X is taken over from the drag.
                    If vector.X > .BauteilLaenge Then vector.X = .BauteilLaenge
                    If vector.X < 0 Then vector.X = 0

                    '--------------------------------------------

                End With


                ' Koordinaten-Element für Änderung nach pixel
                Dim anAchsenrichtig As cAnchor

                ' change coord system for local reference point
                ' changes the current orientation in the window from bottom/left to top/left menas the axes is As in a standard mathematic
                ' representation of the coordinate system x pointing to the right y pointing up
                g.TranslateTransform(ptNull_TOP_Platte.X, ptNull_TOP_Platte.Y)
                g.ScaleTransform(1, -1)

                anAchsenrichtig = Nothing

                ' The test anchor keeps the original dY, so a drag only moves an anchor along the
                ' length.
                anAchsenrichtig = New cAnchor(objAnchor.Num, vector.X, objAnchor.dY, 0,
                                          objAnchor.Randabstand, objAnchor.Valid, objAnchor.ParentPosition)

                'Verifizierung der Stifte
                If anAchsenrichtig.ValidateCoordQuarter(New PointF(anAchsenrichtig.dX, anAchsenrichtig.dY)) Then

                    If (anAchsenrichtig.IsValid()) Then


                        ' die Verschiebung wird nur, entsprechend der eingestellten Symetrie gemacht

                        If id.AnkerSymetrie = cInputData.enAnkerSymetrie.Voll Then


                            id.AnkerLage(objAnchor.Num - 1).dX = anAchsenrichtig.dX

                            Dim vektor(1) As Single

                            ' These differences are signed. Any stored value at or below the
                            ' requested one passes the 0.01 test and fires the change.
                            vektor(0) = id.AnkerLage(objAnchor.Num - 1).dX - anAchsenrichtig.dX
                            vektor(1) = id.AnkerLage(objAnchor.Num - 1).dY - anAchsenrichtig.dY

                            ' in der TopView Berechnung wird normalerweise die Spiegelung des orginalen Bauteils gemacht, somit wirkt schon ein änderung 
                            ' im dx- oder dy- Feld wie ein Kopieren des Bauteils, welches der Eingabe nicht entspricht!
                            If vektor(0) < 0.01 AndAlso vektor(1) < 0.01 Then
                                FireSelectedGraphicsChanged(objAnchor)
                            End If

                        ElseIf id.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.manuell AndAlso
                                    id.AnkerSymetrie = cInputData.enAnkerSymetrie.Frei AndAlso
                                    id.AnkerAnzahl = 4 AndAlso
                                    id.GehaengeTyp = cInputData.enGehaengeTyp.Traverse Then

                            ' For four freely placed anchors on a Traverse, only dX is written and
                            ' the change always fires.
                            id.AnkerLage(objAnchor.Num - 1).dX = anAchsenrichtig.dX

                            ' Verschiebung in der y-Achse wird generell ausgeschloßen ! Sonst die Bedienung hängt!

                            FireSelectedGraphicsChanged(objAnchor)

                        Else
                            ' nur die sichtbare Seite wird geändert!! Freie Symetrie! Stützen immer frei

                            ' OhNe Input-Handler (OHNE Event!)

                            id.AnkerLage(objAnchor.Num - 1)._dX = anAchsenrichtig.dX

                            ' Neuberechnung aktivieren
                            FireSelectedGraphicsChanged(objAnchor)


                        End If

                    End If

                End If

            ElseIf TypeOf objSelectedGraphics Is cPointLoad Then
                ' PunktBelastung

                ' in der Draufsicht werden nur die Punktbelastungen oben angezeigt, die auf der sichtbaren Seite liegen.

                Dim objPointLoad As cPointLoad = objSelectedGraphics


                Dim vector As PointF = New PointF(0, 0)

                '--------------------------------------------
                ' Felderwechseln erlauben
                ' test for valid delta x if the input was only slightly changed (do not change orthogonal dimension!(Achsensymetrie!))

                vector.X = ptMouseCurrent.X / localScaleFactor - sizMouseDelta.Width
                vector.Y = ptMouseCurrent.Y / localScaleFactor - sizMouseDelta.Height

                'note: coordinate change for top view plate: x -> x , y = width - y
                'note: coordinate change for isometric platte: y -> x , x = height - y

                With l
                    If vector.X > .BauteilLaenge Then vector.X = .BauteilLaenge
                    If vector.X < 0 Then vector.X = 0

                    '--------------------------------------------

                End With


                ' change coord system for local reference point
                ' changes the current orientation in the window from bottom/left to top/left menas the axes is As in a standard mathematic
                ' representation of the coordinate system x pointing to the right y pointing up
                g.TranslateTransform(ptNull_TOP_Platte.X, ptNull_TOP_Platte.Y)
                g.ScaleTransform(1, -1)

                'Prüfung, ob Punktlast Bauteilausmaßen widerspricht
                If objPointLoad.IsValid(vector) Then

                    '---------------------------------
                    ' Position ändern!!!
                    ' ohne Aufzeichnung in der Liste!!!
                    id.Geom_Stuetze.Punktlasten(objPointLoad.Num - 1).dX = vector.X
                    ' -> Aufruf zur View Aktualisierung
                    FireSelectedGraphicsChanged(objPointLoad)

                End If

            End If

            ' bMoving is cleared only after a drag, so a plain click leaves it as it was.
            bMoving = False

        End If

        ptMouseMoveBegin = PointF.Empty

        'Prüfung, ob die Anker-Anzahl und Anordnung automatisch oder manuell erfolgen muss.
        If MyDataBox.LocalPosition.InputData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.automatisch Then
            ' In automatic mode the anchor positions are worked out again before the main
            ' calculation runs.
            MyDataBox.Calculation.CalculateAnchorPositions_AutoMode()
        End If

        ' calculation is necessary if changes are made to the data
        MyDataBox.Calculation.Calculate()

        ' The handlers removed at the start come back on every path after the recalculation, so
        ' the edits above raise no input events while they are made.
        MyDataBox.LocalPosition.InputData.AddEventHandlers()


        ' Repaints with the new results.
        FireInvalidateDrawingSurface(sender)

        id = Nothing

    End Sub

    ''' <summary>
    ''' Draws a gray placeholder symbol for the dragged anchor or load while the mouse moves.
    ''' </summary>
    Protected Overrides Sub Draw_TOP_Moving(elemType As cInputData.enElementTyp)

        ' im Hintergrund existert die Platte nicht mehr, sondern nur Symbole an der neuen Mauspositionen
        ' deshalb muß Null wieder eingestellt werden
        Dim localScaleFactor As Single = s

        Dim objPen As Pen = New Pen(Color.Gray)


        ' This is half the width and half the length in pixels, so the placeholder sits at the
        ' centre of the outline. For example, 6000 x 400 at s = 0.1 gives (300, 20).
        Dim w As Single = MyDataBox.LocalPosition.InputData.Geom_Stuetze.BauteilBreite / 2 * s
        Dim l As Single = MyDataBox.LocalPosition.InputData.Geom_Stuetze.BauteilLaenge / 2 * s

        ' change coord system for local reference point
        ' changes the current orientation in the window from bottom/left to top/left menas the axes is As in a standard mathematic
        ' representation of the coordinate system x pointing to the right y pointing up
        g.TranslateTransform(ptNull_TOP_Platte.X, ptNull_TOP_Platte.Y)
        ' The origin is set to the reported corner and y is flipped, as in the top view.
        g.ScaleTransform(1, -1)


        If TypeOf objSelectedGraphics Is cAnchor Then

            Dim objAnchor As cAnchor = objSelectedGraphics

            ' These pens replace the shared symbol's pens. Draw_TOP sets penAxe, penSymbol and
            ' brushSymbol again, but penBasic stays gray.
            cGraphSymbol_Anchor.penAxe = objPen
            cGraphSymbol_Anchor.penBasic = objPen
            cGraphSymbol_Anchor.penSymbol = objPen
            cGraphSymbol_Anchor.brushSymbol = New SolidBrush(objPen.Color)
            ' The translation to the centre is undone right after drawing, so it does not carry
            ' into the next symbol.
            Dim p1 As Object = g.Save()

            g.TranslateTransform(l, w)
            cGraphSymbol_Anchor.Draw(-1)
            g.Restore(p1)

        ElseIf TypeOf objSelectedGraphics Is cPointLoad Then

            Dim objPointLoad As cPointLoad = objSelectedGraphics

            cGraphSymbol_PointLoad.penAxe = objPen
            cGraphSymbol_PointLoad.penBasic = objPen
            cGraphSymbol_PointLoad.penSymbol = objPen
            cGraphSymbol_PointLoad.brushSymbol = New SolidBrush(objPen.Color)
            Dim p As Object = g.Save()

            g.TranslateTransform(l, w)
            cGraphSymbol_PointLoad.Draw(-1)
            g.Restore(p)

        End If

        ' The current mouse position is kept as the starting point for the next move step.
        ptMousePrevious = New PointF(ptMouseCurrent.X, ptMouseCurrent.Y)

    End Sub

End Class
