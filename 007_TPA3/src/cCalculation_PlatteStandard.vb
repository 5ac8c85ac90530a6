' Computes the self-weight, centre of gravity, lifting-anchor layout and per-anchor loads of a
' rectangular slab element that may have openings, point loads and line loads. Calculate drives
' the work. It derives volume and weight from the geometry in InputData and stores the centre from
' CalculateCenterOfHeaviness. It then revalidates every anchor, fills the factory and site load
' totals and the rope factor in Results, and calls the inherited CalculateAnkerLasten. The
' per-load-group override reads those Results totals, so they must be filled first. The anchor
' placement routines behind CalculateAnchorPositions_AutoMode and
' CalculateAnchorPositions_UserMode each recompute the centre and write coordinates straight into
' InputData.AnkerLage, calling IsValid on each anchor they move.
Imports meldeFen.cGeometrie2D

Partial Public Class cCalculation_PlatteStandard
    Inherits cCalculationBase

#Region "Neue Schwerpunktberechnung"
    ''' <summary>
    ''' Returns the centre in the plate's unscaled input units, with Z at minus half the thickness;
    ''' lengths are divided by 100 for the sums and multiplied back at the end. Three cases apply.
    ''' With no loads and no openings the plate midpoint is kept. With openings but no loads, an
    ''' area-weighted centroid is used, so thickness and SpezGewicht play no part. As soon as any
    ''' point or line load exists, a weight-weighted centroid is formed in which openings count as
    ''' negative self-weight.
    ''' </summary>
    Public Function CalculateCenterOfHeaviness(ByVal locPosition As cDataElement) As cPoint3D
        Dim multiplier As Single = 100.0F
        Dim locData As cInputData = locPosition.InputData
        Dim _laenge As Single = locData.Geom_PlatteStd.BauteilLaenge / multiplier
        Dim _breite As Single = locData.Geom_PlatteStd.BauteilBreite / multiplier
        Dim _dicke As Single = locData.Geom_PlatteStd.BauteilDicke / multiplier
        ' Starting value is the midpoint of the full plate; it is returned unchanged, after
        ' rescaling, when there are neither loads nor openings.
        Dim _schwerpunkt As New cPoint3D(_laenge / 2, _breite / 2, -_dicke / 2)

        ' A single point or line load is enough to force the weighted branch, even when the plate
        ' has no openings.
        If locData.Geom_PlatteStd.Punktlasten.Count = 0 AndAlso locData.Geom_PlatteStd.Linienlasten.Count = 0 Then
            If locData.Geom_PlatteStd.Aussparungen.Count > 0 Then
                'Nur Aussparungsberücksichtigung
                Dim flaeche As Single = 0.0F
                flaeche = _laenge * _breite
                ' Moment about the Y axis, which yields the X coordinate; statMoment_X likewise
                ' yields Y, so the names refer to the axis of the moment, not to the coordinate.
                Dim statMoment_Y As Single = flaeche * (_laenge / 2)
                Dim statMoment_X As Single = flaeche * (_breite / 2)
                Dim locOpening As cOpening
                Dim locFlaeche As Single
                Dim locStatMoment_Y As Single
                Dim locStatMoment_X As Single

                For n = 0 To locData.Geom_PlatteStd.Aussparungen.Count - 1           '1. Aussparungen
                    locOpening = locData.Geom_PlatteStd.Aussparungen.Item(n)
                    ' Each opening is an axis-aligned rectangle whose lower-left corner is (dX,
                    ' dY), so its centroid is that corner plus half its size. Example: plate 400 x
                    ' 200 with one 100 x 100 opening at (0, 0): area 8 - 1 = 7, moments 16 - 0.5
                    ' and 8 - 0.5, so X = 15.5 / 7 = 2.214 and Y = 7.5 / 7 = 1.071, returned as
                    ' 221.4 and 107.1.
                    locFlaeche = locOpening.Laenge / 100 * locOpening.Breite / 100
                    locStatMoment_X = locFlaeche * (locOpening.dY / 100 + locOpening.Breite / 100 / 2)
                    locStatMoment_Y = locFlaeche * (locOpening.dX / 100 + locOpening.Laenge / 100 / 2)
                    ' Each opening's area and moments are subtracted in full from the plate
                    ' totals.
                    flaeche = flaeche - locFlaeche
                    statMoment_Y = statMoment_Y - locStatMoment_Y
                    statMoment_X = statMoment_X - locStatMoment_X
                Next

                ' If the openings remove the whole area, flaeche is 0 and the Single division
                ' yields infinity or NaN rather than raising an error.
                _schwerpunkt.X = statMoment_Y / flaeche
                _schwerpunkt.Y = statMoment_X / flaeche
            End If

        Else
            'Full Version aller Belastungsgruppen:

            '1. Platte vom Gewicht und Schwerpunkt her auf Standard
            '   Beinhaltet die Ausschnitte fertig über die Standard
            '   Funktionsweise.
            '   Statisches Moment aus der Eigenlast X
            Dim stmomentY_breite As Single = _laenge * _breite * _dicke * locData.SpezGewicht * (_laenge / 2)
            'Gewicht nur Eigengewicht
            Dim gewicht As Single = _laenge * _breite * _dicke * locData.SpezGewicht
            'Statisches Moment aus Punktlasten X
            Dim stmomentY_pktlast As Single = 0.0F
            'Gewicht aus Punktlasten
            Dim gewicht_pktlast As Single = 0.0F
            ' A point load acts at (dX, dY), and its Belastung enters both the moment and the
            ' weight sum without conversion, alongside the self-weight of volume times
            ' SpezGewicht.
            For Each pktlast In locData.Geom_PlatteStd.Punktlasten
                stmomentY_pktlast = stmomentY_pktlast + pktlast.Belastung * pktlast.dX / 100
                gewicht_pktlast = gewicht_pktlast + pktlast.Belastung
            Next
            'Statisches Moment aus Linienlasten X
            Dim stmomentY_linlast As Single = 0.0F
            'Gewicht aus Linienlasten
            Dim gewicht_linlast As Single = 0.0F
            For Each linlast In locData.Geom_PlatteStd.Linienlasten
                Dim flaeche As Single = Math.Sqrt((linlast.EndPt_dX / 100 - linlast.StartPt_dX / 100) ^ 2 + (linlast.EndPt_dY / 100 - linlast.StartPt_dY / 100) ^ 2)
                ' A line load counts as its whole Belastung acting at the midpoint of its start
                ' and end points, so its length does not change the contribution. Example: a line
                ' from dX 100 to dX 300 acts at X = (1 + 3) / 2 = 2 in scaled units.
                Dim abstand As Single = (linlast.EndPt_dX / 100 + linlast.StartPt_dX / 100) / 2                                    '2. Linienlasten
                stmomentY_linlast = stmomentY_linlast + linlast.Belastung * abstand
                gewicht_linlast = gewicht_linlast + linlast.Belastung
            Next
            'Statisches Moment aus Aussparungen X
            Dim stmomentY_opening As Single = 0.0F
            'Gewicht aus Aussparungen
            Dim gewicht_opening As Single = 0.0F
            For Each _opening In locData.Geom_PlatteStd.Aussparungen
                ' Openings are removed as negative weight: area times plate thickness times
                ' SpezGewicht, acting at the opening centre.
                stmomentY_opening = stmomentY_opening + _opening.Laenge / 100 * _opening.Breite / 100 * _dicke * locData.SpezGewicht * (_opening.dX / 100 + _opening.Laenge / 100 / 2)
                gewicht_opening = gewicht_opening + _opening.Laenge / 100 * _opening.Breite / 100 * _dicke * locData.SpezGewicht
            Next
            ' X is the summed moment over the summed weight. Example without openings: plate 4 x 2
            ' x 0.2 scaled with SpezGewicht 25 weighs 40 at X 2 (moment 80); a point load of 10 at
            ' dX 300 adds 30, so X = 110 / 50 = 2.2, returned as 220.
            _schwerpunkt.X = (stmomentY_breite + stmomentY_pktlast + stmomentY_linlast - stmomentY_opening) / (gewicht + gewicht_pktlast + gewicht_linlast - gewicht_opening)

            '2. Platte vom Gewicht und Schwerpunkt her auf Standard
            '   Beinhaltet die Ausschnitte fertig über die Standard
            '   Funktionsweise.
            '   Statisches Moment aus der Eigenlast Y
            Dim stmomentX_breite As Single = _laenge * _breite * _dicke * locData.SpezGewicht * (_breite / 2)
            'Statisches Moment aus Punktlasten Y
            Dim stmomentX_pktlast As Single = 0.0F
            For Each pktlast In locData.Geom_PlatteStd.Punktlasten
                stmomentX_pktlast = stmomentX_pktlast + pktlast.Belastung * pktlast.dY / 100
            Next
            'Statisches Moment aus Linienlasten Y
            Dim stmomentX_linlast As Single = 0.0F
            For Each linlast In locData.Geom_PlatteStd.Linienlasten
                Dim flaeche As Single = Math.Sqrt((linlast.EndPt_dX / 100 - linlast.StartPt_dX / 100) ^ 2 + (linlast.EndPt_dY / 100 - linlast.StartPt_dY / 100) ^ 2)
                ' Same pass as for X, now with Y coordinates: line loads act at the mean of
                ' StartPt_dY and EndPt_dY and point loads at dY.
                Dim abstand As Single = (linlast.EndPt_dY / 100 + linlast.StartPt_dY / 100) / 2                                    '2. Linienlasten
                stmomentX_linlast = stmomentX_linlast + linlast.Belastung * abstand
            Next
            'Statisches Moment aus Aussparungen Y
            Dim stmomentX_opening As Single = 0.0F
            For Each _opening In locData.Geom_PlatteStd.Aussparungen
                stmomentX_opening = stmomentX_opening + _opening.Laenge / 100 * _opening.Breite / 100 * _dicke * locData.SpezGewicht * (_opening.dY / 100 + _opening.Breite / 100 / 2)
            Next

            ' Divides by the same total weight as the X coordinate, openings included.
            _schwerpunkt.Y = (stmomentX_breite + stmomentX_pktlast + stmomentX_linlast - stmomentX_opening) / (gewicht + gewicht_pktlast + gewicht_linlast - gewicht_opening)
        End If

        ' Rescaled so callers compare the centre directly with BauteilLaenge, opening positions
        ' and anchor coordinates, all of which stay unscaled.
        _schwerpunkt.X *= multiplier
        _schwerpunkt.Y *= multiplier
        _schwerpunkt.Z *= multiplier
        Return _schwerpunkt
    End Function

#End Region

#Region "Berechnung von 3 Ankern"
    ''' <summary>
    ''' Places three anchors on a circle of radius baseRadius around the centre, at baseAngle,
    ''' baseAngle + 120 and baseAngle + 240 degrees from the +X axis. For each anchor the two
    ''' branches give the same point and only keep the angle handed to Sin and Cos in a smaller
    ''' range. Example: centre (200, 100), radius 100, baseAngle 30 puts anchor 1 at (200, 0),
    ''' anchor 2 at (113.4, 150) and anchor 3 at (286.6, 150).
    ''' </summary>
    Private Function SetAnchorPositions_3Anchors_Auto(ByVal schwerpunkt As cPoint3D, ByVal baseRadius As Single, ByVal baseAngle As Single) As PointF()
        '0 = Nr 1
        '1 = Nr 2
        '2 = Nr 3
        Dim anchorRelPos(2) As PointF
        ' Index 0 holds anchor 1; the zeroing is only a start state, since every entry is
        ' overwritten below.
        anchorRelPos(0).X = 0.0F
        anchorRelPos(0).Y = 0.0F
        anchorRelPos(1).X = 0.0F
        anchorRelPos(1).Y = 0.0F
        anchorRelPos(2).X = 0.0F
        anchorRelPos(2).Y = 0.0F

        'Anker 1
        Dim degreeAngle As Single = 60.0F + baseAngle
        ' Both branches put anchor 1 in the direction 240 + baseAngle degrees; the second
        ' subtracts 90 and swaps Sin and Cos, which lands on the same point.
        If degreeAngle < 90.0F Then
            anchorRelPos(0).X = schwerpunkt.X - baseRadius * Math.Cos(degreeAngle * Math.PI / 180)
            anchorRelPos(0).Y = schwerpunkt.Y - baseRadius * Math.Sin(degreeAngle * Math.PI / 180)
        Else
            degreeAngle = degreeAngle - 90.0F
            anchorRelPos(0).X = schwerpunkt.X + baseRadius * Math.Sin(degreeAngle * Math.PI / 180)
            anchorRelPos(0).Y = schwerpunkt.Y - baseRadius * Math.Cos(degreeAngle * Math.PI / 180)
        End If

        'Anker 2
        degreeAngle = 30.0F + baseAngle
        ' Anchor 2 lies at 120 + baseAngle degrees: X is the centre minus radius times Sin, Y the
        ' centre plus radius times Cos of 30 + baseAngle; the negative branch reaches the
        ' identical point through Abs.
        If degreeAngle > 0.0F Then
            anchorRelPos(1).X = schwerpunkt.X - baseRadius * Math.Sin(degreeAngle * Math.PI / 180)
            anchorRelPos(1).Y = schwerpunkt.Y + baseRadius * Math.Cos(degreeAngle * Math.PI / 180)
        Else
            degreeAngle = Math.Abs(degreeAngle)
            anchorRelPos(1).X = schwerpunkt.X + baseRadius * Math.Sin(degreeAngle * Math.PI / 180)
            anchorRelPos(1).Y = schwerpunkt.Y + baseRadius * Math.Cos(degreeAngle * Math.PI / 180)
        End If

        'Anker 3
        degreeAngle = baseAngle
        ' Anchor 3 lies at baseAngle itself; for negative angles the sign moves from the angle
        ' into the Y offset.
        If degreeAngle > 0.0F Then
            anchorRelPos(2).X = schwerpunkt.X + baseRadius * Math.Cos(degreeAngle * Math.PI / 180)
            anchorRelPos(2).Y = schwerpunkt.Y + baseRadius * Math.Sin(degreeAngle * Math.PI / 180)
        Else
            degreeAngle = Math.Abs(degreeAngle)
            anchorRelPos(2).X = schwerpunkt.X + baseRadius * Math.Cos(degreeAngle * Math.PI / 180)
            anchorRelPos(2).Y = schwerpunkt.Y - baseRadius * Math.Sin(degreeAngle * Math.PI / 180)
        End If

        Return anchorRelPos
    End Function

    ''' <summary>
    ''' Searches for a three-anchor layout clear of openings. It starts from a circle at 30 degrees,
    ''' and while a layout is rejected it sweeps the rotation angle. When a whole sweep fails, it
    ''' changes the radius by 1 and sweeps again. On failure it returns False and leaves AnkerLage
    ''' untouched. On success it writes the layout into AnkerLage and the radius into
    ''' Results.AnkerAnordnungsRadius.
    ''' </summary>
    Private Function CalculateAnchorPositions_3Anchors_Auto(ByVal localPosition As cDataElement) As Boolean
        If localPosition.InputData.AnkerAnzahl <> 3 Then Return False

        Dim anchorSuccess As Boolean = True

        'Schwerpunkt berechnen
        Dim _schwerpunkt As cPoint3D = CalculateCenterOfHeaviness(localPosition)

        'Ergebnisse initialisieren
        Dim locRes As cResults = localPosition.Results

        'Berechnungs-Multiplikator
        Dim Multiplier As Single = 100.0F

        'Bauteildaten
        Dim _input = localPosition.InputData
        ' For another element type the function leaves with the Boolean default False and changes
        ' nothing.
        If _input.ElementTyp <> cInputData.enElementTyp.Platte_Standard Then Exit Function
        If _input.AnkerAnzahl <> 3 Then Exit Function

        Dim _laenge_m As Single = 0.0F
        Dim _breite_m As Single = 0.0F
        Dim _dicke_m As Single = 0.0F

        _laenge_m = _input.Geom_PlatteStd.BauteilLaenge / Multiplier
        _breite_m = _input.Geom_PlatteStd.BauteilBreite / Multiplier
        _dicke_m = _input.Geom_PlatteStd.BauteilDicke / Multiplier

        Dim anchorRelPos() As PointF = Nothing

        'Initialwerte der Anker---------------------------------------------------------
        Dim searchRadius As Single = Math.Min(_schwerpunkt.X, _laenge_m * Multiplier - _schwerpunkt.X) / 2
        ' Both values are half the distance from the centre to the nearer plate edge, in X and in
        ' Y; _laenge_m * Multiplier is BauteilLaenge again, matching the unscaled centre.
        Dim searchRadius_2 As Single = Math.Min(_schwerpunkt.Y, _breite_m * Multiplier - _schwerpunkt.Y) / 2
        ' Example: centre (200, 100) on a 400 x 200 plate gives 100 and 50, so the start radius is
        ' 1.33 * 50 = 66.5. Because 1.33 is below 2, the start circle stays inside the smaller
        ' centre-to-edge distance.
        Dim anchorRadius As Single = 1.33 * Math.Min(searchRadius, searchRadius_2)
        Dim anchorRadius_init As Single = anchorRadius
        Dim anchorAngle As Single = 30.0F
        Dim anchorAngle_init As Single = anchorAngle
        Dim changeDirection_Angle As Boolean = False
        Dim changeDirection_2_Angle As Boolean = False
        Dim changeDirection_Radius As Boolean = False
        Dim changeDirection_2_Radius As Boolean = False

        'Anker in Standard Position schreiben
        anchorRelPos = SetAnchorPositions_3Anchors_Auto(_schwerpunkt, anchorRadius, anchorAngle)

        ' Without openings the start layout is accepted untested, including against the plate
        ' edges.
        If _input.Geom_PlatteStd.Aussparungen.Count > 0 Then
            'Schleife verändert nur Radius oder Winkel und prüft danach, ob die Ankerkoordinaten
            'innerhalb der Platte und außerhalb von Öffnungen liegen.
            '------------------------------------------------------------------------------
            Dim locOpening As cOpening = Nothing
            Dim success As Boolean = True
            Dim changeRadius As Boolean = False
            Dim changeCount As Integer = 0
            ' The value 15, in unscaled units, is the clearance kept around every opening and
            ' inside every plate edge; it is also the smallest radius tried.
            Dim orgDeltaRadius As Single = 15.0F
            ' The largest radius tried is half the plate diagonal; for 400 x 200 that is
            ' sqrt(200^2 + 100^2) = 223.6.
            Dim maxRadius As Single = Math.Sqrt((_laenge_m * Multiplier / 2) ^ 2 + (_breite_m * Multiplier / 2) ^ 2)
            Dim minRadius As Single = orgDeltaRadius
            ' success doubles as a retry flag, where True means the last layout was rejected. It
            ' starts True so the tests run at least once, and the loop ends when a pass leaves it
            ' False or when the radius search gives up.
            Do While (success = True)
                For j = 0 To anchorRelPos.GetLength(0) - 1
                    For n = 0 To _input.Geom_PlatteStd.Aussparungen.Count - 1
                        locOpening = _input.Geom_PlatteStd.Aussparungen.Item(n)
                        ' The opening is grown by the clearance on every side, and an anchor
                        ' inside it counts as a hit. Example: an opening at (80, 30) sized 60 x 40
                        ' becomes (65, 15) sized 90 x 70.
                        Dim rectOpening As New RectangleF(locOpening.dX - orgDeltaRadius, locOpening.dY - orgDeltaRadius, _
                                                  locOpening.Laenge + 2 * orgDeltaRadius, locOpening.Breite + 2 * orgDeltaRadius)

                        If IsPointFittingInRectangle(anchorRelPos(j), rectOpening, False) = True Then
                            'Punkt passt in Rechteck und ist daher unbrauchbar
                            success = True
                            changeCount = j
                            Exit For
                        End If
                        ' Reset after each opening that misses the anchor, so after the inner loop
                        ' success is True only when this anchor hit an opening and the Exit For
                        ' preserved it.
                        success = False
                    Next

                    ' A hit ends the anchor loop for this pass, skipping the edge test and the
                    ' remaining anchors.
                    If success = True Then Exit For

                    Dim testAllOK As Boolean = True                 'alle in Ordnung?
                    ' The usable area is the plate shrunk by 15 on every side, in unscaled units;
                    ' a 400 x 200 plate gives origin (15, 15) and size 370 x 170. All three
                    ' anchors are tested each time this point is reached.
                    Dim HouseRectangle As New RectangleF(orgDeltaRadius, orgDeltaRadius, _
                                               _input.Geom_PlatteStd.BauteilLaenge - 2 * orgDeltaRadius, _
                                               _input.Geom_PlatteStd.BauteilBreite - 2 * orgDeltaRadius)
                    For q = 0 To anchorRelPos.GetLength(0) - 1
                        If IsPointFittingInRectangle(anchorRelPos(q), HouseRectangle, True) = False Then
                            'Punkt passt nicht in Rechteck und ist daher unbrauchbar
                            testAllOK = False
                            Exit For
                        End If
                    Next

                    If testAllOK = False Then
                        success = True
                    End If
                Next

                'neuen Winkel berechnen
                If success = True Then
                    ' The angle first rises by 1 degree up to 60, then runs from 0 down to -60.
                    ' The three anchors repeat every 120 degrees, so -60 to 60 covers every
                    ' distinct rotation. Only after both sweeps is the radius changed, and
                    ' clearing the flags gives the next radius a fresh sweep starting from 0.
                    If changeDirection_Angle = False Then
                        anchorAngle = anchorAngle + 1
                        If anchorAngle > 60.0F Then
                            anchorAngle = 0.0F
                            changeDirection_Angle = True
                        End If
                    ElseIf changeDirection_2_Angle = False Then
                        anchorAngle = anchorAngle - 1
                        If anchorAngle < -60.0F Then
                            anchorAngle = 0.0F
                            changeDirection_2_Angle = True
                        End If
                    Else
                        changeRadius = True
                        changeDirection_Angle = False
                        changeDirection_2_Angle = False
                    End If
                    ' When a radius change is due, the layout is not rebuilt here; the next pass
                    ' retests the same points, and the following angle step rebuilds them with the
                    ' new radius.
                    If changeRadius = False Then
                        anchorRelPos = SetAnchorPositions_3Anchors_Auto(_schwerpunkt, anchorRadius, anchorAngle)
                    End If
                End If

                'nur wenn Winkel erfolglos, versuche den Radius zu verändern und somit 
                'den Winkel zu vergrößern!
                'es wird davon ausgegangen, das pro Anker 30° also insgesammt 90° benötigt werden!
                '----------------------------------------------------------------------
                If changeRadius = True Then
                    changeRadius = False
                    ' The radius grows by 1 up to maxRadius, then restarts from its initial value
                    ' and shrinks by 1 until it falls below minRadius. Once both directions are
                    ' spent, changeRadius stays True and the search gives up.
                    If changeDirection_Radius = False Then
                        anchorRadius = anchorRadius + 1
                        If anchorRadius > maxRadius Then
                            anchorRadius = anchorRadius_init
                            changeDirection_Radius = True
                        End If
                    ElseIf changeDirection_2_Radius = False Then
                        anchorRadius = anchorRadius - 1
                        If anchorRadius < minRadius Then changeDirection_2_Radius = True
                    Else
                        changeRadius = True
                    End If
                End If

                ' On failure anchorRelPos still holds a rejected layout, which is not written
                ' back.
                If changeRadius = True Then
                    'es konnten keine Ankerstellen gefunden werden
                    anchorSuccess = False
                    Exit Do
                End If
            Loop
        End If

        'neue Ankerstellen übertragen
        If anchorSuccess = True Then
            'neue Ankerstellen übertragen
            For n = 0 To _input.AnkerLage.Count - 1
                ' Positions are copied by index, and anchorRelPos has exactly three entries, so
                ' AnkerLage may hold at most three items here. IsValid is called on each anchor
                ' right after its coordinates change, as in every other placement routine.
                _input.AnkerLage.Item(n + 0)._dX = anchorRelPos(n + 0).X
                _input.AnkerLage.Item(n + 0)._dY = anchorRelPos(n + 0).Y
                'neue BerechnungsRoutine für die Anker
                _input.AnkerLage.Item(n + 0).IsValid()
            Next

            'neuen Radius eingeben
            localPosition.Results.AnkerAnordnungsRadius = anchorRadius
        End If

        ' Clears only the local reference; the Results object stays attached to localPosition.
        locRes = Nothing
        Return anchorSuccess
    End Function

    ''' <summary>
    ''' Uses the same circle construction as the automatic search, but with 1.75 times the smaller
    ''' half edge distance, a fixed 30 degrees and no opening or edge test. Example: half distances
    ''' 100 and 50 give radius 87.5, still inside the nearer edge distance of 100 because 1.75 is
    ''' below 2. Unlike the automatic routine, it does not store the radius in Results.
    ''' </summary>
    Private Sub CalculateAnchorPositions_3Anchors_User(ByRef localPosition As cDataElement)
        If localPosition.InputData.AnkerAnzahl <> 3 Then Exit Sub

        'Schwerpunkt berechnen
        Dim _schwerpunkt As cPoint3D = CalculateCenterOfHeaviness(localPosition)

        'Ergebnisse initialisieren
        Dim locRes As cResults = localPosition.Results

        'Berechnungs-Multiplikator
        Dim Multiplier As Single = 100.0F

        'Bauteildaten
        Dim _input = localPosition.InputData
        If _input.ElementTyp <> cInputData.enElementTyp.Platte_Standard Then Exit Sub
        If _input.AnkerAnzahl <> 3 Then Exit Sub

        Dim _laenge_m As Single = 0.0F
        Dim _breite_m As Single = 0.0F
        Dim _dicke_m As Single = 0.0F

        _laenge_m = _input.Geom_PlatteStd.BauteilLaenge / Multiplier
        _breite_m = _input.Geom_PlatteStd.BauteilBreite / Multiplier
        _dicke_m = _input.Geom_PlatteStd.BauteilDicke / Multiplier

        Dim anchorRelPos() As PointF = Nothing

        'Initialwerte der Anker---------------------------------------------------------
        Dim searchRadius As Single = Math.Min(_schwerpunkt.X, _laenge_m * Multiplier - _schwerpunkt.X) / 2
        Dim searchRadius_2 As Single = Math.Min(_schwerpunkt.Y, _breite_m * Multiplier - _schwerpunkt.Y) / 2
        Dim anchorRadius As Single = 1.75 * Math.Min(searchRadius, searchRadius_2)
        Dim anchorAngle As Single = 30.0F

        anchorRelPos = SetAnchorPositions_3Anchors_Auto(_schwerpunkt, anchorRadius, anchorAngle)

        'neue Ankerstellen übertragen
        For n = 0 To _input.AnkerLage.Count - 1
            ' As in the automatic routine, AnkerLage entries are matched by index to the three
            ' computed points.
            _input.AnkerLage.Item(n + 0)._dX = anchorRelPos(n + 0).X
            _input.AnkerLage.Item(n + 0)._dY = anchorRelPos(n + 0).Y
            'neue BerechnungsRoutine für die Anker
            _input.AnkerLage.Item(n + 0).IsValid()
        Next

        locRes = Nothing
    End Sub

#End Region

#Region "Berechnung von 4 Ankern"
    '4 - Anker
    '----------------------------------------------
    Private Function SetAnchorPositions_4Anchors_User_SymetrieX(ByVal schwerpunkt As cPoint3D, ByVal baseOffset_Y As Single) As PointF()
        ' Sets only Y: indices 0 and 1 at the centre Y minus the offset, indices 2 and 3 at the
        ' centre Y plus it. X stays 0, which is why the caller copies only Y.
        Dim anchorRelPos(3) As PointF
        anchorRelPos(0).X = 0.0F
        anchorRelPos(0).Y = 0.0F
        anchorRelPos(1).X = 0.0F
        anchorRelPos(1).Y = 0.0F
        anchorRelPos(2).X = 0.0F
        anchorRelPos(2).Y = 0.0F
        anchorRelPos(3).X = 0.0F
        anchorRelPos(3).Y = 0.0F

        anchorRelPos(0).Y = schwerpunkt.Y - baseOffset_Y
        anchorRelPos(1).Y = anchorRelPos(0).Y
        anchorRelPos(2).Y = schwerpunkt.Y + baseOffset_Y
        anchorRelPos(3).Y = anchorRelPos(2).Y

        Return anchorRelPos
    End Function

    ''' <summary>
    ''' Sets only X: indices 0 and 2 at the centre X minus the offset, indices 1 and 3 at the centre
    ''' X plus it. Y stays 0 and is not copied by the caller.
    ''' </summary>
    Private Function SetAnchorPositions_4Anchors_User_SymetrieY(ByVal schwerpunkt As cPoint3D, ByVal baseOffset_X As Single) As PointF()
        Dim anchorRelPos(3) As PointF
        anchorRelPos(0).X = 0.0F
        anchorRelPos(0).Y = 0.0F
        anchorRelPos(1).X = 0.0F
        anchorRelPos(1).Y = 0.0F
        anchorRelPos(2).X = 0.0F
        anchorRelPos(2).Y = 0.0F
        anchorRelPos(3).X = 0.0F
        anchorRelPos(3).Y = 0.0F

        anchorRelPos(0).X = schwerpunkt.X - baseOffset_X
        anchorRelPos(1).X = schwerpunkt.X + baseOffset_X
        anchorRelPos(2).X = anchorRelPos(0).X
        anchorRelPos(3).X = anchorRelPos(1).X

        Return anchorRelPos
    End Function

    ''' <summary>
    ''' Builds an axis-aligned rectangle around the centre: index 0 at (-x, -y), 1 at (+x, -y), 2 at
    ''' (-x, +y) and 3 at (+x, +y). Example: centre (200, 100) with offsets 100 and 50 gives (100,
    ''' 50), (300, 50), (100, 150) and (300, 150). The load lists in
    ''' CalculateAnkerLasten_LastfallBedingt follow this index order. Negative offsets mirror the
    ''' rectangle.
    ''' </summary>
    Private Function SetAnchorPositions_4Anchors_Auto(ByVal schwerpunkt As cPoint3D, ByVal baseOffset_X As Single, ByVal baseOffset_Y As Single) As PointF()
        Dim anchorRelPos(3) As PointF
        anchorRelPos(0).X = 0.0F
        anchorRelPos(0).Y = 0.0F
        anchorRelPos(1).X = 0.0F
        anchorRelPos(1).Y = 0.0F
        anchorRelPos(2).X = 0.0F
        anchorRelPos(2).Y = 0.0F
        anchorRelPos(3).X = 0.0F
        anchorRelPos(3).Y = 0.0F

        anchorRelPos(0).X = schwerpunkt.X - baseOffset_X
        anchorRelPos(0).Y = schwerpunkt.Y - baseOffset_Y
        anchorRelPos(1).X = schwerpunkt.X + baseOffset_X
        anchorRelPos(1).Y = anchorRelPos(0).Y
        anchorRelPos(2).X = anchorRelPos(0).X
        anchorRelPos(2).Y = schwerpunkt.Y + baseOffset_Y
        anchorRelPos(3).X = anchorRelPos(1).X
        anchorRelPos(3).Y = anchorRelPos(2).Y

        Return anchorRelPos
    End Function

    ''' <summary>
    ''' The first automatic four-anchor search starts from offsets of half the centre-to-edge
    ''' distances. When a layout is rejected, it moves the offending anchor just outside the grown
    ''' opening, trying each of the four sides in turn. When all four sides are used up, it steps
    ''' the X offset, then the Y offset, then both base offsets by 1. It fails once the shrinking
    ''' base offsets drop below 7.5, leaving AnkerLage unchanged.
    ''' </summary>
    Private Function CalculateAnchorPositions_4Anchors_Auto_ver1(ByVal localPosition As cDataElement) As Boolean
        If localPosition.InputData.AnkerAnzahl <> 4 Then Return False

        Dim anchorSuccess As Boolean = True

        'Schwerpunkt berechnen
        Dim _schwerpunkt As cPoint3D = CalculateCenterOfHeaviness(localPosition)

        'Ergebnisse initialisieren
        Dim locRes As cResults = localPosition.Results

        'Berechnungs-Multiplikator
        Dim Multiplier As Single = 100.0F

        'Bauteildaten
        Dim _input = localPosition.InputData
        If _input.ElementTyp <> cInputData.enElementTyp.Platte_Standard Then Exit Function
        If _input.AnkerAnzahl <> 4 Then Exit Function

        Dim _laenge_m As Single = 0.0F
        Dim _breite_m As Single = 0.0F
        Dim _dicke_m As Single = 0.0F

        _laenge_m = _input.Geom_PlatteStd.BauteilLaenge / Multiplier
        _breite_m = _input.Geom_PlatteStd.BauteilBreite / Multiplier
        _dicke_m = _input.Geom_PlatteStd.BauteilDicke / Multiplier

        Dim anchorRelPos() As PointF = Nothing

        'Initialwerte der Anker---------------------------------------------------------
        Dim baseRadius As Single = Math.Min(_schwerpunkt.X, _laenge_m * Multiplier - _schwerpunkt.X) / 2
        ' The baseRadius pair holds the starting offsets, the stepRadius pair the offsets being
        ' stepped, and the searchRadius pair the offsets passed to
        ' SetAnchorPositions_4Anchors_Auto. Example: centre (200, 100) on a 400 x 200 plate gives
        ' 100 and 50.
        Dim baseRadius_2 As Single = Math.Min(_schwerpunkt.Y, _breite_m * Multiplier - _schwerpunkt.Y) / 2
        Dim stepRadius As Single = baseRadius
        Dim stepRadius_2 As Single = baseRadius_2
        Dim searchRadius As Single = stepRadius
        Dim searchRadius_2 As Single = stepRadius_2

        'Initialparameter für Schleifen
        Dim deltaRadius_init As Single = 1.0F
        Dim deltaRadius_2_init As Single = 1.0F
        Dim directionSearch As Boolean = False
        Dim directionSearch_2 As Boolean = False
        Dim directionRadius As Boolean = False

        'Anker in Standard Position schreiben
        anchorRelPos = SetAnchorPositions_4Anchors_Auto(_schwerpunkt, searchRadius, searchRadius_2)

        If _input.Geom_PlatteStd.Aussparungen.Count > 0 Then
            'Schleife verändert nur Radius oder Winkel und prüft danach, ob die Ankerkoordinaten
            'innerhalb der Platte und außerhalb von Öffnungen liegen.
            '------------------------------------------------------------------------------
            Dim locOpening As cOpening = Nothing
            Dim success As Boolean = True
            Dim failCount As Boolean = False
            Dim changeCount As Integer = 0
            Dim orgDeltaRadius As Single = 15.0F
            ' deltaArray(anchor, slot) marks which placements beside the last opening have been
            ' tried for that anchor. Slots 0 and 2 are its two X edges and slots 1 and 3 its two Y
            ' edges, in an order that depends on the anchor's corner.
            Dim deltaArray(3, 3) As Integer
            ' success is rebuilt per anchor as in the three-anchor search. A layout is also
            ' rejected when index 0 is not at least 7.5 left of and below the centre, which also
            ' rules out the mirrored rectangles that negative offsets produce.
            Do While (success = True)
                For j = 0 To anchorRelPos.GetLength(0) - 1
                    For n = 0 To _input.Geom_PlatteStd.Aussparungen.Count - 1
                        locOpening = _input.Geom_PlatteStd.Aussparungen.Item(n)
                        Dim rectOpening As New RectangleF(locOpening.dX - orgDeltaRadius, locOpening.dY - orgDeltaRadius, _
                                                  locOpening.Laenge + 2 * orgDeltaRadius, locOpening.Breite + 2 * orgDeltaRadius)

                        If IsPointFittingInRectangle(anchorRelPos(j), rectOpening, False) = True Then
                            'Punkt passt in Rechteck und ist daher unbrauchbar
                            success = True
                            ' changeCount records which anchor hit; locOpening keeps the opening
                            ' last examined, which after a hit is the one that was hit.
                            changeCount = j
                            Exit For
                        End If
                        success = False
                    Next

                    If success = True Then Exit For

                    Dim testAllOK As Boolean = True                       'alle in Ordnung?
                    Dim testAnchorPosition As Boolean = True
                    Dim HouseRectangle As New RectangleF(orgDeltaRadius, orgDeltaRadius, _
                                               _input.Geom_PlatteStd.BauteilLaenge - 2 * orgDeltaRadius, _
                                               _input.Geom_PlatteStd.BauteilBreite - 2 * orgDeltaRadius)
                    For q = 0 To anchorRelPos.GetLength(0) - 1
                        If IsPointFittingInRectangle(anchorRelPos(q), HouseRectangle, True) = False Then
                            'Punkt passt nicht in Rechteck und ist daher unbrauchbar
                            testAllOK = False
                            Exit For
                        End If
                    Next

                    'Anker 1 muss links unterhalb des Schwerpunkts liegen
                    If testAllOK = True Then
                        ' Or evaluates both comparisons, so index 0 must lie at least 7.5 below
                        ' the centre in X and in Y.
                        If anchorRelPos(0).X > _schwerpunkt.X - orgDeltaRadius / 2 Or _
                           anchorRelPos(0).Y > _schwerpunkt.Y - orgDeltaRadius / 2 Then testAnchorPosition = False
                    End If

                    If testAllOK = False OrElse testAnchorPosition = False Then
                        success = True
                    End If
                Next

                ' A rejection applies the next untried slot for anchor changeCount, with the other
                ' axis back at its step value. Example: centre (200, 100) and an opening at (80,
                ' 30) sized 60 x 40 give index 0 an X offset of 200 - 65 = 135, placing it at X 65
                ' on the left edge of the grown opening. When the grown opening reaches past the
                ' centre, an offset turns negative and the index-0 test rejects the result.
                If success = True Then
                    'Anker neu berechnen
                    Select Case changeCount
                        ' Index 0 sits at (-x, -y), so each offset is the centre minus the target
                        ' coordinate.
                        Case 0
                            'Lage Anker 1
                            If deltaArray(changeCount, 0) = 0 Then
                                searchRadius = _schwerpunkt.X - (locOpening.dX - orgDeltaRadius)
                                anchorRelPos = SetAnchorPositions_4Anchors_Auto(_schwerpunkt, searchRadius, stepRadius_2)
                                deltaArray(changeCount, 0) = 1
                            ElseIf deltaArray(changeCount, 1) = 0 Then
                                searchRadius_2 = _schwerpunkt.Y - (locOpening.dY - orgDeltaRadius)
                                anchorRelPos = SetAnchorPositions_4Anchors_Auto(_schwerpunkt, stepRadius, searchRadius_2)
                                deltaArray(changeCount, 1) = 1
                            ElseIf deltaArray(changeCount, 2) = 0 Then
                                searchRadius = _schwerpunkt.X - (locOpening.dX + _
                                                                 locOpening.Laenge + orgDeltaRadius)
                                anchorRelPos = SetAnchorPositions_4Anchors_Auto(_schwerpunkt, searchRadius, stepRadius_2)
                                deltaArray(changeCount, 2) = 1
                            ElseIf deltaArray(changeCount, 3) = 0 Then
                                searchRadius_2 = _schwerpunkt.Y - (locOpening.dY + _
                                                                   locOpening.Breite + orgDeltaRadius)
                                anchorRelPos = SetAnchorPositions_4Anchors_Auto(_schwerpunkt, stepRadius, searchRadius_2)
                                deltaArray(changeCount, 3) = 1
                            Else
                                failCount = True
                            End If
                        ' Index 1 sits at (+x, -y), so its X offset is the target minus the centre
                        ' while the Y formulas match index 0.
                        Case 1
                            'Lage Anker 2
                            If deltaArray(changeCount, 0) = 0 Then
                                searchRadius = locOpening.dX + locOpening.Laenge + orgDeltaRadius - _schwerpunkt.X
                                anchorRelPos = SetAnchorPositions_4Anchors_Auto(_schwerpunkt, searchRadius, stepRadius_2)
                                deltaArray(changeCount, 0) = 1
                            ElseIf deltaArray(changeCount, 1) = 0 Then
                                searchRadius_2 = _schwerpunkt.Y - (locOpening.dY - orgDeltaRadius)
                                anchorRelPos = SetAnchorPositions_4Anchors_Auto(_schwerpunkt, stepRadius, searchRadius_2)
                                deltaArray(changeCount, 1) = 1
                            ElseIf deltaArray(changeCount, 2) = 0 Then
                                searchRadius = locOpening.dX - orgDeltaRadius - _schwerpunkt.X
                                anchorRelPos = SetAnchorPositions_4Anchors_Auto(_schwerpunkt, searchRadius, stepRadius_2)
                                deltaArray(changeCount, 2) = 1
                            ElseIf deltaArray(changeCount, 3) = 0 Then
                                searchRadius_2 = _schwerpunkt.Y - (locOpening.dY + _
                                                                   locOpening.Breite + orgDeltaRadius)
                                anchorRelPos = SetAnchorPositions_4Anchors_Auto(_schwerpunkt, stepRadius, searchRadius_2)
                                deltaArray(changeCount, 3) = 1
                            Else
                                failCount = True
                            End If
                        ' Index 2 sits at (-x, +y): X offsets are as for index 0, and Y offsets
                        ' are measured upward from the centre.
                        Case 2
                            'Lage Anker 3
                            If deltaArray(changeCount, 0) = 0 Then
                                searchRadius = _schwerpunkt.X - (locOpening.dX - orgDeltaRadius)
                                anchorRelPos = SetAnchorPositions_4Anchors_Auto(_schwerpunkt, searchRadius, stepRadius_2)
                                deltaArray(changeCount, 0) = 1
                            ElseIf deltaArray(changeCount, 1) = 0 Then
                                searchRadius_2 = locOpening.dY + _
                                                locOpening.Breite + orgDeltaRadius - _schwerpunkt.Y
                                anchorRelPos = SetAnchorPositions_4Anchors_Auto(_schwerpunkt, stepRadius, searchRadius_2)
                                deltaArray(changeCount, 1) = 1
                            ElseIf deltaArray(changeCount, 2) = 0 Then
                                searchRadius = _schwerpunkt.X - (locOpening.dX + _
                                                                 locOpening.Laenge + orgDeltaRadius)
                                anchorRelPos = SetAnchorPositions_4Anchors_Auto(_schwerpunkt, searchRadius, stepRadius_2)
                                deltaArray(changeCount, 2) = 1
                            ElseIf deltaArray(changeCount, 3) = 0 Then
                                searchRadius_2 = locOpening.dY - orgDeltaRadius - _schwerpunkt.Y
                                anchorRelPos = SetAnchorPositions_4Anchors_Auto(_schwerpunkt, stepRadius, searchRadius_2)
                                deltaArray(changeCount, 3) = 1
                            Else
                                failCount = True
                            End If
                        ' Index 3 sits at (+x, +y), so both offsets are the target minus the
                        ' centre.
                        Case 3
                            'Lage Anker 4
                            If deltaArray(changeCount, 0) = 0 Then
                                searchRadius = locOpening.dX + locOpening.Laenge + orgDeltaRadius - _schwerpunkt.X
                                anchorRelPos = SetAnchorPositions_4Anchors_Auto(_schwerpunkt, searchRadius, stepRadius_2)
                                deltaArray(changeCount, 0) = 1
                            ElseIf deltaArray(changeCount, 1) = 0 Then
                                searchRadius_2 = locOpening.dY + _
                                                locOpening.Breite + orgDeltaRadius - _schwerpunkt.Y
                                anchorRelPos = SetAnchorPositions_4Anchors_Auto(_schwerpunkt, stepRadius, searchRadius_2)
                                deltaArray(changeCount, 1) = 1
                            ElseIf deltaArray(changeCount, 2) = 0 Then
                                searchRadius = locOpening.dX - orgDeltaRadius - _schwerpunkt.X
                                anchorRelPos = SetAnchorPositions_4Anchors_Auto(_schwerpunkt, searchRadius, stepRadius_2)
                                deltaArray(changeCount, 2) = 1
                            ElseIf deltaArray(changeCount, 3) = 0 Then
                                searchRadius_2 = locOpening.dY - orgDeltaRadius - _schwerpunkt.Y
                                anchorRelPos = SetAnchorPositions_4Anchors_Auto(_schwerpunkt, stepRadius, searchRadius_2)
                                deltaArray(changeCount, 3) = 1
                            Else
                                failCount = True
                            End If
                    End Select

                End If

                'neue Radien berechnen
                If failCount = True Then
                    ' Every slot has been tried for the conflicting anchor, so the marks are
                    ' cleared and the offsets themselves are stepped instead.
                    failCount = False
                    'Reset deltaArray
                    For y = 0 To deltaArray.GetLength(0) - 1
                        For z = 0 To deltaArray.GetLength(1) - 1
                            deltaArray(y, z) = 0
                        Next
                    Next
                    ' Phase 1 steps the X offset by 1, upward or, once directionRadius is set,
                    ' downward. When it exceeds the nearer X edge distance or drops below 15, it
                    ' returns to baseRadius and hands over to phase 2 in the same pass.
                    If directionSearch = False Then
                        If directionRadius = False Then
                            stepRadius = stepRadius + deltaRadius_init
                        Else
                            stepRadius = stepRadius - deltaRadius_init
                        End If
                        If stepRadius > Math.Min(_schwerpunkt.X, _laenge_m * Multiplier - _schwerpunkt.X) _
                            Or stepRadius < orgDeltaRadius Then
                            stepRadius = baseRadius
                            directionSearch = True
                        Else
                            searchRadius = stepRadius
                            searchRadius_2 = stepRadius_2
                            anchorRelPos = SetAnchorPositions_4Anchors_Auto(_schwerpunkt, searchRadius, searchRadius_2)
                        End If
                    End If
                    ' Phase 2 steps the Y offset the same way against the nearer Y edge distance,
                    ' with X at its base value.
                    If directionSearch = True Then
                        If directionRadius = False Then
                            stepRadius_2 = stepRadius_2 + deltaRadius_2_init
                        Else
                            stepRadius_2 = stepRadius_2 - deltaRadius_2_init
                        End If
                        If stepRadius_2 > Math.Min(_schwerpunkt.Y, _breite_m * Multiplier - _schwerpunkt.Y) _
                            Or stepRadius_2 < orgDeltaRadius Then
                            stepRadius_2 = baseRadius_2
                            directionSearch_2 = True
                        Else
                            searchRadius = stepRadius
                            searchRadius_2 = stepRadius_2
                            anchorRelPos = SetAnchorPositions_4Anchors_Auto(_schwerpunkt, searchRadius, searchRadius_2)
                        End If
                    End If
                    ' Phase 3 moves both base offsets by 1 and restarts phases 1 and 2 from them.
                    ' Example: bases 100 and 50 on a centred 400 x 200 plate grow until Y passes
                    ' its edge distance of 100 (151 and 101). They then return to 100 and 50 and
                    ' shrink by 1 per round.
                    If directionSearch_2 = True Then
                        If directionRadius = False Then
                            baseRadius = baseRadius + deltaRadius_init
                            baseRadius_2 = baseRadius_2 + deltaRadius_2_init
                            stepRadius = baseRadius
                            stepRadius_2 = baseRadius_2
                            searchRadius = stepRadius
                            searchRadius_2 = stepRadius_2
                            anchorRelPos = SetAnchorPositions_4Anchors_Auto(_schwerpunkt, searchRadius, searchRadius_2)
                            If stepRadius > Math.Min(_schwerpunkt.X, _laenge_m * Multiplier - _schwerpunkt.X) _
                                Or stepRadius_2 > Math.Min(_schwerpunkt.Y, _breite_m * Multiplier - _schwerpunkt.Y) Then
                                directionRadius = True
                                baseRadius = Math.Min(_schwerpunkt.X, _laenge_m * Multiplier - _schwerpunkt.X) / 2
                                baseRadius_2 = Math.Min(_schwerpunkt.Y, _breite_m * Multiplier - _schwerpunkt.Y) / 2
                                stepRadius = baseRadius
                                stepRadius_2 = baseRadius_2
                                searchRadius = stepRadius
                                searchRadius_2 = stepRadius_2
                                anchorRelPos = SetAnchorPositions_4Anchors_Auto(_schwerpunkt, searchRadius, searchRadius_2)
                            End If
                        Else
                            baseRadius = baseRadius - deltaRadius_init
                            baseRadius_2 = baseRadius_2 - deltaRadius_2_init
                            stepRadius = baseRadius
                            stepRadius_2 = baseRadius_2
                            searchRadius = stepRadius
                            searchRadius_2 = stepRadius_2
                            anchorRelPos = SetAnchorPositions_4Anchors_Auto(_schwerpunkt, searchRadius, searchRadius_2)
                            ' The search fails once either shrinking base offset is below 7.5,
                            ' half the clearance; the last layout is discarded.
                            If stepRadius < orgDeltaRadius / 2 Or stepRadius_2 < orgDeltaRadius / 2 Then
                                anchorSuccess = False
                                Exit Do
                            End If
                        End If
                        ' Clearing both phase flags restarts phase 1 around the new base offsets.
                        directionSearch = False
                        directionSearch_2 = False
                    End If
                End If

            Loop
        End If

        'neue Ankerstellen übertragen
        If anchorSuccess = True Then
            'neue Ankerstellen übertragen
            For n = 0 To _input.AnkerLage.Count - 1
                _input.AnkerLage.Item(n + 0)._dX = anchorRelPos(n + 0).X
                _input.AnkerLage.Item(n + 0)._dY = anchorRelPos(n + 0).Y
                'neue BerechnungsRoutine für die Anker
                _input.AnkerLage.Item(n + 0).IsValid()
            Next
        End If

        Return anchorSuccess
    End Function

    ''' <summary>
    ''' The second automatic four-anchor search, run by CalculateAnchorPositions_AutoMode after the
    ''' first fails. It uses no opening sides: the offsets are swept in steps of one hundredth of
    ''' their starting values. Each pass applies the same opening, edge and index-0 tests as the
    ''' first search.
    ''' </summary>
    Private Function CalculateAnchorPositions_4Anchors_Auto_ver2(ByVal localPosition As cDataElement) As Boolean

        If localPosition.InputData.AnkerAnzahl <> 4 Then Return False

        Dim anchorSuccess As Boolean = True

        'Schwerpunkt berechnen
        Dim _schwerpunkt As cPoint3D = CalculateCenterOfHeaviness(localPosition)

        'Ergebnisse initialisieren
        Dim locRes As cResults = localPosition.Results

        'Berechnungs-Multiplikator
        Dim Multiplier As Single = 100.0F

        'Bauteildaten
        Dim _input = localPosition.InputData
        If _input.ElementTyp <> cInputData.enElementTyp.Platte_Standard Then Exit Function
        If _input.AnkerAnzahl <> 4 Then Exit Function

        Dim _laenge_m As Single = 0.0F
        Dim _breite_m As Single = 0.0F
        Dim _dicke_m As Single = 0.0F

        _laenge_m = _input.Geom_PlatteStd.BauteilLaenge / Multiplier
        _breite_m = _input.Geom_PlatteStd.BauteilBreite / Multiplier
        _dicke_m = _input.Geom_PlatteStd.BauteilDicke / Multiplier

        Dim anchorRelPos() As PointF = Nothing

        'Initialwerte der Anker---------------------------------------------------------
        Dim baseRadius As Single = Math.Min(_schwerpunkt.X, _laenge_m * Multiplier - _schwerpunkt.X) / 2
        Dim baseRadius_2 As Single = Math.Min(_schwerpunkt.Y, _breite_m * Multiplier - _schwerpunkt.Y) / 2
        Dim stepRadius As Single = baseRadius
        Dim stepRadius_2 As Single = baseRadius_2
        Dim searchRadius As Single = stepRadius
        Dim searchRadius_2 As Single = stepRadius_2

        'Initialparameter für Schleifen
        Dim deltaRadius_init As Single = baseRadius / 100.0F
        ' Steps are 1 percent of the starting offsets; starting offsets of 100 and 50 give 1 and
        ' 0.5, so one sweep up to twice the start takes about 100 passes.
        Dim deltaRadius_2_init As Single = baseRadius_2 / 100.0F
        Dim directionSearch As Boolean = False
        Dim directionSearch_2 As Boolean = False
        Dim directionRadius As Boolean = False
        Dim directionRadius_2 As Boolean = False

        'Anker in Standard Position schreiben
        anchorRelPos = SetAnchorPositions_4Anchors_Auto(_schwerpunkt, searchRadius, searchRadius_2)

        If _input.Geom_PlatteStd.Aussparungen.Count > 0 Then
            'Schleife verändert nur die Abstände und prüft danach, ob die Ankerkoordinaten
            'innerhalb der Platte und außerhalb von Öffnungen liegen.
            '------------------------------------------------------------------------------
            Dim locOpening As cOpening = Nothing
            Dim success As Boolean = True
            Dim orgDeltaRadius As Single = 15.0F
            ' The rectangle is rebuilt at the top of each pass, so the points written back after
            ' the loop are exactly those the last pass accepted.
            Do While (success = True)
                'Anker neu in die Platte setzen
                'Wichtig, wenn bei 4 Ankern eine Neuberechnung notwendig wird!
                anchorRelPos = SetAnchorPositions_4Anchors_Auto(_schwerpunkt, searchRadius, searchRadius_2)

                For j = 0 To anchorRelPos.GetLength(0) - 1
                    For n = 0 To _input.Geom_PlatteStd.Aussparungen.Count - 1
                        locOpening = _input.Geom_PlatteStd.Aussparungen.Item(n)
                        Dim rectOpening As New RectangleF(locOpening.dX - orgDeltaRadius, locOpening.dY - orgDeltaRadius, _
                                                  locOpening.Laenge + 2 * orgDeltaRadius, locOpening.Breite + 2 * orgDeltaRadius)

                        If IsPointFittingInRectangle(anchorRelPos(j), rectOpening, False) = True Then
                            'Punkt passt in Rechteck und ist daher unbrauchbar
                            success = True
                            Exit For
                        End If
                        success = False
                    Next

                    If success = True Then Exit For

                    Dim testAllOK As Boolean = True                       'alle in Ordnung?
                    Dim testAnchorPosition As Boolean = True
                    Dim HouseRectangle As New RectangleF(orgDeltaRadius, orgDeltaRadius, _
                                               _input.Geom_PlatteStd.BauteilLaenge - 2 * orgDeltaRadius, _
                                               _input.Geom_PlatteStd.BauteilBreite - 2 * orgDeltaRadius)
                    For q = 0 To anchorRelPos.GetLength(0) - 1
                        If IsPointFittingInRectangle(anchorRelPos(q), HouseRectangle, True) = False Then
                            'Punkt passt nicht in Rechteck und ist daher unbrauchbar
                            testAllOK = False
                            Exit For
                        End If
                    Next

                    'Anker 1 muss links unterhalb des Schwerpunkts liegen
                    If testAllOK = True Then
                        If anchorRelPos(0).X > _schwerpunkt.X - orgDeltaRadius / 2 Or _
                           anchorRelPos(0).Y > _schwerpunkt.Y - orgDeltaRadius / 2 Then testAnchorPosition = False
                    End If

                    'Wenn ein Punkt abseits liegt, so wird Success auf True gesetzt! 
                    If testAllOK = False OrElse testAnchorPosition = False Then
                        success = True
                    End If
                Next

                'neue Radien berechnen
                If success = True Then
                    ' The X offset first grows from its step value to twice baseRadius, then the Y
                    ' offset does the same with X reset. After both sweeps, the step pair moves by
                    ' one step and the sweeps restart from it. Steps go upward until either passes
                    ' twice its base, then downward from the base until either falls below 7.5.
                    If directionSearch = False Then
                        searchRadius = searchRadius + deltaRadius_init
                        If searchRadius > baseRadius * 2 Then
                            directionSearch = True
                            searchRadius = stepRadius
                        End If
                    ElseIf directionSearch_2 = False Then
                        searchRadius_2 = searchRadius_2 + deltaRadius_2_init
                        If searchRadius_2 > baseRadius_2 * 2 Then
                            directionSearch_2 = True
                            searchRadius_2 = stepRadius_2
                        End If
                    Else
                        If directionRadius = False Then
                            stepRadius = stepRadius + deltaRadius_init
                            stepRadius_2 = stepRadius_2 + deltaRadius_2_init
                            If stepRadius > baseRadius * 2 Or _
                                stepRadius_2 > baseRadius_2 * 2 Then
                                directionRadius = True
                                stepRadius = baseRadius
                                stepRadius_2 = baseRadius_2
                            End If
                        ElseIf directionRadius_2 = False Then
                            stepRadius = stepRadius - deltaRadius_init
                            stepRadius_2 = stepRadius_2 - deltaRadius_2_init
                            If stepRadius < orgDeltaRadius / 2 Or _
                                stepRadius_2 < orgDeltaRadius / 2 Then
                                directionRadius_2 = True
                                stepRadius = baseRadius
                                stepRadius_2 = baseRadius_2
                            End If
                        Else
                            ' Both step directions are spent, so anchorSuccess turns False and
                            ' AnkerLage stays untouched.
                            anchorSuccess = False
                            Exit Do
                        End If

                        ' After every change of the step pair, both sweeps start again from the
                        ' new step values.
                        searchRadius = stepRadius
                        searchRadius_2 = stepRadius_2
                        directionSearch = False
                        directionSearch_2 = False
                    End If
                End If

            Loop
        End If

        'neue Ankerstellen übertragen
        If anchorSuccess = True Then
            'neue Ankerstellen übertragen
            For n = 0 To _input.AnkerLage.Count - 1
                _input.AnkerLage.Item(n + 0)._dX = anchorRelPos(n + 0).X
                _input.AnkerLage.Item(n + 0)._dY = anchorRelPos(n + 0).Y
                'neue BerechnungsRoutine für die Anker
                _input.AnkerLage.Item(n + 0).IsValid()
            Next
        End If

        Return anchorSuccess
    End Function

    ''' <summary>
    ''' Re-centres a user-placed four-anchor layout on a recomputed centre while keeping the user's
    ''' symmetry setting. On each handled axis, the new offset is the smaller of the two current
    ''' distances from the centre. Example: if the centre X moves to 210 with anchors at 100 and
    ''' 300, the distances are 110 and 90, so the anchors become 120 and 300. AnkerLage items 0, 1
    ''' and 2 are read, so at least three must exist.
    ''' </summary>
    Friend Sub UpdateAnchorPositions_UserMode(ByVal localPosition As cDataElement)
        'Wird von außen aufgerufen und erlaubt die Updateinformation der
        'Ankerstellungen nach einer Geometrieänderung von außen
        If localPosition.InputData.AnkerAnzahl <> 4 Then Exit Sub

        'Bauteildaten
        Dim _input = localPosition.InputData
        If _input.ElementTyp <> cInputData.enElementTyp.Platte_Standard Then Exit Sub
        If _input.AnkerAnzahl <> 4 Then Exit Sub

        'Schwerpunkt berechnen
        Dim _schwerpunkt As cPoint3D = CalculateCenterOfHeaviness(localPosition)

        Dim anchorRelPos() As PointF = Nothing

        ' A symmetry value other than the three cases below leaves the anchors unchanged.
        Select Case _input.AnkerSymetrie
            ' Full symmetry rebuilds the whole rectangle, taking the X offset from indices 0 and 1
            ' and the Y offset from indices 0 and 2.
            Case cInputData.enAnkerSymetrie.Voll
                Dim bOffset_X As Single = Math.Min(Math.Abs(_schwerpunkt.X - _input.AnkerLage.Item(0).dX), _
                                                   Math.Abs(_schwerpunkt.X - _input.AnkerLage.Item(1).dX))
                Dim bOffset_Y As Single = Math.Min(Math.Abs(_schwerpunkt.Y - _input.AnkerLage.Item(0).dY), _
                                                   Math.Abs(_schwerpunkt.Y - _input.AnkerLage.Item(2).dY))
                anchorRelPos = SetAnchorPositions_4Anchors_Auto(_schwerpunkt, bOffset_X, bOffset_Y)
                'neue Ankerstellen übertragen
                For n = 0 To _input.AnkerLage.Count - 1
                    _input.AnkerLage.Item(n + 0)._dX = anchorRelPos(n + 0).X
                    _input.AnkerLage.Item(n + 0)._dY = anchorRelPos(n + 0).Y
                    'neue BerechnungsRoutine für die Anker
                    _input.AnkerLage.Item(n + 0).IsValid()
                Next
            ' Richtung_X keeps the user's X coordinates and only centres Y, measured from indices
            ' 0 and 2.
            Case cInputData.enAnkerSymetrie.Richtung_X
                Dim bOffset_Y As Single = Math.Min(Math.Abs(_schwerpunkt.Y - _input.AnkerLage.Item(0).dY), _
                                                   Math.Abs(_schwerpunkt.Y - _input.AnkerLage.Item(2).dY))
                anchorRelPos = SetAnchorPositions_4Anchors_User_SymetrieX(_schwerpunkt, bOffset_Y)
                'neue Ankerstellen Y übertragen
                For n = 0 To _input.AnkerLage.Count - 1
                    _input.AnkerLage.Item(n + 0)._dY = anchorRelPos(n + 0).Y
                    'neue BerechnungsRoutine für die Anker
                    _input.AnkerLage.Item(n + 0).IsValid()
                Next
            ' Richtung_Y keeps the user's Y coordinates and only centres X, measured from indices
            ' 0 and 1.
            Case cInputData.enAnkerSymetrie.Richtung_Y
                Dim bOffset_X As Single = Math.Min(Math.Abs(_schwerpunkt.X - _input.AnkerLage.Item(0).dX), _
                                                   Math.Abs(_schwerpunkt.X - _input.AnkerLage.Item(1).dX))
                anchorRelPos = SetAnchorPositions_4Anchors_User_SymetrieY(_schwerpunkt, bOffset_X)
                'neue Ankerstellen X übertragen
                For n = 0 To _input.AnkerLage.Count - 1
                    _input.AnkerLage.Item(n + 0)._dX = anchorRelPos(n + 0).X
                    'neue BerechnungsRoutine für die Anker
                    _input.AnkerLage.Item(n + 0).IsValid()
                Next
        End Select

    End Sub

    ''' <summary>
    ''' Places the default user layout, a rectangle with offsets of half the centre-to-edge
    ''' distances and no opening or edge test. Example: centre (200, 100) on a 400 x 200 plate gives
    ''' (100, 50), (300, 50), (100, 150) and (300, 150).
    ''' </summary>
    Private Sub CalculateAnchorPositions_4Anchors_User(ByVal localPosition As cDataElement)
        If localPosition.InputData.AnkerAnzahl <> 4 Then Exit Sub

        'Schwerpunkt berechnen
        Dim _schwerpunkt As cPoint3D = CalculateCenterOfHeaviness(localPosition)

        'Ergebnisse initialisieren
        Dim locRes As cResults = localPosition.Results

        'Berechnungs-Multiplikator
        Dim Multiplier As Single = 100.0F

        'Bauteildaten
        Dim _input = localPosition.InputData
        If _input.ElementTyp <> cInputData.enElementTyp.Platte_Standard Then Exit Sub
        If _input.AnkerAnzahl <> 4 Then Exit Sub

        Dim _laenge_m As Single = 0.0F
        Dim _breite_m As Single = 0.0F
        Dim _dicke_m As Single = 0.0F

        _laenge_m = _input.Geom_PlatteStd.BauteilLaenge / Multiplier
        _breite_m = _input.Geom_PlatteStd.BauteilBreite / Multiplier
        _dicke_m = _input.Geom_PlatteStd.BauteilDicke / Multiplier

        Dim anchorRelPos() As PointF = Nothing

        'Initialwerte der Anker---------------------------------------------------------
        Dim searchRadius As Single = Math.Min(_schwerpunkt.X, _laenge_m * Multiplier - _schwerpunkt.X) / 2
        Dim searchRadius_2 As Single = Math.Min(_schwerpunkt.Y, _breite_m * Multiplier - _schwerpunkt.Y) / 2
        Dim searchRadius_init As Single = searchRadius
        Dim searchRadius_2_init As Single = searchRadius_2
        anchorRelPos = SetAnchorPositions_4Anchors_Auto(_schwerpunkt, searchRadius, searchRadius_2)

        'neue Ankerstellen übertragen
        For n = 0 To _input.AnkerLage.Count - 1
            _input.AnkerLage.Item(n + 0)._dX = anchorRelPos(n + 0).X
            _input.AnkerLage.Item(n + 0)._dY = anchorRelPos(n + 0).Y
            'neue BerechnungsRoutine für die Anker
            _input.AnkerLage.Item(n + 0).IsValid()
        Next

        locRes = Nothing
    End Sub

#End Region

#Region "Mischroutinen für 3 und 4 Anker"
    ''' <summary>
    ''' Returns False only when no acceptable layout was found. For four anchors the second search
    ''' runs only after the first fails and starts afresh from the recomputed centre. Counts other
    ''' than 3 and 4 return True without touching AnkerLage.
    ''' </summary>
    Friend Function CalculateAnchorPositions_AutoMode(ByRef locPosition As cDataElement) As Boolean
        Select Case locPosition.InputData.AnkerAnzahl
            Case 3
                If CalculateAnchorPositions_3Anchors_Auto(locPosition) = False Then
                    Return False
                End If
            Case 4
                If CalculateAnchorPositions_4Anchors_Auto_ver1(locPosition) = False Then
                    If CalculateAnchorPositions_4Anchors_Auto_ver2(locPosition) = False Then
                        Return False
                    End If
                End If
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Places the default user layout for 3 or 4 anchors; any other count changes nothing.
    ''' </summary>
    Friend Sub CalculateAnchorPositions_UserMode(ByRef locPosition As cDataElement)
        'User definiert die Position der Anker
        Select Case locPosition.InputData.AnkerAnzahl
            Case 3
                CalculateAnchorPositions_3Anchors_User(locPosition)
            Case 4
                CalculateAnchorPositions_4Anchors_User(locPosition)
        End Select
    End Sub
#End Region

#Region "Berechnung Anker- und Seillasten"
    ''' <summary>
    ''' Splits one load group's total over the anchors into Results.AnkerLasten, then copies that
    ''' list to AnkerLasten_Werk for group 0 or AnkerLasten_Baustelle for group 1. Group 0 takes the
    ''' larger of the factory lifting and transport totals, group 1 the site total, and any other
    ''' group the overall Gesamtlast. These totals and Seilneigungsfaktor are the ones Calculate
    ''' stores.
    ''' </summary>
    Protected Overrides Sub CalculateAnkerLasten_LastfallBedingt(ByRef locPosition As cDataElement, ByVal lastfallGruppe As Integer)
        Dim locRes As cResults = locPosition.Results
        Dim localData As cInputData = locPosition.InputData

        Dim gesamtlast As Single = locRes.Gesamtlast
        If lastfallGruppe = 0 Then
            gesamtlast = Math.Max(locRes.Gesamtlast_WerkAbheben, locRes.Gesamtlast_WerkTransport)
        ElseIf lastfallGruppe = 1 Then
            gesamtlast = locRes.Gesamtlast_Baustelle
        End If

        Dim useLastenaufteilung As Boolean = False

        Select Case localData.AnkerAnzahl
            Case 3
                'einfache Teilung der Gesamlast auf die 3 Anker
                If localData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.automatisch Then
                    ' Automatic three-anchor layouts form an equilateral triangle around the
                    ' centre, so each anchor takes an equal third times the rope factor. Example:
                    ' total 30 with factor 1.155 (rope angle 30 degrees) gives 30 / 3 * 1.155 =
                    ' 11.55 per anchor.
                    useLastenaufteilung = True
                    Dim Ankerlast As Single = 0.0F
                    locRes.AnzahlTragAnker = 3

                    Ankerlast = gesamtlast / locRes.AnzahlTragAnker * locRes.Seilneigungsfaktor

                    ' Clearing first leaves exactly AnkerAnzahl entries, three here, after the
                    ' branch.
                    locRes.AnkerLasten.Clear()
                    For n = 0 To localData.AnkerAnzahl - 1
                        locRes.AnkerLasten.Add(Ankerlast)
                    Next
                Else
                    'frei definierte Ankerlagen
                    useLastenaufteilung = True
                    Dim oldAncherLasten(2) As Single
                    locRes.AnzahlTragAnker = 3
                    ' Free three-anchor layouts take their loads from
                    ' CalculateAnchorPower_3Anchors_User, and only the first three entries of its
                    ' result are copied.
                    oldAncherLasten = CalculateAnchorPower_3Anchors_User(locPosition, lastfallGruppe)
                    locRes.AnkerLasten.Clear()
                    For n = 0 To localData.AnkerAnzahl - 1
                        locRes.AnkerLasten.Add(oldAncherLasten(n))
                    Next
                End If
                
            Case 4
                ' A rope or chain sling carries on all four anchors only with a balancing rocker
                ' (any AusgleichsWippe other than No), otherwise on two. Every other sling type
                ' counts as a beam and carries on four.
                If localData.GehaengeTyp = cInputData.enGehaengeTyp.SeilKette Then
                    If localData.AusgleichsWippe <> cInputData.enYesNo.No Then
                        useLastenaufteilung = True
                    Else
                        useLastenaufteilung = False
                    End If
                Else
                    'Traverse und Doppeltraverse
                    useLastenaufteilung = True
                End If
                
                If useLastenaufteilung = True Then
                    locRes.AnzahlTragAnker = 4
                Else
                    locRes.AnzahlTragAnker = 2
                End If

                ' Automatic and fully symmetric manual layouts are centred on the centre of
                ' gravity, so the carrying anchors share equally and the share fills all four
                ' entries. Example: total 40 over two carrying anchors with factor 1 gives 20 in
                ' each of the four entries.
                If localData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.automatisch _
                    Or (localData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.manuell _
                        AndAlso localData.AnkerSymetrie = cInputData.enAnkerSymetrie.Voll) Then
                    Dim Ankerlast As Single = 0.0F
                    Ankerlast = gesamtlast / locRes.AnzahlTragAnker * locRes.Seilneigungsfaktor
                    locRes.AnkerLasten.Clear()
                    For n = 0 To localData.AnkerAnzahl - 1
                        locRes.AnkerLasten.Add(Ankerlast)
                    Next
                Else
                    ' Partly symmetric manual layouts split by the lever rule along the free axis;
                    ' other symmetry values leave AnkerLasten unchanged.
                    Select Case localData.AnkerSymetrie
                        Case cInputData.enAnkerSymetrie.Richtung_X
                            'feststellen des x Abstandes der Anker zum Schwerpunkt
                            Dim ResArrayDx(1) As Single
                            ' These are the distances of the left (index 0) and right (index 1)
                            ' anchors from the centre, both positive only when the centre lies
                            ' between them. A zero sum gives infinity or NaN in the shares.
                            ResArrayDx(0) = locRes.Schwerpunkt.X - localData.AnkerLage.Item(0).dX 'linker Anker
                            ResArrayDx(1) = localData.AnkerLage.Item(1).dX - locRes.Schwerpunkt.X 'rechter Anker
                            Dim dxSumme As Single = ResArrayDx(0) + ResArrayDx(1)

                            If localData.GehaengeTyp = cInputData.enGehaengeTyp.Traverse Or _
                               localData.GehaengeTyp = cInputData.enGehaengeTyp.DoppelTraverse _
                               Then
                                'Seillasten berechnen
                                Dim AnkerLastenArr(1) As Single
                                ' Each side takes the share given by the opposite side's distance.
                                ' Example: centre X 200 with anchors at 100 and 350 and a total of
                                ' 50 gives distances 100 and 150. The left side then takes 50 *
                                ' 150 / 250 = 30 and the right 50 * 100 / 250 = 20, each times the
                                ' rope factor.
                                AnkerLastenArr(0) = gesamtlast * ResArrayDx(1) / dxSumme * locRes.Seilneigungsfaktor
                                AnkerLastenArr(1) = gesamtlast * ResArrayDx(0) / dxSumme * locRes.Seilneigungsfaktor

                                locRes.AnkerLasten.Clear()
                                ' Each side's share is halved over its two anchors, listed as
                                ' left, right, left, right to match the rectangle order.
                                locRes.AnkerLasten.Add(AnkerLastenArr(0) / 2)
                                locRes.AnkerLasten.Add(AnkerLastenArr(1) / 2)
                                locRes.AnkerLasten.Add(AnkerLastenArr(0) / 2)
                                locRes.AnkerLasten.Add(AnkerLastenArr(1) / 2)
                            ElseIf localData.GehaengeTyp = cInputData.enGehaengeTyp.SeilKette Then       'Seillastenberechnung da SeilKette
                                ' With ropes the two sides can hang at different angles; the hook
                                ' height from Calculate_HakenHoehe fixes the recomputed one.
                                Dim HakenHoehe As Single = Calculate_HakenHoehe(locPosition)

                                'bestimmen der Neigungswinkel
                                Dim Seilneigungswinkel(1) As Single
                                Dim SeilNeigungsFaktor_local(1) As Single
                                ' The anchor farther from the centre keeps the input angle and
                                ' factor. The other gets atan of its plan distance over the hook
                                ' height, with factor 1 / cos of that angle. Example: a plan
                                ' distance equal to the hook height gives 45 degrees and a factor
                                ' of 1.414.
                                If ResArrayDx(0) > ResArrayDx(1) Then
                                    'linkes Seil 1 ist kürzer
                                    Seilneigungswinkel(0) = localData.Seilneigungswinkel
                                    ' The plan distance combines the X distance with the anchor's
                                    ' Y offset from the centre; this branch uses index 1, the
                                    ' other branch index 0.
                                    Dim a1 As Single = Math.Sqrt(ResArrayDx(1) ^ 2 + (locRes.Schwerpunkt.Y - localData.AnkerLage.Item(1).dY) ^ 2)
                                    Seilneigungswinkel(1) = Math.Atan(a1 / HakenHoehe) * (180 / Math.PI)
                                    SeilNeigungsFaktor_local(0) = locRes.Seilneigungsfaktor
                                    SeilNeigungsFaktor_local(1) = 1 / Math.Cos(Seilneigungswinkel(1) * (Math.PI / 180))
                                Else
                                    'Seil zwei ist kürzer
                                    Dim a1 As Single = Math.Sqrt(ResArrayDx(0) ^ 2 + (locRes.Schwerpunkt.Y - localData.AnkerLage.Item(0).dY) ^ 2)
                                    Seilneigungswinkel(0) = Math.Atan(a1 / HakenHoehe) * (180 / Math.PI)
                                    Seilneigungswinkel(1) = localData.Seilneigungswinkel
                                    SeilNeigungsFaktor_local(0) = 1 / Math.Cos(Seilneigungswinkel(0) * (Math.PI / 180))
                                    SeilNeigungsFaktor_local(1) = locRes.Seilneigungsfaktor
                                End If

                                'Seillasten berechnen
                                Dim AnkerLastenArr(1) As Single
                                'AnkerLasten
                                AnkerLastenArr(0) = gesamtlast * ResArrayDx(1) / dxSumme * SeilNeigungsFaktor_local(0)
                                AnkerLastenArr(1) = gesamtlast * ResArrayDx(0) / dxSumme * SeilNeigungsFaktor_local(1)

                                locRes.AnkerLasten.Clear()
                                ' With a rocker the two anchors per side halve its load; without
                                ' one only two anchors carry, so each entry receives its side's
                                ' full rope load.
                                If useLastenaufteilung = True Then
                                    locRes.AnkerLasten.Add(AnkerLastenArr(0) / 2)
                                    locRes.AnkerLasten.Add(AnkerLastenArr(1) / 2)
                                    locRes.AnkerLasten.Add(AnkerLastenArr(0) / 2)
                                    locRes.AnkerLasten.Add(AnkerLastenArr(1) / 2)
                                Else

                                    locRes.AnkerLasten.Add(AnkerLastenArr(0))
                                    locRes.AnkerLasten.Add(AnkerLastenArr(1))
                                    locRes.AnkerLasten.Add(AnkerLastenArr(0))
                                    locRes.AnkerLasten.Add(AnkerLastenArr(1))
                                End If

                            End If

                        ' Applies the same lever rule along Y, with index 0 below and index 2
                        ' above. Loads are listed lower, lower, upper, upper, because indices 0
                        ' and 1 share the lower Y and indices 2 and 3 the upper Y.
                        Case cInputData.enAnkerSymetrie.Richtung_Y
                            'feststellen des Y Abstandes der Anker zum Schwerpunkt
                            Dim ResArrayDy(1) As Single
                            ResArrayDy(0) = locRes.Schwerpunkt.Y - localData.AnkerLage.Item(0).dY
                            ResArrayDy(1) = localData.AnkerLage.Item(2).dY - locRes.Schwerpunkt.Y
                            Dim dySumme As Single = ResArrayDy(0) + ResArrayDy(1)

                            If localData.GehaengeTyp = cInputData.enGehaengeTyp.Traverse Or _
                               localData.GehaengeTyp = cInputData.enGehaengeTyp.DoppelTraverse _
                               Then
                                'Seillastenberechnung mit Traverse
                                Dim AnkerLastenArr(1) As Single
                                AnkerLastenArr(0) = gesamtlast * ResArrayDy(1) / dySumme * locRes.Seilneigungsfaktor
                                AnkerLastenArr(1) = gesamtlast * ResArrayDy(0) / dySumme * locRes.Seilneigungsfaktor
                                locRes.AnkerLasten.Clear()
                                locRes.AnkerLasten.Add(AnkerLastenArr(0) / 2)
                                locRes.AnkerLasten.Add(AnkerLastenArr(0) / 2)
                                locRes.AnkerLasten.Add(AnkerLastenArr(1) / 2)
                                locRes.AnkerLasten.Add(AnkerLastenArr(1) / 2)
                            ElseIf localData.GehaengeTyp = cInputData.enGehaengeTyp.SeilKette Then       'Seillastenberechnung da SeilKette
                                Dim HakenHoehe As Single = Calculate_HakenHoehe(locPosition)

                                'bestimmen der Neigungswinkel
                                Dim Seilneigungswinkel(1) As Single
                                Dim SeilNeigungsFaktor_local(1) As Single
                                ' As along X, the farther anchor keeps the input angle. The nearer
                                ' one's angle comes from its plan distance, the Y distance
                                ' combined with its X offset from the centre, over the hook
                                ' height.
                                If ResArrayDy(0) > ResArrayDy(1) Then
                                    'unteres Seil 0 kürzer als oberes
                                    Seilneigungswinkel(0) = localData.Seilneigungswinkel
                                    Dim a1 As Single = Math.Sqrt(ResArrayDy(1) ^ 2 + (locRes.Schwerpunkt.X - localData.AnkerLage.Item(2).dX) ^ 2)
                                    Seilneigungswinkel(1) = Math.Atan(a1 / HakenHoehe) * (180 / Math.PI)
                                    SeilNeigungsFaktor_local(0) = locRes.Seilneigungsfaktor
                                    SeilNeigungsFaktor_local(1) = 1 / Math.Cos(Seilneigungswinkel(1) * (Math.PI / 180))

                                Else
                                    'oberes Seil 1 kürzer als unteres 0
                                    Dim a1 As Single = Math.Sqrt(ResArrayDy(0) ^ 2 + (locRes.Schwerpunkt.X - localData.AnkerLage.Item(0).dX) ^ 2)

                                    Seilneigungswinkel(0) = Math.Atan(a1 / HakenHoehe) * (180 / Math.PI)
                                    Seilneigungswinkel(1) = localData.Seilneigungswinkel
                                    SeilNeigungsFaktor_local(0) = 1 / Math.Cos(Seilneigungswinkel(0) * (Math.PI / 180))
                                    SeilNeigungsFaktor_local(1) = locRes.Seilneigungsfaktor
                                End If

                                'Seillasten berechnen
                                Dim AnkerLastenArr(1) As Single
                                AnkerLastenArr(0) = gesamtlast * ResArrayDy(1) / dySumme * SeilNeigungsFaktor_local(0)
                                AnkerLastenArr(1) = gesamtlast * ResArrayDy(0) / dySumme * SeilNeigungsFaktor_local(1)
                                locRes.AnkerLasten.Clear()
                                If useLastenaufteilung = True Then
                                    locRes.AnkerLasten.Add(AnkerLastenArr(0) / 2)
                                    locRes.AnkerLasten.Add(AnkerLastenArr(0) / 2)
                                    locRes.AnkerLasten.Add(AnkerLastenArr(1) / 2)
                                    locRes.AnkerLasten.Add(AnkerLastenArr(1) / 2)
                                Else
                                    locRes.AnkerLasten.Add(AnkerLastenArr(0))
                                    locRes.AnkerLasten.Add(AnkerLastenArr(0))
                                    locRes.AnkerLasten.Add(AnkerLastenArr(1))
                                    locRes.AnkerLasten.Add(AnkerLastenArr(1))
                                End If

                            End If
                    End Select

                End If
        End Select


        'AnkerLasten nach Werk- oder Baustellenzustand einsetzen
        If lastfallGruppe = 0 Then
            'Werk
            locRes.AnkerLasten_Werk.Clear()
            ' Keeping a copy per group lets factory and site results coexist; any other group
            ' updates only AnkerLasten.
            For Each Anker As Single In locRes.AnkerLasten
                locRes.AnkerLasten_Werk.Add(Anker)
            Next
        ElseIf lastfallGruppe = 1 Then
            'Baustelle
            locRes.AnkerLasten_Baustelle.Clear()
            For Each Anker As Single In locRes.AnkerLasten
                locRes.AnkerLasten_Baustelle.Add(Anker)
            Next
        End If

        locRes = Nothing
    End Sub
#End Region

#Region "Calculate allgemein"
    ''' <summary>
    ''' Overwrites the Results fields on every call, in this order: weight, centre, anchor validity,
    ''' group totals and rope factor, then the anchor loads.
    ''' </summary>
    Friend Sub Calculate(ByRef locPosition As cDataElement)
        Dim locRes As cResults = locPosition.Results
        Dim Multiplier As Single = 100.0F
        Dim localData As cInputData = locPosition.InputData
        Dim _laenge_m As Single = 0.0F
        Dim _breite_m As Single = 0.0F
        Dim _dicke_m As Single = 0.0F

        _laenge_m = localData.Geom_PlatteStd.BauteilLaenge / Multiplier
        _breite_m = localData.Geom_PlatteStd.BauteilBreite / Multiplier
        _dicke_m = localData.Geom_PlatteStd.BauteilDicke / Multiplier

        'Bauteilgewicht
        If localData.Geom_PlatteStd.Aussparungen.Count = 0 Then
            ' Volume uses scaled lengths, and weight is volume times SpezGewicht. Example: 400 x
            ' 200 x 20 gives 4 * 2 * 0.2 = 1.6, and with SpezGewicht 25 a weight of 40.
            locRes.Volumen = _laenge_m * _breite_m * _dicke_m
            locRes.Gewicht = locRes.Volumen * localData.SpezGewicht
        Else
            locRes.Volumen = _laenge_m * _breite_m * _dicke_m
            locRes.Gewicht = locRes.Volumen * localData.SpezGewicht

            'Abzug der Aussparungen an Volumen und Bauteilgewicht
            For i = 0 To localData.Geom_PlatteStd.Aussparungen.Count - 1
                Dim locAussparung As cOpening = localData.Geom_PlatteStd.Aussparungen.Item(i)
                ' Each opening removes its full area times the plate thickness from both volume
                ' and weight.
                Dim locAusparungVolumen As Single = locAussparung.Laenge / Multiplier * locAussparung.Breite / Multiplier * _dicke_m
                locRes.Volumen -= locAusparungVolumen
                Dim ausparungGewicht As Single = locAusparungVolumen * localData.SpezGewicht
                locRes.Gewicht -= ausparungGewicht
            Next
        End If

        'Addition der Punktlasten und Linienbelastungen zur Gesamtlast
        Dim locPunktlast As cPointLoad
        Dim locLinienlast As cLinearLoad

        ' Point and line loads are added to Gewicht as given. From here on Gewicht includes
        ' imposed loads, and the adhesion multiples and impact factors below build on it.
        For Each locPunktlast In localData.Geom_PlatteStd.Punktlasten
            locRes.Gewicht += locPunktlast.Belastung
        Next


        For Each locLinienlast In localData.Geom_PlatteStd.Linienlasten
            locRes.Gewicht += locLinienlast.Belastung
        Next

        'Schwerpunkt berechnen
        locRes.Schwerpunkt = CalculateCenterOfHeaviness(locPosition)

        'Anker aktualisieren / Valid aktualisieren
        Dim locAnker As cAnchor
        ' Every anchor gets IsValid called after the new centre has been stored in Results.
        For Each locAnker In locPosition.InputData.AnkerLage
            locAnker.IsValid()
        Next

        'für den Fall 2, also dem Anheben aus der Schalung
        Dim gesamtlast As Single = 0.0F
        Dim gesamtlast_Schalung As Single = 0.0F
        Dim gesamtLast_StossWerk As Single = 0.0F
        Dim gesamtLast_StossBaustelle As Single = 0.0F

        'Schalungsfläche dieses Bauteils und Schalungshaftung.
        If localData.LastfallGruppe_Werk = True Then
            ' The formwork contact area is the plan area minus the openings, in scaled units.
            Dim schalungsFlaeche As Single = _laenge_m * _breite_m
            Dim locOpening As cOpening
            For i = 0 To localData.Geom_PlatteStd.Aussparungen.Count - 1
                locOpening = localData.Geom_PlatteStd.Aussparungen.Item(i)
                Dim xd As Single = locOpening.Laenge / Multiplier
                Dim yh As Single = locOpening.Breite / Multiplier
                Dim flaeche As Single = xd * yh
                schalungsFlaeche -= flaeche
            Next
            Dim SchalungsHaftung As Single = 0.0F
            Dim SchalungsHaftungkN As Single = 0.0F

            ' Adhesion is either a per-area value of 1, 2 or 3 times the formwork area, or a
            ' multiple of 2, 3 or 4 times Gewicht. Example: area 8 with Value_2kN gives 16, and
            ' weight 40 with Faktor_3 gives 120. An unlisted value leaves 0.
            Select Case localData.Schalungshaftung
                Case cInputData.enSchalungshaftung.Value_1kN
                    SchalungsHaftung = 1
                    SchalungsHaftungkN = SchalungsHaftung * schalungsFlaeche
                Case cInputData.enSchalungshaftung.Value_2kN
                    SchalungsHaftung = 2
                    SchalungsHaftungkN = SchalungsHaftung * schalungsFlaeche
                Case cInputData.enSchalungshaftung.Value_3kN
                    SchalungsHaftung = 3
                    SchalungsHaftungkN = SchalungsHaftung * schalungsFlaeche

                Case cInputData.enSchalungshaftung.Faktor_2
                    SchalungsHaftungkN = 2 * locRes.Gewicht

                Case cInputData.enSchalungshaftung.Faktor_3
                    SchalungsHaftungkN = 3 * locRes.Gewicht

                Case cInputData.enSchalungshaftung.Faktor_4
                    SchalungsHaftungkN = 4 * locRes.Gewicht

                Case cInputData.enSchalungshaftung.Keine
                    SchalungsHaftungkN = 0.0F

            End Select

            locRes.Schalungsflaeche = schalungsFlaeche
            locRes.Schalungshaftung = SchalungsHaftungkN
            ' Lifting from the form needs weight plus adhesion, while factory transport takes the
            ' weight times the factory impact factor. Example: 40 + 120 = 160 against 40 * 1.5 =
            ' 60.
            gesamtlast_Schalung = locRes.Gewicht + locRes.Schalungshaftung
            gesamtLast_StossWerk = locRes.Gewicht * localData.Stossfaktor_Werk
        End If
        'für den Fall 1, als dem normalen Lastfall Baustelle, neben dem eigentlichen Gewicht des Behälters muss auch
        'die Hublänge (Span) berücksichtigt werden. in Form eines Stoßfaktors.
        If localData.LastfallGruppe_Baustelle = True Then
            ' The site total is weight times the site impact factor; a disabled group leaves its
            ' total at 0.
            gesamtLast_StossBaustelle = locRes.Gewicht * localData.Stossfaktor_Baustelle
        End If

        ' The overall total is the largest of the three group totals.
        gesamtlast = Math.Max(gesamtlast_Schalung, gesamtLast_StossWerk)
        gesamtlast = Math.Max(gesamtlast, gesamtLast_StossBaustelle)
        locRes.Seilneigungswinkel = localData.Seilneigungswinkel
        ' The rope factor is 1 / cos of the rope angle: 30 degrees gives 1.155 and 60 degrees
        ' gives 2. A double beam uses 1.
        If (localData.GehaengeTyp <> cInputData.enGehaengeTyp.DoppelTraverse) Then
            locRes.Seilneigungsfaktor = 1 / Math.Cos(localData.Seilneigungswinkel * (Math.PI / 180))
        Else
            locRes.Seilneigungsfaktor = 1.0F
        End If

        ' The group totals are stored separately because CalculateAnkerLasten_LastfallBedingt
        ' picks its group's value from them.
        locRes.Gesamtlast_WerkAbheben = gesamtlast_Schalung
        locRes.Gesamtlast_WerkTransport = gesamtLast_StossWerk
        locRes.Gesamtlast_Baustelle = gesamtLast_StossBaustelle

        locRes.Gesamtlast = gesamtlast

        'Berechnung der AnkerLasten
        CalculateAnkerLasten(locPosition)

        'aussteigen...
        locRes = Nothing

    End Sub

#End Region

End Class
