''' <summary>
''' Draws the preview views of a double-T beam element and lets the user drag anchors and point
''' loads along the beam in the top view. SetScale derives a drawing factor from the preview area
''' and the beam's extents (wider flange, length, depth), and most Draw_ methods multiply beam
''' dimensions by that factor after moving the origin, often with the Y axis flipped to point
''' upward. Within a view, each symbol and dimension line is placed by restoring a saved graphics
''' state and saving it again, so translations never pile up from one item to the next. MouseUp_TOP
''' turns the mouse position back into beam units, clamps it to the beam length, validates it and
''' writes the new X into the input data while its event handlers are detached, then recalculates
''' and asks for a redraw. Draw_ISO instead draws a cross-section with its own scale and full detail
''' dimensions.
''' </summary>
Public Class cPreview_BalkenDoppelTtraeger
    Inherits TPA3.cPreview_PlatteStd

    ''' <summary>
    ''' Wird bei dem Ereignis MouseUp_TOP ausgelöst.
    ''' </summary>
    ''' <param name="elemType">Elementtyp</param>
    ''' <param name="sender">Sender</param>
    ''' <param name="e">MouseEventArgs</param>
    Protected Overrides Sub MouseUp_TOP(ByVal elemType As cInputData.enElementTyp, ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        ' Leaving before RemoveEventHandlers keeps the remove/add pair below balanced; with no
        ' selection nothing is recalculated or redrawn.
        If objSelectedGraphics Is Nothing Then Exit Sub

        ' Handlers stay detached while positions are written and the calculation runs, and are
        ' attached again by AddEventHandlers near the end; a new exit path between the two calls
        ' would leave them detached.
        MyDataBox.LocalPosition.InputData.RemoveEventHandlers()
        With MyDataBox.LocalPosition.InputData

            ' Only the three beam types supply a geometry here, and it is used only for the length
            ' clamp below; for any other element type it stays Nothing.
            Dim GeomObject As cGeometrie_PlatteStandard = Nothing
            If elemType = cInputData.enElementTyp.Balken_Rechteck Then
                GeomObject = .Geom_BalkenRechteck
            ElseIf elemType = cInputData.enElementTyp.Balken_Doppel_T_Traeger Then
                GeomObject = .Geom_BalkenDoppelTtraeger
            ElseIf elemType = cInputData.enElementTyp.Balken_Binder Then
                GeomObject = .Geom_BalkenBinder
            End If

            ' A position is written only during a drag; without one, the drag origin is still
            ' cleared and the recalculation and redraw still run.
            If bMoving Then

                '--> Die Position am Bildschirm muß kein ganzzahliger Wert sein.
                '    Eine Situation kann nur SEHR genau wiederhergestellt werden, wenn
                '    auch die Koordinaten der Mausposition genau stimmen.
                Dim f As Single = s

                ' Anchors and point loads share the same conversion and clamp, but are validated
                ' and stored differently.
                If TypeOf (objSelectedGraphics) Is cAnchor Then
                    'Anker
                    Dim cAnchorSelected As cAnchor = CType(objSelectedGraphics, cAnchor)

                    'Der neue Punkt des gehaltenen Ankers
                    Dim ptNewPos As PointF = New PointF(0.0F, 0.0F)

                    'Die neue Mausposition
                    ptNewPos.X = ptMouseCurrent.X / s - sizMouseDelta.Width
                    ' Converts the mouse position back into beam units: divide by the factor, then
                    ' subtract the grab offset, which is kept in beam units. Example: mouse X 500,
                    ' factor 0.5, offset 20 gives 1000 - 20 = 980.
                    ptNewPos.Y = ptMouseCurrent.Y / s - sizMouseDelta.Height

                    'Dabei darf er sich nicht weiter als L von Null wegbewegen.
                    With GeomObject

                        ' X is clamped to 0..BauteilLaenge, so a drag past either end stops at the
                        ' beam end; Y is not clamped here. Example: length 6000 turns 6150 into
                        ' 6000 and -30 into 0.
                        If ptNewPos.X > .BauteilLaenge Then
                            ptNewPos.X = .BauteilLaenge
                        End If

                        If ptNewPos.X < 0 Then
                            ptNewPos.X = 0
                        End If

                    End With

                    'Auf den Nullpunkt der Draufsicht setzen, Y-Achse nach oben.
                    g.TranslateTransform(ptNull_TOP_Platte.X, ptNull_TOP_Platte.Y)
                    g.ScaleTransform(1, -1)

                    Dim Anchor As cAnchor = Nothing
                    'Position am Rand kann wegen Ungenauigkeiten einen Fehler FALSCH statt RICHTIG auslösen.
                    Anchor = New cAnchor(cAnchorSelected.Num, ptNewPos.X, cAnchorSelected.dY, 0, cAnchorSelected.Randabstand, cAnchorSelected.Valid, cAnchorSelected.ParentPosition)
                    ' The candidate anchor copies number, dY, edge distance, validity and parent
                    ' from the selected anchor and takes only the clamped X, so a drag moves an
                    ' anchor only along the beam. If either check fails, the stored anchor is left
                    ' as it was and no selection event fires, but the recalculation below still
                    ' runs.
                    If Anchor.ValidateCoordQuarter(New PointF(Anchor.dX, Anchor.dY)) AndAlso Anchor.IsValid() Then

                        'Soll sich nur die Komponente in X-Richtung ändern
                        If .AnkerSymetrie = cInputData.enAnkerSymetrie.Voll Then
                            'Bei Symmetrie werden die Anker gespiegelt verschoben
                            .AnkerLage(cAnchorSelected.Num - 1).dX = Anchor.dX

                            ' Differences between the stored anchor and the candidate, taken after
                            ' X was written; as dX was just copied, dZ(0) is zero and the outcome
                            ' rests on dZ(1). The comparison uses signed differences, not absolute
                            ' values.
                            Dim dZ(1) As Single
                            dZ(0) = .AnkerLage(cAnchorSelected.Num - 1).dX - Anchor.dX
                            dZ(1) = .AnkerLage(cAnchorSelected.Num - 1).dY - Anchor.dY

                            If dZ(0) < 0.01 AndAlso dZ(1) < 0.01 Then
                                FireSelectedGraphicsChanged(cAnchorSelected)
                            End If

                        ' This case applies only to manual placement with free symmetry, exactly
                        ' four anchors and a Traverse hanger; then only X is written, through dX
                        ' as in the symmetric branch.
                        ElseIf .AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.manuell AndAlso _
                            .AnkerSymetrie = cInputData.enAnkerSymetrie.Frei AndAlso .AnkerAnzahl = 4 AndAlso _
                            .GehaengeTyp = cInputData.enGehaengeTyp.Traverse Then

                            ' Bei "manuell + Frei + Traverse" für Anker nur X-Koordinate
                            .AnkerLage(cAnchorSelected.Num - 1).dX = Anchor.dX
                            Call FireSelectedGraphicsChanged(cAnchorSelected)

                        Else
                            'bei Freiheit werden sie einzeln verschoben
                            .AnkerLage(cAnchorSelected.Num - 1)._dX = Anchor.dX
                            ' The remaining cases write the _dX member instead of the dX member
                            ' used by the two branches above.
                            Call FireSelectedGraphicsChanged(cAnchorSelected)

                        End If

                    End If

                ElseIf TypeOf (objSelectedGraphics) Is cPointLoad Then
                    'Punktlast
                    Dim PointloadSelected As cPointLoad = CType(objSelectedGraphics, cPointLoad)

                    'Der neue Punkt der gehaltenen Punktlast
                    Dim ptNewPos As PointF = New PointF(0.0F, 0.0F)

                    'Die neue Mausposition
                    ptNewPos.X = ptMouseCurrent.X / s - sizMouseDelta.Width
                    ' Same conversion as for anchors: mouse position divided by the factor, minus
                    ' the grab offset in beam units.
                    ptNewPos.Y = ptMouseCurrent.Y / s - sizMouseDelta.Height

                    'Dabei darf er sich nicht weiter als L von Null wegbewegen. 
                    With GeomObject

                        ' Same clamp to 0..BauteilLaenge as for anchors. Validation below receives
                        ' the unclamped Y, but only X is stored.
                        If ptNewPos.X > .BauteilLaenge Then
                            ptNewPos.X = .BauteilLaenge
                        End If

                        If ptNewPos.X < 0 Then
                            ptNewPos.X = 0
                        End If

                    End With

                    'Auf den Nullpunkt der Draufsicht setzen, Y-Achse nach oben.
                    g.TranslateTransform(ptNull_TOP_Platte.X, ptNull_TOP_Platte.Y)
                    g.ScaleTransform(1, -1)

                    'Position am Rand kann wegen Ungenauigkeiten einen Fehler FALSCH statt RICHTIG auslösen.
                    If PointloadSelected.IsValid(ptNewPos) Then
                        ' The new X always goes into the double-T geometry's point-load list,
                        ' whichever geometry supplied the clamp length; Num - 1 maps the load's
                        ' number to its list index, so numbers start at 1.
                        MyDataBox.LocalPosition.InputData.Geom_BalkenDoppelTtraeger.Punktlasten(PointloadSelected.Num - 1).dX = ptNewPos.X
                        Call FireSelectedGraphicsChanged(PointloadSelected)
                    End If
                End If

                'Nach dem Verschieben
                bMoving = False
            End If

            'Die Bewegungskoordinaten wieder zurücksetzen.
            ptMouseMoveBegin = PointF.Empty

            'Automatische Ankerberechnung
            If MyDataBox.LocalPosition.InputData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.automatisch Then
                ' Runs on every mouse-up, whether or not something moved, and comes before
                ' Calculate so the calculation works on the new anchor layout.
                MyDataBox.Calculation.CalculateAnchorPositions_AutoMode()
            End If

            'Neu berechnen
            MyDataBox.Calculation.Calculate()

            'hier die Events wieder einschalten
            MyDataBox.LocalPosition.InputData.AddEventHandlers()

            'Bei MouseUp wird nur der eine spezielle Moving-Effekt ausgelöscht.
            Call FireInvalidateDrawingSurface(sender)

        End With

    End Sub

    ''' <summary>
    ''' Wenn die Maus bewegt wird, neu zeichnen
    ''' </summary>
    Protected Overrides Sub Draw_TOP_Moving(ByVal elemType As cInputData.enElementTyp)

        ' f holds the current factor and turns the grab offset, kept in beam units, into drawing
        ' units below.
        Dim f As Single = s

        'Stift
        Dim PenCircleMoving As Pen = New Pen(Color.Gray)         'Ziehen einen Punkt
        ' One gray pen is used for the axis, outline, symbol and fill of the dragged preview.
        Dim PenDrawing As Pen = PenCircleMoving

        'Vorzugslage des Bodens einstellen (kann noch erhöht sein)
        Dim FloorPosition As Single = 0
        'Vorzugslage des Bodens einstellen (kann noch erhöht sein). Unterschiedlich je ElementTyp
        Select Case elemType
            ' The symbol is placed at half the beam's width across, i.e. on its center line in the
            ' top view.
            Case cInputData.enElementTyp.Balken_Rechteck
                FloorPosition = MyDataBox.LocalPosition.InputData.Geom_BalkenRechteck.BauteilBreite / 2 * s
            Case cInputData.enElementTyp.Balken_Doppel_T_Traeger
                ' For the double-T beam the top-flange width is used even when the bottom flange
                ' is wider. Example: BreiteOben 400 with factor 0.5 gives 200 / 2... that is 400 /
                ' 2 * 0.5 = 100.
                FloorPosition = MyDataBox.LocalPosition.InputData.Geom_BalkenDoppelTtraeger.BreiteOben / 2 * s
            Case cInputData.enElementTyp.Balken_Binder
                FloorPosition = MyDataBox.LocalPosition.InputData.Geom_BalkenBinder.BreiteOben / 2 * s
        End Select

        'Auf den Nullpunkt der Draufsicht setzen, Y-Achse nach oben.
        g.TranslateTransform(ptNull_TOP_Platte.X, ptNull_TOP_Platte.Y)
        ' After this flip positive Y points up, as in Draw_TOP.
        g.ScaleTransform(1, -1)

        If TypeOf (objSelectedGraphics) Is cAnchor Then

            'Die gehaltene Ankerposition
            Dim cAnchorSelected As cAnchor = CType(objSelectedGraphics, cAnchor)

            ' These pen and brush settings live on the shared symbol and stay gray after this
            ' method returns; Draw_TOP reassigns axis and symbol pens and the brush before each
            ' symbol it draws.
            cGraphSymbol_Anchor.penAxe = PenDrawing
            cGraphSymbol_Anchor.penBasic = PenDrawing
            cGraphSymbol_Anchor.penSymbol = PenDrawing
            cGraphSymbol_Anchor.brushSymbol = New SolidBrush(PenDrawing.Color)

            ' The state is saved so the symbol's own translation is undone at Restore and
            ' ptMousePrevious is set from an unshifted transform.
            Dim gs = g.Save()

            ' The preview follows the mouse only along X: mouse X minus the scaled grab offset,
            ' while Y stays on the beam center line. Example: mouse X 500, offset 20, f 0.5 gives
            ' 490.
            g.TranslateTransform(ptMouseCurrent.X - (sizMouseDelta.Width * f), FloorPosition)
            cGraphSymbol_Anchor.Draw(-1)

            g.Restore(gs)

        ElseIf TypeOf (objSelectedGraphics) Is cPointLoad Then

            'Die gehaltene Punktlast
            Dim cPointLoadSelected As cPointLoad = CType(objSelectedGraphics, cPointLoad)

            ' Same shared gray settings as for the anchor, here on the point-load symbol.
            cGraphSymbol_PointLoad.penAxe = PenDrawing
            cGraphSymbol_PointLoad.penBasic = PenDrawing
            cGraphSymbol_PointLoad.penSymbol = PenDrawing
            cGraphSymbol_PointLoad.brushSymbol = New SolidBrush(PenDrawing.Color)

            Dim gs = g.Save()

            ' Same horizontal-only placement as for the anchor preview.
            g.TranslateTransform(ptMouseCurrent.X - (sizMouseDelta.Width * f), FloorPosition)
            cGraphSymbol_PointLoad.Draw(-1)

            g.Restore(gs)

        End If

        'Bewegungsdifferenz berücksichtigen.
        ptMousePrevious = New PointF(ptMouseCurrent.X, ptMouseCurrent.Y)

    End Sub

    ''' <summary>
    ''' Berechnet den Maßstab der Draufsicht.
    ''' </summary>
    Protected Overrides Function SetScale(ByVal elemType As cInputData.enElementTyp) As Single

        ' This overload ignores elemType and always reads the double-T geometry.
        With MyDataBox.LocalPosition.InputData

            Dim dimMargin As Integer

            With .Geom_BalkenDoppelTtraeger

                'Die kleinen Maße mit der großen Laenge vergleichen
                Dim dblMV As Single = Math.Max(.BreiteOben, .BreiteUnten)
                ' dblMV is the wider flange width and dblML the beam length; the factor must fit
                ' both into the preview area.
                Dim dblML As Single = .BauteilLaenge

                'Laenge und Querschnitt raussuchen
                Dim intCount As Integer
                Dim sizArea As SizeF
                ' A zero width or length makes the factor 0 instead of dividing by zero.
                If dblMV <> 0 And dblML <> 0 Then
                    If cDimensionLine.Visible Then

                        intCount = 0
                        ' Counts only openings with non-zero length and width; each of them
                        ' reserves one dimension-line gap.
                        For Each cur As cOpening In .Aussparungen
                            If cur.Laenge <> 0 AndAlso cur.Breite <> 0 Then
                                intCount += 1
                            End If
                        Next

                        ' Example: three valid openings with DimLinesGap 20 give 60; with none at
                        ' least one gap, 20, is still reserved.
                        dimMargin = intCount * cDimensionLine.DimLinesGap
                        If dimMargin = 0 Then
                            dimMargin = cDimensionLine.DimLinesGap
                        End If
                    Else
                        ' Hidden dimension lines reserve no margin.
                        dimMargin = 0
                    End If

                    sizArea = New SizeF
                    ' The usable area loses the bounding-box margin and the dimension margin on
                    ' both sides. Example: preview 800 x 400, BBoxMargin 10, dimMargin 20 gives
                    ' 740 x 340.
                    sizArea.Height = previewArea.Height - (2 * BBoxMargin) - (2 * dimMargin)
                    sizArea.Width = previewArea.Width - (2 * BBoxMargin) - (2 * dimMargin)

                    'Abhängig vom Verhältnis Laenge/Querschnitt die X-Achse zur Laenge oder Breite der Hochkante parallel machen.
                    s = Math.Min(sizArea.Height / dblMV, sizArea.Width / dblML)
                    ' The area goes negative when the preview is smaller than the margins; the
                    ' factor is then held at 0. Example continued: width 400, length 6000 gives
                    ' min(340 / 400 = 0.85, 740 / 6000 = 0.123) = 0.123, so the length decides.
                    If s < 0 Then
                        s = 0
                    End If
                Else
                    s = 0
                End If

            End With

            ' Stores the margin actually reserved, 0 when dimensions are hidden or the geometry is
            ' empty.
            DimensionLinesMargin = dimMargin

        End With

        ' Returns the value it stored in s.
        Return s

    End Function

    ''' <summary>
    ''' Berechnet den Maßstab abhängig von der Ansicht.
    ''' </summary>
    Protected Overrides Function SetScale(ByVal elemType As cInputData.enElementTyp, ByVal viewType As cPreviewBase.enViewType) As Single

        ' Each view compares a different pair of extents; the factor itself comes from
        ' CalculateScale.
        With MyDataBox.LocalPosition.InputData
            With .Geom_BalkenDoppelTtraeger
                'Berechnung und Zeichnung, abhängig von seiner Ansicht
                Dim dblWidth, dblHeight As Single

                'Die kleinen Maße mit der großen Länge vergleichen
                Select Case viewType

                    ' Top view: wider flange width against beam length.
                    Case cPreviewBase.enViewType.Top
                        dblWidth = Math.Max(.BreiteOben, .BreiteUnten)
                        dblHeight = .BauteilLaenge

                    ' Front view: depth (BauteilDicke) against length.
                    Case cPreviewBase.enViewType.Front
                        dblWidth = .BauteilDicke
                        dblHeight = .BauteilLaenge

                    ' Right view: depth against the wider flange width, i.e. the cross-section.
                    Case cPreviewBase.enViewType.Right
                        dblWidth = .BauteilDicke
                        dblHeight = Math.Max(.BreiteOben, .BreiteUnten)

                    ' Any other view returns 0 without calling CalculateScale.
                    Case Else
                        Return 0
                End Select

                ' Unlike the first overload, this one does not assign s itself; the result depends
                ' entirely on CalculateScale.
                Return CalculateScale(dblWidth, dblHeight, MyDataBox.LocalPosition.InputData.Geom_BalkenDoppelTtraeger, viewType)

            End With

        End With

    End Function

    ''' <summary>
    ''' Zeichnet die Draufsicht des Trägers mit Punktlasten, Gehänge, Ankern und Bemaßung.
    ''' </summary>
    Protected Overrides Sub Draw_TOP(ByVal elemType As cInputData.enElementTyp)

        ' Eingabe keeps a reference to the input data so the nested With blocks below can still
        ' reach it.
        Dim Eingabe As cInputData = MyDataBox.LocalPosition.InputData

        With Eingabe

            With .Geom_BalkenDoppelTtraeger

                ' Starts from the identity transform so earlier views leave nothing behind.
                g.ResetTransform()

                Dim rect As RectangleF = New RectangleF(0.0F, 0.0F, 1.0F, 1.0F)
                rect.Width = .BauteilLaenge
                ' The outline spans the length along X and the wider flange across, in beam units.
                rect.Height = Math.Max(.BreiteOben, .BreiteUnten)
                rect.X += PreviewAreaOffset.X
                rect.Y += PreviewAreaOffset.Y

                'lokaler Punkt für den Nullpunkt
                Dim locPT As New PointF(PreviewAreaOffset.X, PreviewAreaOffset.Y)

                ' Startpunkt
                locPT.X += (previewArea.Width / 2) - ((rect.Width * s) / 2)
                ' Centers the outline in the preview; the origin goes to its lower-left corner in
                ' screen terms. Example: preview 800 x 400, no offset, size 6000 x 400, factor
                ' 0.123: X = 400 - 370 = 30, Y = 200 + 24.6 = 224.6.
                locPT.Y += (previewArea.Height / 2) + ((rect.Height * s) / 2) 'Y ist bei GDI nach unten positiv

                g.TranslateTransform(locPT.X, locPT.Y)

                ' gs is saved after the translation but before the Y flip; the dimension lines
                ' restore this state, so they use screen Y, where positive goes downward.
                gs = g.Save()

                'X-Achse zeigt nach Rechts
                Dim qp(0) As PointF
                qp(0) = New PointF(0.0F, 0.0F)
                ' The origin point is converted between page and world space and reported before
                ' the flip is applied.
                TransformPoints(g, Drawing2D.CoordinateSpace.Page, Drawing2D.CoordinateSpace.World, qp)
                FireNullChanged_TOP_Platte(qp(0))

                'Y-Achse zeigt nach oben
                g.ScaleTransform(1, -1)
                ' gsNull holds the origin with Y pointing up; every item below restores it and
                ' saves again so its translation starts from the origin.
                gsNull = g.Save()

                'Das Pattern stellt einen Linientyp dar, der sich oft wiederholt.
                'Element 1: 	Länge, die die Linie gezeichnet wird.
                'Element 2: 	Länge, die Lücke.
                Dim LKLpattern(3) As Single
                ' GDI+ dash pattern values are multiples of the pen width: 36 on, 2 off, 1 on, 2
                ' off gives a long dash and a dot.
                LKLpattern(0) = 36
                LKLpattern(1) = 2
                LKLpattern(2) = 1
                LKLpattern(3) = 2
                Dim penLKL As Pen = New Pen(Color.Black)
                penLKL.DashPattern = LKLpattern

                'pattern for dims
                LKLpattern(0) = 8
                LKLpattern(1) = 4
                LKLpattern(2) = 8
                LKLpattern(3) = 4
                Dim penDims As Pen = New Pen(Color.Black)
                penDims.DashPattern = LKLpattern

                Dim rectHob As RectangleF = New RectangleF(0.0F, 0.0F, 1.0F, 1.0F)
                ' When the top flange is at least as wide, it fills the whole outline and the web
                ' and bottom flange show as dashed lines; otherwise the narrower top flange is
                ' filled in the middle and the bottom flange outline is drawn unfilled.
                If .BreiteOben >= .BreiteUnten Then ' oben breiter oder gleich unten

                    'Umriss des oberen Gurts zeichnen
                    rectHob = New RectangleF(0.0F, 0.0F, rect.Width * s, rect.Height * s)
                    ' Fill goes first so the outline is drawn on top of it.
                    g.FillRectangle(brushFilling, rectHob)
                    g.DrawRectangle(penLine, rectHob.X, rectHob.Y, rectHob.Width, rectHob.Height)

                    'Kanten des Stegs
                    g.TranslateTransform(0.0F, ((rect.Height - .BreiteMitte) / 2) * s)
                    g.DrawLine(penDims, 0.0F, 0.0F, rect.Width * s, 0.0F)
                    g.TranslateTransform(0.0F, .BreiteMitte * s)
                    ' This translation adds to the previous one, which is why the origin is
                    ' restored before the bottom flange edges.
                    g.DrawLine(penDims, 0.0F, 0.0F, rect.Width * s, 0.0F)

                    'Kanten des unteren Gurts
                    If .BreiteUnten <> .BreiteOben Then
                        g.Restore(gsNull)
                        gsNull = g.Save()

                        ' Example: outline 400, BreiteUnten 300 gives edges at 50 and 350, times
                        ' the factor.
                        g.TranslateTransform(0.0F, ((rect.Height - .BreiteUnten) / 2) * s)
                        g.DrawLine(penDims, 0.0F, 0.0F, rect.Width * s, 0.0F)

                        g.TranslateTransform(0.0F, .BreiteUnten * s)
                        g.DrawLine(penDims, 0.0F, 0.0F, rect.Width * s, 0.0F)
                    End If

                Else ' wenn unten breiter ist

                    'Umriss des oberen Gurts zeichnen
                    rectHob = New RectangleF(0.0F, 0.0F, rect.Width * s, .BreiteOben * s)
                    ' Centers the narrower top flange. Example: BreiteOben 300 in an outline 400
                    ' wide gives an offset of 50 times the factor.
                    g.TranslateTransform(0.0F, ((rect.Height - .BreiteOben) / 2) * s)
                    g.FillRectangle(brushFilling, rectHob)
                    g.DrawRectangle(penLine, rectHob.X, rectHob.Y, rectHob.Width, rectHob.Height)

                    ' Back to the origin, because the flange offset would otherwise shift the web
                    ' edges.
                    g.Restore(gsNull)
                    gsNull = g.Save()

                    'Kanten des Stegs
                    g.TranslateTransform(0.0F, ((rect.Height - .BreiteMitte) / 2) * s)
                    ' Same web edge placement as in the other branch.
                    g.DrawLine(penDims, 0.0F, 0.0F, rect.Width * s, 0.0F)

                    g.TranslateTransform(0.0F, .BreiteMitte * s)
                    g.DrawLine(penDims, 0.0F, 0.0F, rect.Width * s, 0.0F)

                    'Umriss des unteren Gurts
                    If .BreiteUnten <> .BreiteOben Then

                        ' Back to the origin before the bottom flange, undoing the two web
                        ' translations.
                        g.Restore(gsNull)
                        gsNull = g.Save()

                        ' Here the bottom flange is the wider one, so rect.Height equals
                        ' BreiteUnten and the offset below is zero; its outline is drawn without
                        ' fill over the full width.
                        rectHob = New RectangleF(0.0F, 0.0F, rect.Width * s, .BreiteUnten * s)
                        g.TranslateTransform(0.0F, ((rect.Height - .BreiteUnten) / 2) * s)
                        g.DrawRectangle(penLine, rectHob.X, rectHob.Y, rectHob.Width, rectHob.Height)

                    End If
                End If

                'Punktlasten: 
                penLKL.Dispose()
                ' Both dashed pens are disposed here, before the point loads and symbols are
                ' drawn.
                penDims.Dispose()

                ' Point loads are read from GetCurrentGeometry(), while MouseUp_TOP writes them
                ' into Geom_BalkenDoppelTtraeger.
                Dim pl As cPointLoadList = Eingabe.GetCurrentGeometry().Punktlasten
                ' An empty list draws nothing.
                For p As Integer = 0 To pl.Count - 1

                    ' Restore and save again so each load is placed from the origin, not from the
                    ' previous load.
                    g.Restore(gsNull) : gsNull = g.Save()
                    ' Load position in beam units times the factor, with Y upward.
                    g.TranslateTransform(pl(p).dX * s, pl(p).dY * s)

                    ' Punktlast zeichnen
                    cGraphSymbol_PointLoad.penAxe = New Pen(Color.Green)
                    cGraphSymbol_PointLoad.penSymbol = New Pen(Color.DarkGreen)
                    cGraphSymbol_PointLoad.brushSymbol = New SolidBrush(Color.Green)
                    ' New pens are created on each pass, and the index p is handed to the symbol.
                    cGraphSymbol_PointLoad.Draw(p)

                    'Haben die Punktlasten auch noch eine Markierung?
                    If p = pl.SelectedIndex AndAlso DataSectionName = "tpGewicht" Then
                        ' The selection marker shows only for the selected load, and only when the
                        ' "tpGewicht" data section is active; its size matches the symbol's axis
                        ' length.
                        cGraphSymbol_ItemSelection.Draw(New SizeF(cGraphSymbol_PointLoad.AxeLenght, cGraphSymbol_PointLoad.AxeLenght))
                    End If

                Next p

                ' Hanger, ropes, center of gravity and anchors show only with valid results;
                ' dimension lines below do not depend on this.
                If MyDataBox.LocalPosition.Results.IsValid Then

                    'Seile und Gehänge mit dem Schwerpunktssymbol zeichnen

                    'Traverse oder Doppeltraverse einzeichnen
                    If Eingabe.GehaengeTyp = cInputData.enGehaengeTyp.Traverse Then

                        ' Each gear symbol starts from the restored origin and draws with the
                        ' factor.
                        g.Restore(gsNull)
                        gsNull = g.Save()

                        cGraphSymbol_Traverse.Draw(s, cPreviewBase.enViewType.Top)

                    ElseIf Eingabe.GehaengeTyp = cInputData.enGehaengeTyp.DoppelTraverse Then

                        g.Restore(gsNull)
                        gsNull = g.Save()

                        cGraphSymbol_DoppelTraverse.Draw(s)

                    End If

                    ' Ropes are drawn for every hanger type, after the traverse symbol.
                    g.Restore(gsNull)
                    gsNull = g.Save()

                    cGraphSymbol_Seilen.Draw(s)

                    With MyDataBox.LocalPosition.Results

                        'Schwerpunkt, abhängig vom Elementtyp
                        If elemType = cInputData.enElementTyp.Platte_Standard Or _
                            elemType = cInputData.enElementTyp.Platte_Pi Or _
                            elemType = cInputData.enElementTyp.Platte_Kassettendecke Or _
                            elemType = cInputData.enElementTyp.Balken_Rechteck Or _
                            elemType = cInputData.enElementTyp.Balken_Doppel_T_Traeger Or _
                            elemType = cInputData.enElementTyp.Balken_Binder Then

                            ' The center of gravity is placed from the result's X and Y, in beam
                            ' units times the factor.
                            g.Restore(gsNull)
                            gsNull = g.Save()

                            'Lage des Schwerpunktsymbols in Koordinaten des Bauteils
                            g.TranslateTransform(.Schwerpunkt.X * s, .Schwerpunkt.Y * s)
                            'Schwerpunkt zeichnen.
                            cGraphSymbol_HeavinessCenter.Draw(0)
                        End If
                    End With

                    ' allV0 stays True when every anchor is at (0, 0) or there are none; then no
                    ' anchor is drawn at all.
                    Dim allV0 As Boolean = True

                    With MyDataBox.LocalPosition.InputData
                        For i As Integer = 0 To .AnkerLage.Count - 1
                            ' The first anchor with a non-zero coordinate ends the search.
                            If .AnkerLage(i).dX <> 0 OrElse .AnkerLage(i).dY <> 0 Then
                                allV0 = False
                                Exit For
                            End If
                        Next i

                        ' All anchors are drawn as soon as one of them has a non-zero position.
                        If allV0 = False Then

                            'Anker: 
                            For a As Integer = 0 To .AnkerLage.Count - 1

                                g.Restore(gsNull) : gsNull = g.Save()
                                ' Anchor position in beam units times the factor, like the point
                                ' loads.
                                g.TranslateTransform(.AnkerLage(a).dX * s, .AnkerLage(a).dY * s)

                                'Farbe des Umrisses abhängig der Gültigkeit setzen
                                If .AnkerLage(a).Valid Then
                                    ' Valid anchors are blue, invalid ones red; the pens and brush
                                    ' are replaced for each anchor.
                                    cGraphSymbol_Anchor.penAxe = New Pen(Color.Blue)
                                    cGraphSymbol_Anchor.penSymbol = New Pen(Color.Blue)
                                    cGraphSymbol_Anchor.brushSymbol = New SolidBrush(Color.Blue)
                                Else
                                    cGraphSymbol_Anchor.penAxe = New Pen(Color.Red)
                                    cGraphSymbol_Anchor.penSymbol = New Pen(Color.Red)
                                    cGraphSymbol_Anchor.brushSymbol = New SolidBrush(Color.Red)
                                End If
                                ' The anchor's list index is handed to the symbol.
                                cGraphSymbol_Anchor.Draw(a)

                                ' The selection marker shows only in manual placement mode, for
                                ' the selected anchor, and only in the "tpAnkerAnordnung" section.
                                If .AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.manuell AndAlso _
                                    a = .AnkerLage.SelectedIndex AndAlso DataSectionName = "tpAnkerAnordnung" Then

                                    cGraphSymbol_ItemSelection.Draw(New SizeF(cGraphSymbol_Anchor.AxeLenght, cGraphSymbol_Anchor.AxeLenght))

                                End If
                            Next a

                        End If

                    End With

                End If

                ' From here on, the dimension lines restore gs, which has the origin but no Y
                ' flip, so positive Y runs downward on screen.
                If cDimensionLine.Visible Then

                    With MyDataBox.LocalPosition.InputData

                        'X oben
                        g.Restore(gs) : gs = g.Save()

                        'Abstand
                        g.TranslateTransform(0, cDimensionLine.DimLinesGap * 1)

                        'Laenge
                        If rect.Width <> 0 Then cDimensionLine.Draw(rect.Width, " L ")

                        'Y rechts
                        g.Restore(gs) : gs = g.Save()

                        'Abstand
                        g.RotateTransform(-90.0!)
                        ' After the -90 degree rotation X runs up the screen, and -DimLinesGap
                        ' moves to the left of the outline, where the width dimension runs upward.
                        g.TranslateTransform(0, -cDimensionLine.DimLinesGap * 1)

                        'Laenge
                        If rect.Height <> 0 Then cDimensionLine.Draw(rect.Height, " B ")

                        ' With two anchors, a chain of three X segments follows two gaps out:
                        ' start to A1, A1 to A2, A2 to end. Example: length 6000, A1 1000, A2 5000
                        ' gives 1000, 4000, 1000.
                        If .AnkerAnzahl = 2 Then

                            'X unten
                            If rect.Width <> 0 Then
                                g.Restore(gs) : gs = g.Save()

                                'Abstand
                                g.TranslateTransform(0, (cDimensionLine.DimLinesGap * 2))

                                'Laenge
                                cDimensionLine.Draw(.AnkerLage(0).dX, " <A1x ")

                                g.Restore(gs) : gs = g.Save()
                                ' Each segment begins at the previous anchor's X times the factor,
                                ' so the chain runs without gaps.
                                g.TranslateTransform(.AnkerLage(0).dX * s, (cDimensionLine.DimLinesGap * 2))
                                cDimensionLine.Draw(.AnkerLage(1).dX - .AnkerLage(0).dX, " A1x<>A2x ")

                                g.Restore(gs) : gs = g.Save()

                                g.TranslateTransform(.AnkerLage(1).dX * s, (cDimensionLine.DimLinesGap * 2))
                                ' The last segment reaches the beam end, the length minus the
                                ' second anchor's X.
                                cDimensionLine.Draw(rect.Width - .AnkerLage(1).dX, " A2x> ")

                            End If

                            'Y links
                            If rect.Height <> 0 Then
                                ' On the left side only the first anchor's Y is dimensioned, as
                                ' two segments at two gaps.
                                g.Restore(gs) : gs = g.Save()
                                g.RotateTransform(-90.0!)
                                g.TranslateTransform(0, -cDimensionLine.DimLinesGap * 2)

                                'Laenge
                                cDimensionLine.Draw(.AnkerLage(0).dY, " <A1y ")

                                g.Restore(gs) : gs = g.Save()
                                g.RotateTransform(-90.0!)
                                ' After the rotation, the anchor's dY moves the second segment up
                                ' the screen. Example: width 400, A1y 200 gives 200 and 200.
                                g.TranslateTransform(.AnkerLage(0).dY * s, -cDimensionLine.DimLinesGap * 2)

                                'Laenge
                                cDimensionLine.Draw(rect.Height - .AnkerLage(0).dY, " A1y> ")

                            End If

                        End If

                        ' With four anchors the chain has five segments. Example: length 6000,
                        ' anchors at 500, 2000, 4000, 5500 gives 500, 1500, 2000, 1500, 500.
                        If .AnkerAnzahl = 4 Then

                            'X unten
                            If rect.Width <> 0 Then
                                g.Restore(gs) : gs = g.Save()

                                'Abstand
                                g.TranslateTransform(0, cDimensionLine.DimLinesGap * 2)

                                'Laenge
                                cDimensionLine.Draw(.AnkerLage(0).dX, " <A1x ")

                                g.Restore(gs) : gs = g.Save()
                                g.TranslateTransform(.AnkerLage(0).dX * s, cDimensionLine.DimLinesGap * 2)
                                cDimensionLine.Draw(.AnkerLage(1).dX - .AnkerLage(0).dX, " A1x<>A2x ")

                                g.Restore(gs) : gs = g.Save()

                                g.TranslateTransform(.AnkerLage(1).dX * s, cDimensionLine.DimLinesGap * 2)
                                cDimensionLine.Draw(.AnkerLage(2).dX - .AnkerLage(1).dX, " A2x<>A3x ")

                                g.Restore(gs) : gs = g.Save()

                                g.TranslateTransform(.AnkerLage(2).dX * s, cDimensionLine.DimLinesGap * 2)
                                cDimensionLine.Draw(.AnkerLage(3).dX - .AnkerLage(2).dX, " A3x<>A4x ")

                                g.Restore(gs) : gs = g.Save()

                                g.TranslateTransform(.AnkerLage(3).dX * s, cDimensionLine.DimLinesGap * 2)
                                ' The last segment again ends at the beam length.
                                cDimensionLine.Draw(rect.Width - .AnkerLage(3).dX, " A4x> ")

                            End If

                            'Y links
                            If rect.Height <> 0 Then
                                ' Only the first anchor's Y is dimensioned here as well.
                                g.Restore(gs) : gs = g.Save()
                                g.RotateTransform(-90.0!)
                                g.TranslateTransform(0, -cDimensionLine.DimLinesGap * 2)

                                'Laenge
                                cDimensionLine.Draw(.AnkerLage(0).dY, " <A1y ")

                                g.Restore(gs) : gs = g.Save()
                                g.RotateTransform(-90.0!)
                                g.TranslateTransform(.AnkerLage(0).dY * s, -cDimensionLine.DimLinesGap * 2)

                                'Laenge
                                cDimensionLine.Draw(rect.Height - .AnkerLage(0).dY, " A1y> ")

                            End If

                        End If

                    End With

                End If

            End With

        End With

        ' Resets the transform so the next drawing does not start from this view's origin.
        g.ResetTransform()

    End Sub

    ''' <summary>
    ''' Zeichnet die Vorderansicht des Trägers.
    ''' </summary>
    Protected Overrides Sub Draw_FRONT(ByVal elemType As cInputData.enElementTyp)

        With MyDataBox.LocalPosition.InputData

            ' The front view reads the double-T geometry directly, whatever elemType is.
            Dim Balken As cGeometrie_BalkenDoppelTtraeger = .Geom_BalkenDoppelTtraeger

            With Balken
                ' Starts from the identity transform, before SetNullPt.
                g.ResetTransform()

                'Berechnung und Zeichnung, abhängig von seiner Ansicht
                Dim dblWidth As Single = .BauteilDicke
                ' dblWidth holds the depth and dblHeight the length; the rectangle below puts the
                ' length across and the depth vertically.
                Dim dblHeight As Single = .BauteilLaenge

                ' SetNullPt receives the geometry with depth and length; its result is passed on
                ' only to DrawGehaenge.
                Dim locPT As PointF = SetNullPt(Balken, dblWidth, dblHeight)

                ' The outline sits at the current origin and measures length by depth, times the
                ' factor.
                Dim rect As RectangleF = New RectangleF(0.0F, 0.0F, dblHeight * s, dblWidth * s)

                'Umriss und Gurtkanten
                g.FillRectangle(brushFilling, rect)
                ' Fill goes first so the outline is drawn on top of it.
                g.DrawRectangle(penLine, rect.X, rect.Y, rect.Width, rect.Height)

                ' Four flange lines measured from the edge at Y 0. Example: depth 800, bottom
                ' flange 150, bottom slope 50, top flange 120, top slope 40 gives lines at 150,
                ' 200, 640 and 680, times the factor.
                g.DrawLine(penLine, 0.0F, .HoeheGurtUnten * s, dblHeight * s, .HoeheGurtUnten * s)
                g.DrawLine(penLine, 0.0F, (.HoeheGurtUnten + .HoeheSchraegeUnten) * s, dblHeight * s, (.HoeheGurtUnten + .HoeheSchraegeUnten) * s)
                g.DrawLine(penLine, 0.0F, (.BauteilDicke - .HoeheGurtOben - .HoeheSchraegeOben) * s, dblHeight * s, (.BauteilDicke - .HoeheGurtOben - .HoeheSchraegeOben) * s)
                g.DrawLine(penLine, 0.0F, (.BauteilDicke - .HoeheGurtOben) * s, dblHeight * s, (.BauteilDicke - .HoeheGurtOben) * s)

                'Schwerpunkt des Resultats übernehmen
                If MyDataBox.LocalPosition.Results.IsValid Then

                    ' Uses the result's X along the beam and Z as the height.
                    With MyDataBox.LocalPosition.Results

                        'Lage des Schwerpunktsymbols in Koordinaten des Balkens
                        g.Restore(gsNull)
                        ' Restoring gsNull starts the symbol from the origin state saved in
                        ' gsNull.
                        gsNull = g.Save()

                        ' Schwerpunkt.Z is counted from the bottom face, as the drawing's Y.
                        g.TranslateTransform(.Schwerpunkt.X * s, .Schwerpunkt.Z * s)

                        'Schwerpunkt zeichnen.
                        cGraphSymbol_HeavinessCenter.Draw(-1)

                    End With

                    'Seile und Gehänge mit dem Schwerpunktssymbol zeichnen
                    DrawAnker(dblWidth, enViewType.Front)

                    ' Anchors and hanger are drawn only with valid results, after the center of
                    ' gravity.
                    DrawGehaenge(locPT, dblWidth, dblHeight,
                                enViewType.Front)

                End If

                ' Same dimension layout as the top view, with depth H instead of width B; a zero
                ' length or depth skips every dimension.
                If cDimensionLine.Visible Then
                    With MyDataBox.LocalPosition.InputData
                        'X oben
                        g.Restore(gs) : gs = g.Save()

                        'Abstand
                        g.TranslateTransform(0, cDimensionLine.DimLinesGap * 1)

                        'Laenge
                        If dblHeight <> 0 AndAlso dblWidth <> 0 Then cDimensionLine.Draw(dblHeight, " L ")

                        'Y rechts
                        g.Restore(gs) : gs = g.Save()

                        'Abstand
                        g.RotateTransform(-90.0!)
                        g.TranslateTransform(0, -cDimensionLine.DimLinesGap * 1)

                        'Laenge
                        If dblHeight <> 0 AndAlso dblWidth <> 0 Then cDimensionLine.Draw(dblWidth, " H ")

                        ' Two anchors give three X segments along the length, laid out the same
                        ' way as in the top view.
                        If .AnkerAnzahl = 2 Then

                            'X unten
                            If dblHeight <> 0 AndAlso dblWidth <> 0 Then

                                g.Restore(gs) : gs = g.Save()

                                'Abstand
                                g.TranslateTransform(0, (cDimensionLine.DimLinesGap * 2))

                                'Laenge
                                cDimensionLine.Draw(.AnkerLage(0).dX, " <A1x ")

                                g.Restore(gs) : gs = g.Save()
                                g.TranslateTransform(.AnkerLage(0).dX * s, (cDimensionLine.DimLinesGap * 2))
                                cDimensionLine.Draw(.AnkerLage(1).dX - .AnkerLage(0).dX, " A1x<>A2x ")

                                g.Restore(gs) : gs = g.Save()

                                g.TranslateTransform(.AnkerLage(1).dX * s, (cDimensionLine.DimLinesGap * 2))
                                cDimensionLine.Draw(dblHeight - .AnkerLage(1).dX, " A2x> ")

                            End If

                        End If

                        ' Four anchors give five X segments; the front view draws no anchor Y
                        ' chain.
                        If .AnkerAnzahl = 4 Then

                            'X unten
                            If dblHeight <> 0 AndAlso dblWidth <> 0 Then
                                g.Restore(gs) : gs = g.Save()

                                'Abstand
                                g.TranslateTransform(0, cDimensionLine.DimLinesGap * 2)

                                'Laenge
                                cDimensionLine.Draw(.AnkerLage(0).dX, " <A1x ")

                                g.Restore(gs) : gs = g.Save()
                                g.TranslateTransform(.AnkerLage(0).dX * s, cDimensionLine.DimLinesGap * 2)
                                cDimensionLine.Draw(.AnkerLage(1).dX - .AnkerLage(0).dX, " A1x<>A2x ")

                                g.Restore(gs) : gs = g.Save()

                                g.TranslateTransform(.AnkerLage(1).dX * s, cDimensionLine.DimLinesGap * 2)
                                cDimensionLine.Draw(.AnkerLage(2).dX - .AnkerLage(1).dX, " A2x<>A3x ")

                                g.Restore(gs) : gs = g.Save()

                                g.TranslateTransform(.AnkerLage(2).dX * s, cDimensionLine.DimLinesGap * 2)
                                cDimensionLine.Draw(.AnkerLage(3).dX - .AnkerLage(2).dX, " A3x<>A4x ")

                                g.Restore(gs) : gs = g.Save()

                                g.TranslateTransform(.AnkerLage(3).dX * s, cDimensionLine.DimLinesGap * 2)
                                ' The last segment ends at the beam length dblHeight.
                                cDimensionLine.Draw(dblHeight - .AnkerLage(3).dX, " A4x> ")

                            End If

                        End If

                    End With

                End If

            End With

        End With

        ' Leaves the identity transform for whatever is drawn next.
        g.ResetTransform()

    End Sub

    ''' <summary>
    ''' Zeichnet die Seitenansicht (Querschnitt) des Trägers.
    ''' </summary>
    Protected Overrides Sub Draw_RIGHT(ByVal elemType As cInputData.enElementTyp)

        With MyDataBox.LocalPosition.InputData

            ' The side view also reads the double-T geometry directly.
            Dim Balken As cGeometrie_BalkenDoppelTtraeger = .Geom_BalkenDoppelTtraeger

            With Balken

                ' Starts from the identity transform, before SetNullPt.
                g.ResetTransform()

                Dim rect As RectangleF = New RectangleF(0.0F, 0.0F, 1.0F, 1.0F)
                ' scale copies the current factor; the profile points below use it.
                Dim scale As Single = s

                rect.Width = Math.Max(.BreiteOben, .BreiteUnten)
                ' The section is as wide as the wider flange and as high as the beam depth.
                rect.Height = .BauteilDicke

                rect.X += PreviewAreaOffset.X
                rect.Y += PreviewAreaOffset.Y

                ' Same argument order as in the front view, with the depth first and the other
                ' extent second.
                Dim locPT As PointF = SetNullPt(Balken, rect.Height, rect.Width)

                ' Shifts by the full depth, so the polygon's lowest Y value, -BauteilDicke times
                ' the factor, lands back at the earlier origin.
                g.TranslateTransform(0, .BauteilDicke * scale)

                Dim pl As New List(Of PointF)

                ' Twelve points trace the profile around its center line at half the width: down
                ' the left flange, in along the slope to the web, down the web, out along the
                ' slope to the bottom flange, across, then mirrored back up the right side.
                ' Example with factor 1, flanges 400 and 300, web 100: X runs 0, 150, 50 on the
                ' left and 400, 250, 350 on the right.
                pl.Add(New PointF(((rect.Width / 2) * scale) - ((.BreiteOben / 2) * scale), 0))
                pl.Add(New PointF(((rect.Width / 2) * scale) - ((.BreiteOben / 2) * scale), (-.HoeheGurtOben * scale)))
                pl.Add(New PointF(((rect.Width / 2) * scale) - ((.BreiteMitte / 2) * scale), -((.HoeheGurtOben + .HoeheSchraegeOben) * scale)))
                pl.Add(New PointF(((rect.Width / 2) * scale) - ((.BreiteMitte / 2) * scale), -((.BauteilDicke - .HoeheGurtUnten - .HoeheSchraegeUnten) * scale)))
                pl.Add(New PointF(((rect.Width / 2) * scale) - ((.BreiteUnten / 2) * scale), -((.BauteilDicke - .HoeheGurtUnten) * scale)))
                pl.Add(New PointF(((rect.Width / 2) * scale) - ((.BreiteUnten / 2) * scale), -(.BauteilDicke * scale)))
                pl.Add(New PointF(((rect.Width / 2) * scale) + ((.BreiteUnten / 2) * scale), -(.BauteilDicke * scale)))
                pl.Add(New PointF(((rect.Width / 2) * scale) + ((.BreiteUnten / 2) * scale), -((.BauteilDicke - .HoeheGurtUnten) * scale)))
                pl.Add(New PointF(((rect.Width / 2) * scale) + ((.BreiteMitte / 2) * scale), -((.BauteilDicke - .HoeheGurtUnten - .HoeheSchraegeUnten) * scale)))
                pl.Add(New PointF(((rect.Width / 2) * scale) + ((.BreiteMitte / 2) * scale), -((.HoeheGurtOben + .HoeheSchraegeOben) * scale)))
                pl.Add(New PointF(((rect.Width / 2) * scale) + ((.BreiteOben / 2) * scale), (-.HoeheGurtOben * scale)))
                pl.Add(New PointF(((rect.Width / 2) * scale) + ((.BreiteOben / 2) * scale), 0.0F))

                ' A 13th point repeats the first, which closes the outline.
                pl.Add(New PointF(((rect.Width / 2) * scale) - ((.BreiteOben / 2) * scale), 0))

                ' Reversing only changes the direction the outline is traced; the shape stays the
                ' same.
                pl.Reverse()

                Dim poi As PointF() = pl.ToArray

                Dim pty As New List(Of Byte)

                ' Each point gets type 1, a line point in GDI+; because every type is the same,
                ' reversing the list changes nothing.
                For c As Integer = 0 To pl.Count - 1
                    pty.Add(1)
                Next

                pty.Reverse()
                Dim typ() As Byte = pty.ToArray
                Dim gpa As New Drawing2D.GraphicsPath(poi, typ)
                ' Fill then outline; the path is disposed right after use.
                g.FillPath(brushFilling, gpa)
                g.DrawPath(penLine, gpa)
                gpa.Dispose()

                'Schwerpunkt des Resultats übernehmen
                If MyDataBox.LocalPosition.Results.IsValid Then

                    With MyDataBox.LocalPosition.Results

                        '--- Schwerpunktssymbol ----
                        'Lage des Schwerpunktsymbols in Koordinaten des Balkens
                        g.Restore(gsNull)
                        gsNull = g.Save()
                        ' Across the section the center of gravity uses the result's Y for width
                        ' and Z for height.
                        g.TranslateTransform(.Schwerpunkt.Y * s, .Schwerpunkt.Z * s)

                        'Schwerpunkt zeichnen.
                        cGraphSymbol_HeavinessCenter.Draw(-1)

                    End With

                    'Seile und Gehänge mit dem Schwerpunktssymbol zeichnen 
                    DrawAnker(rect.Height, enViewType.Right)

                    ' Width and depth are passed in this view's orientation.
                    DrawGehaenge(locPT, rect.Height, rect.Width,
                                                   enViewType.Right)

                End If

                ' B runs along the width and H along the depth; a zero width or depth skips every
                ' dimension.
                If cDimensionLine.Visible Then

                    With MyDataBox.LocalPosition.InputData

                        'X oben
                        g.Restore(gs) : gs = g.Save()

                        'Abstand
                        g.TranslateTransform(0, cDimensionLine.DimLinesGap * 1)

                        'Laenge
                        If rect.Width <> 0 AndAlso rect.Height <> 0 Then cDimensionLine.Draw(rect.Width, " B ")

                        'Y rechts
                        g.Restore(gs) : gs = g.Save()

                        'Abstand
                        g.RotateTransform(-90.0!)
                        g.TranslateTransform(0, -cDimensionLine.DimLinesGap * 1)

                        'Laenge
                        If rect.Width <> 0 AndAlso rect.Height <> 0 Then cDimensionLine.Draw(rect.Height, " H ")

                        ' With two anchors, only the first anchor's Y is dimensioned across the
                        ' width, as two segments. Example: width 400, A1y 150 gives 150 and 250.
                        If .AnkerAnzahl = 2 Then

                            'X unten
                            If rect.Width <> 0 AndAlso rect.Height <> 0 Then

                                g.Restore(gs) : gs = g.Save()

                                'Abstand
                                g.TranslateTransform(0, cDimensionLine.DimLinesGap * 2)

                                'Laenge
                                cDimensionLine.Draw(.AnkerLage(0).dY, " <A1y ")

                                g.Restore(gs) : gs = g.Save()
                                g.TranslateTransform(.AnkerLage(0).dY * s, cDimensionLine.DimLinesGap * 2)
                                cDimensionLine.Draw(rect.Width - .AnkerLage(0).dY, " A1y> ")

                            End If

                        End If

                        ' With four anchors the same two segments are drawn, again only from the
                        ' first anchor.
                        If .AnkerAnzahl = 4 Then

                            'X unten
                            If rect.Width <> 0 AndAlso rect.Height <> 0 Then

                                g.Restore(gs) : gs = g.Save()

                                'Abstand
                                g.TranslateTransform(0, cDimensionLine.DimLinesGap * 2)

                                'Laenge
                                cDimensionLine.Draw(.AnkerLage(0).dY, " <A1y ")

                                g.Restore(gs) : gs = g.Save()
                                g.TranslateTransform(.AnkerLage(0).dY * s, cDimensionLine.DimLinesGap * 2)
                                cDimensionLine.Draw(rect.Width - .AnkerLage(0).dY, " A1y> ")

                            End If

                        End If

                    End With

                End If

            End With

        End With

        ' Leaves the identity transform for whatever is drawn next.
        g.ResetTransform()

    End Sub

    ''' <summary>
    ''' Querschnitt mit Detailbemaßung.
    ''' </summary>
    ''' <param name="elemType">Elementtyp</param>
    ''' <param name="localViewType">Ansicht für das Koordinatensymbol.</param>
    Private Sub Draw_BalkenDetail(ByVal elemType As cInputData.enElementTyp, ByVal localViewType As enViewType)

        ' The detail view reads the double-T geometry and computes its own scale instead of using
        ' SetScale.
        With MyDataBox.LocalPosition.InputData.Geom_BalkenDoppelTtraeger
            Dim Coords As New cCoordSymbol

            ' The coordinate symbol is drawn before the transform is reset below, so it uses
            ' whatever transform is current on entry.
            Coords.Draw(localViewType)

            'Das gesamte PreviewArea steht zur Darstellung des Querschnitts bereit.
            Dim rect As RectangleF = New RectangleF(0.0F, 0.0F, 1.0F, 1.0F)
            rect.X += PreviewAreaOffset.X
            rect.Y += PreviewAreaOffset.Y

            'Lokaler Maßstab der Detailansicht
            Dim s As Single = 1

            ' Extents of the cross-section: wider flange by depth; the local s declared above
            ' hides the inherited one for the rest of the method.
            rect.Width = Math.Max(.BreiteOben, .BreiteUnten)
            rect.Height = .BauteilDicke

            ' Zero width or depth gives factor 0, so everything shrinks to the origin.
            If rect.Width = 0 Or rect.Height = 0 Then
                s = 0
            Else

                Dim extraMarginforDims As Integer
                If cDimensionLine.Visible Then
                    ' Visible dimensions reserve two gaps per side, a fixed amount unlike
                    ' SetScale, which counts openings.
                    extraMarginforDims = 2 * cDimensionLine.DimLinesGap
                Else
                    extraMarginforDims = 0
                End If

                Dim sizArea As New SizeF
                ' Example: preview 600 x 600, BBoxMargin 10, gap 20 gives 600 - 20 - 80 = 500 both
                ' ways.
                sizArea.Height = previewArea.Height - (2 * BBoxMargin) - (2 * extraMarginforDims)
                sizArea.Width = previewArea.Width - (2 * BBoxMargin) - (2 * extraMarginforDims)

                'Abhängig vom Verhältnis H/B den Maßstab festlegen.
                s = Math.Min(sizArea.Height / rect.Height, sizArea.Width / rect.Width)

                'Mindestscale festlegen.
                If s < 0 Then
                    ' A negative area, with the preview smaller than its margins, is held at 0.
                    ' Example continued: width 400, depth 800 gives min(500 / 800 = 0.625, 500 /
                    ' 400 = 1.25) = 0.625.
                    s = 0
                End If

            End If

            ' The transform is reset only after the coordinate symbol, so the section's placement
            ' starts from identity.
            g.ResetTransform()

            ' Die Zeichnung wird in der Preview eingemittelt, da sonst die Ecke links oben ist.
            ' Startpunkt:
            Dim locPT As New PointF(PreviewAreaOffset.X, PreviewAreaOffset.Y)
            locPT.X += (previewArea.Width / 2) - ((rect.Width / 2) * s)
            ' Centers the section; the origin becomes its lower-left corner in screen terms.
            ' Example: preview 600 x 600, width 400, depth 800, factor 0.625 gives X = 300 - 125 =
            ' 175 and Y = 300 + 250 = 550.
            locPT.Y += (previewArea.Height / 2) + ((rect.Height / 2) * s) 'Y ist bei GDI nach unten positiv

            g.TranslateTransform(locPT.X, locPT.Y)

            ' Overall, gs ends up as the translated state without the flip, and the transform goes
            ' on with Y pointing up; the first flip is undone by the Restore.
            Dim gs As Drawing2D.GraphicsState = g.Save()

            g.ScaleTransform(1, -1)
            g.Restore(gs)
            gs = g.Save()
            g.ScaleTransform(1, -1)
            ' With Y pointing up, this lifts the origin by the depth, so polygon Y 0 (the top
            ' edge) is at the top and -depth lands back at the bottom.
            g.TranslateTransform(0, (.BauteilDicke) * s)

            Dim pl As New List(Of PointF)

            ' Same twelve-point profile as in Draw_RIGHT, here with the local factor.
            pl.Add(New PointF(((rect.Width / 2) * s) - ((.BreiteOben / 2) * s), 0))
            pl.Add(New PointF(((rect.Width / 2) * s) - ((.BreiteOben / 2) * s), (-.HoeheGurtOben * s)))
            pl.Add(New PointF(((rect.Width / 2) * s) - ((.BreiteMitte / 2) * s), -((.HoeheGurtOben + .HoeheSchraegeOben) * s)))
            pl.Add(New PointF(((rect.Width / 2) * s) - ((.BreiteMitte / 2) * s), -((.BauteilDicke - .HoeheGurtUnten - .HoeheSchraegeUnten) * s)))
            pl.Add(New PointF(((rect.Width / 2) * s) - ((.BreiteUnten / 2) * s), -((.BauteilDicke - .HoeheGurtUnten) * s)))
            pl.Add(New PointF(((rect.Width / 2) * s) - ((.BreiteUnten / 2) * s), -(.BauteilDicke * s)))
            pl.Add(New PointF(((rect.Width / 2) * s) + ((.BreiteUnten / 2) * s), -(.BauteilDicke * s)))
            pl.Add(New PointF(((rect.Width / 2) * s) + ((.BreiteUnten / 2) * s), -((.BauteilDicke - .HoeheGurtUnten) * s)))
            pl.Add(New PointF(((rect.Width / 2) * s) + ((.BreiteMitte / 2) * s), -((.BauteilDicke - .HoeheGurtUnten - .HoeheSchraegeUnten) * s)))
            pl.Add(New PointF(((rect.Width / 2) * s) + ((.BreiteMitte / 2) * s), -((.HoeheGurtOben + .HoeheSchraegeOben) * s)))
            pl.Add(New PointF(((rect.Width / 2) * s) + ((.BreiteOben / 2) * s), (-.HoeheGurtOben * s)))
            pl.Add(New PointF(((rect.Width / 2) * s) + ((.BreiteOben / 2) * s), 0.0F))

            ' Repeating the first point closes the outline.
            pl.Add(New PointF(((rect.Width / 2) * s) - ((.BreiteOben / 2) * s), 0))

            pl.Reverse()

            Dim poi As PointF() = pl.ToArray

            Dim pty As New List(Of Byte)

            For c As Integer = 0 To pl.Count - 1
                pty.Add(1)
            Next

            pty.Reverse()
            Dim typ() As Byte = pty.ToArray
            Dim gpa As New Drawing2D.GraphicsPath(poi, typ)
            g.FillPath(brushFilling, gpa)
            Dim penWidth As Single = penLine.Width
            ' The shared outline pen is widened to 2 only for this path and set back to its
            ' earlier width right after.
            penLine.Width = 2
            g.DrawPath(penLine, gpa)
            penLine.Width = penWidth
            gpa.Dispose()

            'gestrichelte Linie zeichnen.
            Dim LKLpattern(3) As Single
            ' Same long-dash-dot pattern as in the top view, used for the center line.
            LKLpattern(0) = 36
            LKLpattern(1) = 2
            LKLpattern(2) = 1
            LKLpattern(3) = 2
            Dim penLKL As Pen = New Pen(Color.Black)
            penLKL.DashPattern = LKLpattern

            ' Mittellinie
            ptStart.X = ((rect.Width / 2) * s)
            ptStart.Y = -cDimensionLine.DimLinesGap * 0.5
            ptEnd.X = ((rect.Width / 2) * s)
            ptEnd.Y = -(rect.Height * s) + (cDimensionLine.DimLinesGap * 0.5)

            g.DrawLine(penLKL, ptStart, ptEnd)

            If cDimensionLine.Visible Then

                'Die Bemaßung zeichnet mit dem Maßstab der Detailansicht
                Dim sOld As Single = cPreviewBase.s
                cPreviewBase.s = s

                'Gesamthöhe
                g.Restore(gs) : gs = g.Save()
                ' gs is the unflipped state, so after the -90 degree rotation X runs up the screen
                ' and -DimLinesGap places the overall height to the left of the section.
                g.RotateTransform(-90.0!)
                g.TranslateTransform(0, -cDimensionLine.DimLinesGap)
                If rect.Height > 0 Then cDimensionLine.Draw(rect.Height, " H ")

                'Breite des Stegs
                g.Restore(gs) : gs = g.Save()
                ' In the unflipped state negative Y goes up: past the section's top by one gap for
                ' the web width.
                g.TranslateTransform(0, -rect.Height * s - cDimensionLine.DimLinesGap)
                If .BreiteMitte > 0 Then
                    ' The web dimension begins at the web's left edge, half a web width left of
                    ' the center line.
                    g.TranslateTransform(((rect.Width / 2) * s) - ((.BreiteMitte / 2) * s), 0)
                    cDimensionLine.Draw(.BreiteMitte, " bm ")
                End If

                ptStart.X = 0
                ptStart.Y = 0
                ptEnd.X = 0
                ptEnd.Y = (.HoeheGurtOben + .HoeheSchraegeOben) * s
                ' Extension lines at both web edges, (go + so) times the factor long, drawn
                ' downward from the bm line toward the section.
                g.DrawLine(penLine, ptStart, ptEnd)

                ptStart.X = .BreiteMitte * s
                ptStart.Y = 0
                ptEnd.X = ptStart.X
                ptEnd.Y = (.HoeheGurtOben + .HoeheSchraegeOben) * s
                g.DrawLine(penLine, ptStart, ptEnd)

                'Breite oben
                g.Restore(gs) : gs = g.Save()
                ' The top flange width sits two gaps above the section, outside the web dimension.
                g.TranslateTransform(0, -rect.Height * s - (2 * cDimensionLine.DimLinesGap))
                If .BreiteOben > 0 Then
                    g.TranslateTransform(((rect.Width / 2) * s) - ((.BreiteOben / 2) * s), 0)
                    cDimensionLine.Draw(.BreiteOben, " bo ")
                End If

                'Breite unten
                g.Restore(gs) : gs = g.Save()
                ' Positive Y goes down here, so the bottom flange width sits one gap below the
                ' section.
                g.TranslateTransform(0, cDimensionLine.DimLinesGap)
                If .BreiteUnten > 0 Then
                    g.TranslateTransform(((rect.Width / 2) * s) - ((.BreiteUnten / 2) * s), 0)
                    cDimensionLine.Draw(.BreiteUnten, " bu ")
                End If

                'Höhen rechts, von unten nach oben
                g.Restore(gs) : gs = g.Save()
                g.RotateTransform(-90.0!)
                ' Rotated so X runs up the screen; width plus one gap puts the height chain to the
                ' right of the section.
                g.TranslateTransform(0, rect.Width * s + cDimensionLine.DimLinesGap)

                ' Each part is drawn, then the origin moves up by that part's height, so the chain
                ' stacks from the bottom; a part of zero height is skipped without moving.
                If .HoeheGurtUnten > 0 Then
                    cDimensionLine.Draw(.HoeheGurtUnten, " gu ")
                    g.TranslateTransform(.HoeheGurtUnten * s, 0)
                End If

                If .HoeheSchraegeUnten > 0 Then
                    cDimensionLine.Draw(.HoeheSchraegeUnten, " su ")
                    g.TranslateTransform(.HoeheSchraegeUnten * s, 0)
                End If

                ' The web height is what the depth leaves after both flanges and slopes. Example:
                ' 800 - 120 - 150 - 40 - 50 = 440; if nothing is left, no segment is drawn.
                Dim hoeheSteg As Single = .BauteilDicke - .HoeheGurtOben - .HoeheGurtUnten - .HoeheSchraegeOben - .HoeheSchraegeUnten
                If hoeheSteg > 0 Then
                    cDimensionLine.Draw(hoeheSteg, "")
                    g.TranslateTransform(hoeheSteg * s, 0)
                End If

                If .HoeheSchraegeOben > 0 Then
                    cDimensionLine.Draw(.HoeheSchraegeOben, " so ")
                    g.TranslateTransform(.HoeheSchraegeOben * s, 0)
                End If

                If .HoeheGurtOben > 0 Then
                    cDimensionLine.Draw(.HoeheGurtOben, " go ")
                    g.TranslateTransform(.HoeheGurtOben * s, 0)
                End If

                ' Puts the shared factor back so later drawing goes on with the view scale.
                cPreviewBase.s = sOld

            End If

        End With

    End Sub

    ''' <summary>
    ''' Gibt die Detailzeichnung des Querschnitts aus.
    ''' </summary>
    ''' <param name="elemType">Elementtyp</param>
    Protected Overrides Sub Draw_ISO(ByVal elemType As cInputData.enElementTyp)
        ' The ISO view shows the detail cross-section; DetailViewType only sets the orientation of
        ' its coordinate symbol.
        Call Draw_BalkenDetail(elemType, DetailViewType)

    End Sub

End Class
