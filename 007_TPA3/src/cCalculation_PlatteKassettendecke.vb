''' <summary>
''' Computes volume, weight, centre of gravity, load-case totals and per-anchor loads for a plate
''' with rib axes in X and Y, and places its four lifting anchors on rib crossings. Calculate is the
''' main path. It derives the net volume and weight, stores the centre from
''' CalculateCenterOfHeaviness, builds the factory and site totals and the rope inclination factor
''' on Results, and then calls the base CalculateAnkerLasten. The override
''' CalculateAnkerLasten_LastfallBedingt reads those stored totals. The anchor-placement routines
''' share the index layout built by SetAnchorPositions_4Anchors_Auto: anchor 0 is low X/low Y, 1
''' high X/low Y, 2 low X/high Y and 3 high X/high Y. Rib axes are treated as evenly spaced by
''' Achse(0) and centred on the plate.
''' </summary>
Public Class cCalculation_PlatteKassettendecke
    Inherits cCalculationBase


    ''' <summary>
    ''' Snaps a point to a rib crossing by choosing, separately in X and in Y, the rib axis closest
    ''' to the point. The axes lie at Left + i * spacing, with the pattern centred on the plate.
    ''' Example: length 600, 5 X-axes and spacing 120 give Left 60 and axes at 60, 180, 300, 420 and
    ''' 540; an X of 200 picks index 1 and returns 180. Ties keep the lower index because the test
    ''' is strict. UpdateAnchorPositions_UserMode compares anchor 0 with this result to tell whether
    ''' it already sits on a crossing.
    ''' </summary>
    Public Function FindNearestCrossing(ByVal ptAnchor As PointF, ByVal localPosition As cDataElement) As PointF
        Dim loc_InputData As cInputData = localPosition.InputData

        Dim RechteckLaenge As Single = loc_InputData.Geom_PlatteKasettendecke.BauteilLaenge
        Dim RechteckBreite As Single = loc_InputData.Geom_PlatteKasettendecke.BauteilBreite
        ' Only the first spacing entry is read, so every gap between axes is taken to equal
        ' Achse(0).
        Dim RippenAbstand_X As Single = loc_InputData.Geom_PlatteKasettendecke.RippenGeometrie_X.Achse(0)
        Dim RippenAbstand_Y As Single = loc_InputData.Geom_PlatteKasettendecke.RippenGeometrie_Y.Achse(0)
        Dim AchsenAnzahl_X As Integer = loc_InputData.Geom_PlatteKasettendecke.RippenGeometrie_X.AchsenAnzahl
        Dim AchsenAnzahl_Y As Integer = loc_InputData.Geom_PlatteKasettendecke.RippenGeometrie_Y.AchsenAnzahl
        ' Centres the axis pattern by splitting the length left over beyond (n - 1) gaps evenly on
        ' both sides. With zero axes this gives (length + spacing) / 2, and because the loop then
        ' never runs, index 0 and that value are what gets returned.
        Dim RippenAbstand_Left As Single = (RechteckLaenge - (AchsenAnzahl_X - 1) * RippenAbstand_X) / 2
        Dim RippenAbstand_Top As Single = (RechteckBreite - (AchsenAnzahl_Y - 1) * RippenAbstand_Y) / 2
        ' Starting the best distance at the full length means index 0 stays chosen when no axis is
        ' closer than that.
        Dim distx As Single = RechteckLaenge
        Dim distx_shortest As Single = RechteckLaenge
        Dim arePointsX As Integer = 0
        Dim disty As Single = RechteckBreite
        Dim disty_shortest As Single = RechteckBreite
        Dim arePointsY As Integer = 0
        For cnt = 0 To AchsenAnzahl_X - 1
            distx = Math.Abs(ptAnchor.X - (RippenAbstand_Left + RippenAbstand_X * cnt))
            If distx < distx_shortest Then
                distx_shortest = distx
                arePointsX = cnt
            End If
        Next
        distx = RechteckBreite
        distx_shortest = RechteckBreite
        arePointsY = 0
        For cnt = 0 To AchsenAnzahl_Y - 1
            disty = Math.Abs(ptAnchor.Y - (RippenAbstand_Top + RippenAbstand_Y * cnt))
            If disty < disty_shortest Then
                disty_shortest = disty
                arePointsY = cnt
            End If
        Next

        ' The crossing is returned in the plate's own input units; no division by 100 happens
        ' here.
        Dim ptOutput As New PointF(RippenAbstand_Left + RippenAbstand_X * arePointsX, RippenAbstand_Top + RippenAbstand_Y * arePointsY)
        Return ptOutput
    End Function

    ''' <summary>
    ''' Adjusts user-mode anchors of a four-anchor plate. If the centre of gravity is within 0.01 of
    ''' the plan centre, Frei becomes Voll and automatic placement is rerun. Otherwise, for
    ''' Richtung_X or Richtung_Y, the anchor rows or columns are mirrored about the centre of
    ''' gravity, keeping the one nearer to it. Other symmetry codes leave the anchors unchanged.
    ''' </summary>
    Friend Sub UpdateAnchorPositions_UserMode_bcp1(ByVal localPosition As cDataElement)
        Dim loc_InputData As cInputData = localPosition.InputData
        Dim loc_results As cResults = localPosition.Results
        ' Everything below indexes anchors 0 to 3, so only this element type with exactly four
        ' anchors is handled.
        If Not loc_InputData.ElementTyp = cInputData.enElementTyp.Platte_Kassettendecke Then Exit Sub
        If Not loc_InputData.AnkerAnzahl = 4 Then Exit Sub

        Dim ptCOH_GlobalPoint As New cPoint3D(loc_results.Schwerpunkt.X, loc_results.Schwerpunkt.Y, loc_results.Schwerpunkt.Z)
        Dim ptCOH As cPoint3D = CalculateCenterOfHeaviness(localPosition)
        Dim ptAnchorLocal() As PointF = Nothing
        Dim diffSPtoCenterX As Single = Math.Abs((loc_InputData.Geom_PlatteKasettendecke.BauteilLaenge / 2) - ptCOH.X)
        Dim diffSPtoCenterY As Single = Math.Abs((loc_InputData.Geom_PlatteKasettendecke.BauteilBreite / 2) - ptCOH.Y)

        ' The 0.01 tolerance is in the input units, because CalculateCenterOfHeaviness returns
        ' unscaled coordinates.
        If diffSPtoCenterX < 0.01 AndAlso diffSPtoCenterY < 0.01 Then
            'Point is within the center
            If loc_InputData.AnkerSymetrie = cInputData.enAnkerSymetrie.Frei Then
                loc_InputData.AnkerSymetrie = cInputData.enAnkerSymetrie.Voll
            End If
            ' Automatic placement rechecks the centre itself and may decline. Its Boolean result
            ' is not looked at here, so a declined placement leaves the anchors as they were.
            CalculateAnchorPositions_4Anchors_Auto(localPosition)
        Else
            'Point is not within the center
            Select Case loc_InputData.AnkerSymetrie
                Case cInputData.enAnkerSymetrie.Richtung_X
                    ' Anchors 0 and 2 stand for the low-Y and high-Y rows. Taking the smaller
                    ' distance keeps the row nearest the centre of gravity and mirrors it.
                    ' Example: COH.Y 300 with rows at 200 and 450 gives 100, so the rows become
                    ' 200 and 400.
                    Dim vDiffCoh As Single = Math.Min(Math.Abs(ptCOH.Y - loc_InputData.AnkerLage(0).dY), Math.Abs(ptCOH.Y - loc_InputData.AnkerLage(2).dY))
                    ptAnchorLocal = SetAnchorPositions_4Anchors_User_SymetrieX(localPosition, vDiffCoh)
                    ' Only Y is written back; the X values in ptAnchorLocal are zero and are not
                    ' used. The loop needs AnkerLage to hold no more than four entries, the size
                    ' of the returned array.
                    For cnt = 0 To loc_InputData.AnkerLage.Count - 1
                        loc_InputData.AnkerLage(cnt)._dY = ptAnchorLocal(cnt).Y
                        loc_InputData.AnkerLage(cnt).IsValid()
                    Next
                Case cInputData.enAnkerSymetrie.Richtung_Y
                    ' Mirror image of the Richtung_X case: anchors 0 and 1 stand for the low-X and
                    ' high-X columns, and only X is written back.
                    Dim vDiffCoh As Single = Math.Min(Math.Abs(ptCOH.X - loc_InputData.AnkerLage(0).dX), Math.Abs(ptCOH.X - loc_InputData.AnkerLage(1).dX))
                    ptAnchorLocal = SetAnchorPositions_4Anchors_User_SymetrieY(localPosition, vDiffCoh)
                    For cnt = 0 To loc_InputData.AnkerLage.Count - 1
                        loc_InputData.AnkerLage(cnt)._dX = ptAnchorLocal(cnt).X
                        loc_InputData.AnkerLage(cnt).IsValid()

                    Next

            End Select
        End If
    End Sub
    ''' <summary>
    ''' Sets the symmetry code from where the centre of gravity lies, then decides whether the
    ''' anchors must move. Centred in both axes turns Frei into Voll. Centred only in X sets
    ''' Richtung_Y, centred only in Y sets Richtung_X, and off-centre in both sets Frei. If the
    ''' freshly computed centre differs from the one stored on Results, automatic placement is tried
    ''' first. Otherwise, or when that fails under Frei, anchor 0 is checked against the nearest
    ''' crossing, and if it is off the grid all four anchors are reset.
    ''' </summary>
    Friend Sub UpdateAnchorPositions_UserMode(ByVal localPosition As cDataElement)
        Dim loc_InputData As cInputData = localPosition.InputData
        Dim loc_results As cResults = localPosition.Results
        If Not loc_InputData.ElementTyp = cInputData.enElementTyp.Platte_Kassettendecke Then Exit Sub
        If Not loc_InputData.AnkerAnzahl = 4 Then Exit Sub

        ' Holds the centre stored by the last Calculate run; comparing it with ptCOH below shows
        ' whether geometry or loads changed since then.
        Dim ptCOH_GlobalPoint As New cPoint3D(loc_results.Schwerpunkt.X, loc_results.Schwerpunkt.Y, loc_results.Schwerpunkt.Z)
        Dim ptCOH As cPoint3D = CalculateCenterOfHeaviness(localPosition)
        Dim ptAnchorLocal() As PointF = Nothing

        Dim diffSPtoCenterX As Single = Math.Abs((loc_InputData.Geom_PlatteKasettendecke.BauteilLaenge / 2) - ptCOH.X)
        Dim diffSPtoCenterY As Single = Math.Abs((loc_InputData.Geom_PlatteKasettendecke.BauteilBreite / 2) - ptCOH.Y)

        If diffSPtoCenterX < 0.01 AndAlso diffSPtoCenterY < 0.01 Then
            If loc_InputData.AnkerSymetrie = cInputData.enAnkerSymetrie.Frei Then
                loc_InputData.AnkerSymetrie = cInputData.enAnkerSymetrie.Voll
            End If
            Select Case loc_InputData.AnkerSymetrie
                Case cInputData.enAnkerSymetrie.Voll


                Case cInputData.enAnkerSymetrie.Richtung_X


                Case cInputData.enAnkerSymetrie.Richtung_Y


            End Select
        Else

            'Point is not within the center
            If diffSPtoCenterX < 0.01 Then
                ' Centred in X only: the anchors can mirror left to right and the load differences
                ' lie along Y, which is the case the Richtung_Y load branch handles with Y lever
                ' arms.
                If Not loc_InputData.AnkerSymetrie = cInputData.enAnkerSymetrie.Richtung_Y Then
                    loc_InputData.AnkerSymetrie = cInputData.enAnkerSymetrie.Richtung_Y
                End If
            ElseIf diffSPtoCenterY < 0.01 Then
                ' Centred in Y only: the anchors mirror top to bottom and the loads split by X
                ' lever arms, as in the Richtung_X load branch.
                If Not loc_InputData.AnkerSymetrie = cInputData.enAnkerSymetrie.Richtung_X Then
                    loc_InputData.AnkerSymetrie = cInputData.enAnkerSymetrie.Richtung_X
                End If
            Else
                ' Off-centre in both directions: only the free layout, whose loads come from
                ' CalculateAnchorPower_4Anchors_User, fits.
                If Not loc_InputData.AnkerSymetrie = cInputData.enAnkerSymetrie.Frei Then
                    loc_InputData.AnkerSymetrie = cInputData.enAnkerSymetrie.Frei
                End If
            End If
        End If
        ' This is an exact Single comparison, so any change in the computed centre counts, however
        ' small. Or evaluates all three comparisons, none of which has side effects.
        If ptCOH.X <> ptCOH_GlobalPoint.X Or ptCOH.Y <> ptCOH_GlobalPoint.Y Or ptCOH.Z <> ptCOH_GlobalPoint.Z Then
            'UpdatePosition is made in CalculateAnchorPositions_4Anchors_Auto
            If CalculateAnchorPositions_4Anchors_Auto(localPosition) Then
            ElseIf localPosition.InputData.AnkerSymetrie = cInputData.enAnkerSymetrie.Frei Then
                ' This is reached only when automatic placement declined, for example because the
                ' centre is off the plan centre or an anchor falls outside the edge rectangle. For
                ' symmetry codes other than Frei, nothing further happens in that case.
                Dim pt As PointF = FindNearestCrossing(New PointF(loc_InputData.AnkerLage(0).dX, loc_InputData.AnkerLage(0).dY), localPosition)
                ' Anchor 0 counts as lying on a crossing only if both coordinates equal the
                ' snapped point exactly. Only anchor 0 is tested; the other three are not
                ' inspected.
                If Not pt.X = loc_InputData.AnkerLage(0).dX Or Not pt.Y = loc_InputData.AnkerLage(0).dY Then
                    'user defined position with symetrie code free
                    CalculateAnchorPositions_4Anchors_User(localPosition)
                End If
            End If
        Else
            'Noch prüfen ob der Schwerpunkt mit der Ankerposition übereinstimmt.
            Dim pt As PointF = FindNearestCrossing(New PointF(loc_InputData.AnkerLage(0).dX, loc_InputData.AnkerLage(0).dY), localPosition)
            ' With an unchanged centre, the same on-grid test on anchor 0 runs whatever the
            ' symmetry code, and an off-grid anchor 0 resets all four anchors about the plan
            ' centre.
            If Not pt.X = loc_InputData.AnkerLage(0).dX Or Not pt.Y = loc_InputData.AnkerLage(0).dY Then
                'user defined position
                CalculateAnchorPositions_4Anchors_User(localPosition)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Fills Results with volume, weight, centre of gravity, formwork area and adhesion, the three
    ''' load-case totals, their maximum and the rope factor, then triggers the anchor-load
    ''' calculation. Geometry is divided by 100 before volumes and areas are formed, so Volumen and
    ''' Schalungsflaeche are in scaled units while Schwerpunkt stays in input units.
    ''' </summary>
    Friend Sub Calculate(ByVal locPosition As cDataElement)

        Dim loc_Results As cResults = locPosition.Results
        Dim loc_InputData As cInputData = locPosition.InputData

        ' The scale factor is 100, so a length of 600 becomes 6.0. The Double literal is narrowed
        ' to Single on assignment.
        Dim dblUnitFactor As Single = 1.0# * 100
        Dim dblBauteilLaenge As Single = loc_InputData.Geom_PlatteKasettendecke.BauteilLaenge / dblUnitFactor
        Dim dblBauteilBreite As Single = loc_InputData.Geom_PlatteKasettendecke.BauteilBreite / dblUnitFactor
        Dim dblPlattenDicke As Single = loc_InputData.Geom_PlatteKasettendecke.PlattenDicke / dblUnitFactor
        Dim dblRippenBreiteOben_X As Single = loc_InputData.Geom_PlatteKasettendecke.RippenGeometrie_X.RippenBreiteOben / dblUnitFactor
        Dim dblRippenBreiteUnten_X As Single = loc_InputData.Geom_PlatteKasettendecke.RippenGeometrie_X.RippenBreiteUnten / dblUnitFactor
        Dim dblRippenHoehe_X As Single = loc_InputData.Geom_PlatteKasettendecke.RippenGeometrie_X.RippenHoehe / dblUnitFactor
        Dim dblRippenBreiteOben_Y As Single = loc_InputData.Geom_PlatteKasettendecke.RippenGeometrie_Y.RippenBreiteOben / dblUnitFactor
        Dim dblRippenBreiteUnten_Y As Single = loc_InputData.Geom_PlatteKasettendecke.RippenGeometrie_Y.RippenBreiteUnten / dblUnitFactor
        Dim dblRippenHoehe_Y As Single = loc_InputData.Geom_PlatteKasettendecke.RippenGeometrie_Y.RippenHoehe / dblUnitFactor


        '----- Grundkoerper (quaderfoermig aus der Berechnung nehmen!!!) -----
        Dim VolGrundkoerper As Single = dblBauteilLaenge * dblBauteilBreite * dblPlattenDicke


        '----- Rippen-Volumen -----
        Dim VolRippe_X As Single
        Dim VolRippe_Y As Single
        Dim VolDreieck As Single

        'X-Rippe
        If Not (dblRippenHoehe_X = 0.0#) AndAlso Not (dblRippenBreiteOben_X = 0.0#) Then
            ' A rib section is a trapezoid. Top width times height, minus the two side wedges
            ' totalling (top - bottom) / 2 * height, equals (top + bottom) / 2 * height. Example:
            ' top 0.2, bottom 0.1 and height 0.3 give 0.06 - 0.015 = 0.045 per unit length. X-ribs
            ' run across the width, so they are multiplied by BauteilBreite. A zero height or zero
            ' top width gives no rib volume.
            VolRippe_X = dblRippenBreiteOben_X * dblRippenHoehe_X * dblBauteilBreite
            VolDreieck = (dblRippenBreiteOben_X - dblRippenBreiteUnten_X) / 2 * dblRippenHoehe_X * dblBauteilBreite
            VolRippe_X = VolRippe_X - VolDreieck
        Else
            VolRippe_X = 0.0#
        End If

        'Y-Rippe
        If Not (dblRippenHoehe_Y = 0.0#) AndAlso Not (dblRippenBreiteOben_Y = 0.0#) Then
            ' Y-ribs run along the length, so their section is multiplied by BauteilLaenge.
            VolRippe_Y = dblRippenBreiteOben_Y * dblRippenHoehe_Y * dblBauteilLaenge
            VolDreieck = (dblRippenBreiteOben_Y - dblRippenBreiteUnten_Y) / 2 * dblRippenHoehe_Y * dblBauteilLaenge
            VolRippe_Y = VolRippe_Y - VolDreieck
        Else
            VolRippe_Y = 0.0#
        End If


        '----- Gesamt-Volumen -----
        'vereinfacht kann die Summe direkt berechnet werden, aber wozu vereinfachen, wenn es schwerer verstaendlich wird!
        'Achtung!!! Beim Grundkoerper kann man davon ausgehen, dass er festgelegt ist, bei den Rippen hingegen nicht!
        '       z.Zt. geht man vereinfacht von konstant bleibendem Rippenabstand und -anzahl aus!
        Dim AnzahlRippen_X As Integer = loc_InputData.Geom_PlatteKasettendecke.RippenGeometrie_X.AchsenAnzahl       'Anzahl X-Rippen
        Dim AnzahlRippen_Y As Integer = loc_InputData.Geom_PlatteKasettendecke.RippenGeometrie_Y.AchsenAnzahl       'Anzahl Y-Rippen
        ' Each rib is counted over its full length, so the block shared where an X-rib crosses a
        ' Y-rib appears in both terms. It is removed once per crossing below.
        loc_Results.Volumen = VolGrundkoerper + VolRippe_X * AnzahlRippen_X + VolRippe_Y * AnzahlRippen_Y


        '----- Volumen der Aussparung festlegen ------
        'Die Aussparung reicht bis zur niedrigeren der beiden Rippenhoehen.
        Dim dblAusspBreiteOben_Y As Single = dblRippenBreiteOben_Y
        Dim dblAusspBreiteOben_X As Single = dblRippenBreiteOben_X
        Dim dblAusspHoehe As Single
        Dim dblAusspBreiteUnten_Y As Single
        Dim dblAusspBreiteUnten_X As Single
        Dim dblVolSchraeg As Single
        Dim dblVolRaum As Single
        Dim dblVolDreieck As Single
        Dim dblVolSuperDreieck As Single

        ' The shared block reaches only the smaller of the two rib heights. For the taller rib,
        ' the width at that depth follows from the linear taper: top width minus twice the side
        ' slope times the depth. Example: an X-rib with top 0.2, bottom 0.1 and height 0.4 against
        ' a Y-rib of height 0.3 gives depth 0.3 and X width 0.2 - 2 * (0.3 * 0.05 / 0.4) = 0.125.
        ' Equal heights take the Else branch and use both ribs' own bottom widths.
        If dblRippenHoehe_X > dblRippenHoehe_Y Then
            dblAusspHoehe = dblRippenHoehe_Y
            dblAusspBreiteUnten_Y = dblRippenBreiteUnten_Y

            ' A rib without taper has the same width at every depth, and the division by its
            ' height is skipped.
            If Not dblRippenBreiteOben_X = dblRippenBreiteUnten_X Then
                dblAusspBreiteUnten_X = dblAusspBreiteOben_X - 2.0F * (dblAusspHoehe * (dblRippenBreiteOben_X - dblRippenBreiteUnten_X) / 2.0F / dblRippenHoehe_X)
            Else
                dblAusspBreiteUnten_X = dblAusspBreiteOben_X
            End If
        Else
            dblAusspHoehe = dblRippenHoehe_X
            dblAusspBreiteUnten_X = dblRippenBreiteUnten_X

            If Not dblRippenBreiteOben_Y = dblRippenBreiteUnten_Y Then
                dblAusspBreiteUnten_Y = dblAusspBreiteOben_Y - 2.0F * (dblAusspHoehe * (dblRippenBreiteOben_Y - dblRippenBreiteUnten_Y) / 2.0F / dblRippenHoehe_Y)
            Else
                dblAusspBreiteUnten_Y = dblAusspBreiteOben_Y
            End If

        End If

        ' Three pieces of the block are formed here: a prism over the bottom outline, a prism over
        ' the top outline, and the product of the two side overhangs.
        dblVolSchraeg = dblAusspBreiteUnten_Y * dblAusspBreiteUnten_X * dblAusspHoehe
        dblVolRaum = dblAusspBreiteOben_Y * dblAusspBreiteOben_X * dblAusspHoehe
        dblVolDreieck = (dblAusspBreiteOben_Y - dblAusspBreiteUnten_Y) / 2.0F * ((dblAusspBreiteOben_X - dblAusspBreiteUnten_X) / 2.0F) * dblAusspHoehe
        ' Gives the volume of a block with rectangular top and bottom and planar sloping sides.
        ' With bottom c x d and overhangs p and q, it reduces to h * (cd + pd + qc + 4pq/3), the
        ' same as h / 6 * (top area + bottom area + 4 * middle area). Example: top 0.2 x 0.2,
        ' bottom 0.1 x 0.1 and h 0.3 give 0.3 * (0.01 + 0.005 + 0.005 + 0.00333) = 0.007.
        dblVolSuperDreieck = dblVolSchraeg + (dblVolRaum - dblVolSchraeg - 4.0F * dblVolDreieck) / 2.0F + 4.0F * (dblVolDreieck / 3.0F)

        ' There is one crossing per pair of X and Y axes, so 5 X-axes and 4 Y-axes give 20 blocks
        ' to subtract.
        Dim gesRippenAnzahl As Integer = AnzahlRippen_X * AnzahlRippen_Y
        Dim gesVolAussparung As Object = gesRippenAnzahl * dblVolSuperDreieck

        loc_Results.Volumen -= gesVolAussparung

        ' Weight is the net volume times the specific weight. Point and line loads are then added
        ' as their Belastung values directly; a line load is not multiplied by any length.
        loc_Results.Gewicht = loc_Results.Volumen * loc_InputData.SpezGewicht

        'punkt- und linienförmige locLasten - während die Elemente erzeugt werden ist es immer angebracht, wenn die entsprechenden Listen leer sind
        For Each locPtLoad As cPointLoad In loc_InputData.Geom_PlatteKasettendecke.Punktlasten
            loc_Results.Gewicht += locPtLoad.Belastung
        Next
        For Each locLinLoad As cLinearLoad In loc_InputData.Geom_PlatteKasettendecke.Linienlasten
            loc_Results.Gewicht += locLinLoad.Belastung
        Next

        'Schwerpunktlage exakt bestimmen
        loc_Results.Schwerpunkt = CalculateCenterOfHeaviness(locPosition)

        'Ankerpositionen kontrollieren
        For Each locAnchor As cAnchor In locPosition.InputData.AnkerLage
            locAnchor.IsValid()
        Next


        '----- Gesamtlast ermitteln -----
        Dim dblGesamtlastWerkAbheben As Single = 0.0#
        Dim dblGesamtlastWerkTransport As Single = 0.0#
        Dim dblGesamtlastBaustelle As Single = 0.0#
        Dim dblGesamtlast As Single = 0.0#

        ' In the factory case, lifting out of the form adds formwork adhesion, and transport
        ' multiplies the weight by the factory impact factor. If LastfallGruppe_Werk is off, both
        ' totals stay 0; likewise the site total stays 0 without LastfallGruppe_Baustelle.
        If loc_InputData.LastfallGruppe_Werk Then
            Dim dblSchalungsflaeche As Single = 0.0F
            ' Despite its name, this is an area: the plan area minus the top-width strips of all
            ' Y-ribs and X-ribs, plus each crossing square once because it was subtracted twice.
            ' Example: 6 x 4 with 4 Y-ribs and 5 X-ribs of top width 0.2 gives 24 - 4.8 - 4.0 + 20
            ' * 0.04 = 16.0.
            Dim dblVolBoden As Single = dblBauteilLaenge * dblBauteilBreite - AnzahlRippen_Y * (dblBauteilLaenge * dblRippenBreiteOben_Y) - AnzahlRippen_X * (dblBauteilBreite * dblRippenBreiteOben_X) + gesRippenAnzahl * (dblRippenBreiteOben_X * dblRippenBreiteOben_Y)
            ' Slant length of one rib side, from its horizontal overhang and its height by
            ' Pythagoras. The Oben values belong to the Y-ribs and the Unten values to the X-ribs.
            Dim dblSchaeGrOben_Scale As Single = Math.Sqrt(Math.Pow(((dblRippenBreiteOben_Y - dblRippenBreiteUnten_Y) / 2.0F), 2.0#) + Math.Pow(dblRippenHoehe_Y, 2.0#))
            Dim dblSchaeGrUnten_Scale As Single = Math.Sqrt(Math.Pow(((dblRippenBreiteOben_X - dblRippenBreiteUnten_X) / 2.0F), 2.0#) + Math.Pow(dblRippenHoehe_X, 2.0#))
            ' Formwork per rib is its two sloped sides plus its bottom face, taken over the rib's
            ' running length.
            Dim dblSchaeGrOben As Single = 2.0F * (dblSchaeGrOben_Scale * dblBauteilLaenge) + dblRippenBreiteUnten_Y * dblBauteilLaenge
            Dim dblSchaeGrUnten As Single = 2.0F * (dblSchaeGrUnten_Scale * dblBauteilBreite) + dblRippenBreiteUnten_X * dblBauteilBreite
            dblSchalungsflaeche = dblVolBoden + AnzahlRippen_Y * dblSchaeGrOben + AnzahlRippen_X * dblSchaeGrUnten
            Dim dblSchaeSeite_Scale As Single = Math.Sqrt(Math.Pow(((dblAusspBreiteOben_Y - dblAusspBreiteUnten_Y) / 2.0F), 2.0#) + Math.Pow(((dblAusspBreiteOben_X - dblAusspBreiteUnten_X) / 2.0F), 2.0#))
            Dim dblSchaeSeite_Diagonale As Single = Math.Sqrt(Math.Pow(dblAusspHoehe, 2.0#) + Math.Pow(dblSchaeSeite_Scale, 2.0#))
            ' These are the trapezoidal side faces of one crossing block, using the block's
            ' vertical height as the trapezoid height. The four faces add up to the Umfang that is
            ' removed once per crossing.
            Dim dblSchaeSeite_SeitenfacheG As Single = (dblAusspBreiteOben_X + dblAusspBreiteUnten_X) * dblAusspHoehe / 2.0F
            Dim dblSchaeSeite_SeitenfacheK As Single = (dblAusspBreiteOben_Y + dblAusspBreiteUnten_Y) * dblAusspHoehe / 2.0F
            Dim dblSchaeSeite_Umfang As Single = 2.0F * dblSchaeSeite_SeitenfacheG + 2.0F * dblSchaeSeite_SeitenfacheK
            Dim dblSchaeSeitenflaeche As Single = gesRippenAnzahl * dblSchaeSeite_Umfang
            dblSchalungsflaeche -= dblSchaeSeitenflaeche
            Dim dblSchalungshaftung As Single = 0.0F
            Dim dblSchalungsFaktor As Single = 0.0F
            ' Adhesion is either per area (1, 2 or 3 times Schalungsflaeche) or a multiple of the
            ' weight (2, 3 or 4 times Gewicht). Keine and any value not listed give 0.
            Select Case loc_InputData.Schalungshaftung
                Case cInputData.enSchalungshaftung.Value_1kN
                    dblSchalungsFaktor = 1.0F
                    dblSchalungshaftung = dblSchalungsFaktor * dblSchalungsflaeche
                Case cInputData.enSchalungshaftung.Value_2kN
                    dblSchalungsFaktor = 2.0F
                    dblSchalungshaftung = dblSchalungsFaktor * dblSchalungsflaeche
                Case cInputData.enSchalungshaftung.Value_3kN
                    dblSchalungsFaktor = 3.0F
                    dblSchalungshaftung = dblSchalungsFaktor * dblSchalungsflaeche
                Case cInputData.enSchalungshaftung.Faktor_2
                    dblSchalungshaftung = 2.0F * loc_Results.Gewicht
                Case cInputData.enSchalungshaftung.Faktor_3
                    dblSchalungshaftung = 3.0F * loc_Results.Gewicht
                Case cInputData.enSchalungshaftung.Faktor_4
                    dblSchalungshaftung = 4.0F * loc_Results.Gewicht
                Case cInputData.enSchalungshaftung.Keine
                    dblSchalungshaftung = 0.0F
            End Select
            loc_Results.Schalungsflaeche = dblSchalungsflaeche
            loc_Results.Schalungshaftung = dblSchalungshaftung
            ' Example: weight 100 with Faktor_2 gives adhesion 200 and a lifting total of 300;
            ' with Stossfaktor_Werk 1.3, the transport total is 130.
            dblGesamtlastWerkAbheben = loc_Results.Gewicht + loc_Results.Schalungshaftung
            dblGesamtlastWerkTransport = loc_Results.Gewicht * loc_InputData.Stossfaktor_Werk
        End If

        If loc_InputData.LastfallGruppe_Baustelle Then
            dblGesamtlastBaustelle = loc_Results.Gewicht * loc_InputData.Stossfaktor_Baustelle
        End If


        'Ausgewerteten Werte uebertragen
        'Abbinden, Transport waehlen
        dblGesamtlast = System.Math.Max(dblGesamtlastWerkAbheben, dblGesamtlastWerkTransport)
        ' The governing total is the largest of the three case totals; a disabled case contributes
        ' 0.
        dblGesamtlast = System.Math.Max(dblGesamtlast, dblGesamtlastBaustelle)

        ' Die Berechnungen des FEM-Modells werden statt mit der echten Geometrie nur mit Volumen, Schwerpunktlage und Ankerlasten versorgt.
        '        Das Seil- ggf. Kettengehaenge etc. wird also "ueber" dem Bauteil betrachtet, als waere es nicht da. Die Seile werden also um einen
        '        Seilneigungswinkel nach AUSSEN geneigt dargestellt.
        '        damit groessere Seilzugkraefte als die Ankerlast entstehen, muss die Seilkraft um den Faktor 1 / cos(Seilneigungswinkel) ueberhoeht werden.
        If loc_InputData.GehaengeTyp = cInputData.enGehaengeTyp.DoppelTraverse Then
            ' A double spreader bar gives factor 1. Other rigging types scale by 1 / cos(angle in
            ' degrees): 30 degrees gives about 1.155, 60 degrees gives 2.0, and angles near 90
            ' degrees make the factor grow without bound.
            loc_Results.Seilneigungsfaktor = 1.0F
        Else
            loc_Results.Seilneigungsfaktor = CType(1 / Math.Cos(loc_InputData.Seilneigungswinkel * (Math.PI / 180)), Single)
        End If

        loc_Results.Gesamtlast_WerkAbheben = dblGesamtlastWerkAbheben
        loc_Results.Gesamtlast_WerkTransport = dblGesamtlastWerkTransport
        loc_Results.Gesamtlast_Baustelle = dblGesamtlastBaustelle
        loc_Results.Gesamtlast = dblGesamtlast
        ' CalculateAnkerLasten_LastfallBedingt reads Gesamtlast, the case totals,
        ' Seilneigungsfaktor and Schwerpunkt from Results, so all of them are stored before this
        ' call. Setting loc_Results to Nothing afterwards only clears the local reference.
        CalculateAnkerLasten(locPosition)

        loc_Results = Nothing
    End Sub
    'Berechnung der Ankerlasten fuer alle Anker(anzahl)
    Protected Overrides Sub CalculateAnkerLasten_LastfallBedingt(ByRef locPosition As cDataElement, ByVal lastfallGruppe As Integer)
        ' Computes the four anchor loads for one load-case group and copies them into
        ' AnkerLasten_Werk for group 0 or AnkerLasten_Baustelle for group 1. Only four-anchor
        ' layouts are computed; other anchor counts leave AnkerLasten as it was, and it is still
        ' copied.
        Dim loc_Results As cResults = locPosition.Results
        Dim loc_InputData As cInputData = locPosition.InputData
        Dim GesamtLast As Single = loc_Results.Gesamtlast
        ' Group 0 uses the larger of the factory lifting and transport totals, group 1 the site
        ' total, and any other value keeps the overall Gesamtlast.
        If lastfallGruppe = 0 Then
            'Lastfallgruppe Werk
            GesamtLast = Math.Max(loc_Results.Gesamtlast_WerkAbheben, loc_Results.Gesamtlast_WerkTransport)
        ElseIf lastfallGruppe = 1 Then
            'Lastfallgruppe Baustelle
            GesamtLast = loc_Results.Gesamtlast_Baustelle
        End If

        Dim bAusgleichsWippeDa As Boolean = False

        Dim AnkerAnzahl As Integer = loc_InputData.AnkerAnzahl
        If AnkerAnzahl = 4 Then
            '###############################################################
            '############################### 4 Anker #######################
            '###############################################################

            'bei Kettengehaengen abfragen, ob eine Ausgleichswippe vorhanden ist (wichtig fuer die Ankerzuordnung)!
            If loc_InputData.GehaengeTyp = cInputData.enGehaengeTyp.SeilKette Then
                ' For rope or chain rigging, a balance beam counts as present unless it is
                ' explicitly No; every other rigging type counts as having one. With a balance
                ' beam all four anchors carry, without one only two do.
                If Not loc_InputData.AusgleichsWippe = cInputData.enYesNo.No Then
                    bAusgleichsWippeDa = True
                Else
                    bAusgleichsWippeDa = False
                End If
            Else
                bAusgleichsWippeDa = True
            End If

            If bAusgleichsWippeDa Then
                loc_Results.AnzahlTragAnker = 4
            Else
                loc_Results.AnzahlTragAnker = 2
            End If


            'Lastanteil einer Rippe (LIS von TPA) oder auch "sonstige Trageinrichtung" (LIS von TPS)

            'Seilgehaenge (Seile werden senkrecht angenommen; Abhaengigkeit von der Lage der Haken nicht vorhanden!)
            Dim dblLastAnteil As Single = 0.0F

            ' Equal shares apply when placement is automatic, or manual with full symmetry: the
            ' total per carrying anchor times the rope factor, written once for each anchor.
            ' Example: total 100, two carrying anchors and factor 1.155 give 57.7 in each of the
            ' four entries.
            If loc_InputData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.automatisch Or (loc_InputData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.manuell AndAlso loc_InputData.AnkerSymetrie = cInputData.enAnkerSymetrie.Voll) Then

                'AnkerLastIst ist das Ergebnis der virtuellen Belastung auf dem Modell
                dblLastAnteil = GesamtLast / loc_Results.AnzahlTragAnker * loc_Results.Seilneigungsfaktor
                loc_Results.AnkerLasten.Clear()
                For cnt As Integer = 0 To loc_InputData.AnkerAnzahl - 1
                    loc_Results.AnkerLasten.Add(dblLastAnteil)
                Next
            Else
                'Ankeranordnung manuell ist Symetrie eingegeben
                Select Case loc_InputData.AnkerSymetrie
                    Case cInputData.enAnkerSymetrie.Richtung_X
                        Dim vBelastungStuetzpunktAbstand(1) As Single
                        ' Under Richtung_X the anchors are mirrored in Y, so the load splits only
                        ' along X. The lever arms run from the centre of gravity to the low-X
                        ' column (anchor 0) and the high-X column (anchor 1), and their sum is the
                        ' column spacing, despite the variable name.
                        vBelastungStuetzpunktAbstand(0) = loc_Results.Schwerpunkt.X - loc_InputData.AnkerLage(0).dX
                        vBelastungStuetzpunktAbstand(1) = loc_InputData.AnkerLage(1).dX - loc_Results.Schwerpunkt.X

                        Dim vGesamtlast_ohne_SeilneigungsWinkel As Single = vBelastungStuetzpunktAbstand(0) + vBelastungStuetzpunktAbstand(1)
                        If loc_InputData.GehaengeTyp = cInputData.enGehaengeTyp.Traverse Or loc_InputData.GehaengeTyp = cInputData.enGehaengeTyp.DoppelTraverse Then
                            Dim vAnkerLastenIst(1) As Single
                            ' Lever rule: each column takes the total times the opposite arm
                            ' divided by the span. Example: columns at 100 and 500 with the centre
                            ' at 250 give arms 150 and 250 and span 400, so a total of 100 puts
                            ' 62.5 on the low-X column and 37.5 on the high-X column before the
                            ' rope factor. A zero span makes the Single division return Infinity
                            ' or NaN rather than throw.
                            vAnkerLastenIst(0) = GesamtLast * vBelastungStuetzpunktAbstand(1) / vGesamtlast_ohne_SeilneigungsWinkel * loc_Results.Seilneigungsfaktor
                            vAnkerLastenIst(1) = GesamtLast * vBelastungStuetzpunktAbstand(0) / vGesamtlast_ohne_SeilneigungsWinkel * loc_Results.Seilneigungsfaktor


                            'Ankerlasten zuordnen
                            loc_Results.AnkerLasten.Clear()
                            ' Each column holds two anchors, so each gets half. The order 0, 1, 0,
                            ' 1 matches the layout in which anchors 0 and 2 share the low-X column
                            ' and anchors 1 and 3 the high-X column.
                            loc_Results.AnkerLasten.Add(vAnkerLastenIst(0) / 2.0F)
                            loc_Results.AnkerLasten.Add(vAnkerLastenIst(1) / 2.0F)
                            loc_Results.AnkerLasten.Add(vAnkerLastenIst(0) / 2.0F)
                            loc_Results.AnkerLasten.Add(vAnkerLastenIst(1) / 2.0F)
                        ElseIf loc_InputData.GehaengeTyp = cInputData.enGehaengeTyp.SeilKette Then
                            ' With rope or chain rigging, the inclination differs per column. The
                            ' column farther from the centre of gravity keeps the input angle; the
                            ' nearer one gets atan(horizontal distance to its anchor / hook
                            ' height), and each share is scaled by 1 / cos of its own angle.
                            ' Example: a distance of 300 and a hook height of 400 give 36.87
                            ' degrees and a factor of 1.25.
                            Dim Hakenhoehe As Single = Calculate_HakenHoehe(locPosition)
                            Dim vAnkerWinkelIst(1) As Single
                            Dim vAnkerWinkelKorrektur(1) As Single
                            If vBelastungStuetzpunktAbstand(0) > vBelastungStuetzpunktAbstand(1) Then
                                vAnkerWinkelIst(0) = loc_InputData.Seilneigungswinkel
                                Dim lAnkerabstand As Single = Math.Sqrt(Math.Pow(vBelastungStuetzpunktAbstand(1), 2) + Math.Pow((loc_Results.Schwerpunkt.Y - loc_InputData.AnkerLage(1).dY), 2))
                                vAnkerWinkelIst(1) = Math.Atan(lAnkerabstand / Hakenhoehe) * (180 / Math.PI)
                                vAnkerWinkelKorrektur(0) = loc_Results.Seilneigungsfaktor
                                vAnkerWinkelKorrektur(1) = CType(1 / Math.Cos(vAnkerWinkelIst(1) * (Math.PI / 180)), Single)
                            Else
                                Dim lAnkerabstand As Single = Math.Sqrt(Math.Pow(vBelastungStuetzpunktAbstand(0), 2) + Math.Pow((loc_Results.Schwerpunkt.Y - loc_InputData.AnkerLage(0).dY), 2))
                                vAnkerWinkelIst(0) = Math.Atan(lAnkerabstand / Hakenhoehe) * (180 / Math.PI)
                                vAnkerWinkelIst(1) = loc_InputData.Seilneigungswinkel
                                vAnkerWinkelKorrektur(0) = CType(1 / Math.Cos(vAnkerWinkelIst(0) * (Math.PI / 180)), Single)
                                vAnkerWinkelKorrektur(1) = loc_Results.Seilneigungsfaktor
                            End If

                            Dim vAnkerLastenStrang(1) As Single
                            vAnkerLastenStrang(0) = GesamtLast * vBelastungStuetzpunktAbstand(1) / vGesamtlast_ohne_SeilneigungsWinkel * vAnkerWinkelKorrektur(0)
                            vAnkerLastenStrang(1) = GesamtLast * vBelastungStuetzpunktAbstand(0) / vGesamtlast_ohne_SeilneigungsWinkel * vAnkerWinkelKorrektur(1)


                            loc_Results.AnkerLasten.Clear()

                            ' With a balance beam, each strand load is halved between its two
                            ' anchors. Without one, every listed anchor gets the full strand load,
                            ' matching AnzahlTragAnker = 2.
                            If bAusgleichsWippeDa Then

                                'Ankerlasten zuordnen
                                loc_Results.AnkerLasten.Add(vAnkerLastenStrang(0) / 2.0F)
                                loc_Results.AnkerLasten.Add(vAnkerLastenStrang(1) / 2.0F)
                                loc_Results.AnkerLasten.Add(vAnkerLastenStrang(0) / 2.0F)
                                loc_Results.AnkerLasten.Add(vAnkerLastenStrang(1) / 2.0F)
                            Else

                                'Ankerlasten zuordnen
                                loc_Results.AnkerLasten.Add(vAnkerLastenStrang(0))
                                loc_Results.AnkerLasten.Add(vAnkerLastenStrang(1))
                                loc_Results.AnkerLasten.Add(vAnkerLastenStrang(0))
                                loc_Results.AnkerLasten.Add(vAnkerLastenStrang(1))
                            End If
                        End If
                    Case cInputData.enAnkerSymetrie.Richtung_Y
                        Dim vBelastungStuetzpunktAbstand(1) As Single
                        ' Richtung_Y mirrors the Richtung_X branch with rows in place of columns:
                        ' the arms run from the centre to the low-Y row (anchor 0) and the high-Y
                        ' row (anchor 2).
                        vBelastungStuetzpunktAbstand(0) = loc_Results.Schwerpunkt.Y - loc_InputData.AnkerLage(0).dY
                        vBelastungStuetzpunktAbstand(1) = loc_InputData.AnkerLage(2).dY - loc_Results.Schwerpunkt.Y

                        Dim vGesamtlast_ohne_SeilneigungsWinkel As Single = vBelastungStuetzpunktAbstand(0) + vBelastungStuetzpunktAbstand(1)
                        If loc_InputData.GehaengeTyp = cInputData.enGehaengeTyp.Traverse Or loc_InputData.GehaengeTyp = cInputData.enGehaengeTyp.DoppelTraverse Then
                            Dim vAnkerLastenIst(1) As Single
                            vAnkerLastenIst(0) = GesamtLast * vBelastungStuetzpunktAbstand(1) / vGesamtlast_ohne_SeilneigungsWinkel * loc_Results.Seilneigungsfaktor
                            vAnkerLastenIst(1) = GesamtLast * vBelastungStuetzpunktAbstand(0) / vGesamtlast_ohne_SeilneigungsWinkel * loc_Results.Seilneigungsfaktor


                            'Ankerlasten zuordnen
                            loc_Results.AnkerLasten.Clear()
                            ' The order is 0, 0, 1, 1 because anchors 0 and 1 share the low-Y row
                            ' and anchors 2 and 3 the high-Y row.
                            loc_Results.AnkerLasten.Add(vAnkerLastenIst(0) / 2.0F)
                            loc_Results.AnkerLasten.Add(vAnkerLastenIst(0) / 2.0F)
                            loc_Results.AnkerLasten.Add(vAnkerLastenIst(1) / 2.0F)
                            loc_Results.AnkerLasten.Add(vAnkerLastenIst(1) / 2.0F)
                        ElseIf loc_InputData.GehaengeTyp = cInputData.enGehaengeTyp.SeilKette Then

                            Dim Hakenhoehe As Single = Calculate_HakenHoehe(locPosition)

                            Dim vAnkerWinkelIst(1) As Single
                            Dim vAnkerWinkelKorrektur(1) As Single
                            If vBelastungStuetzpunktAbstand(0) > vBelastungStuetzpunktAbstand(1) Then
                                vAnkerWinkelIst(0) = loc_InputData.Seilneigungswinkel
                                ' The nearer row's angle uses the Y arm plus the X offset to
                                ' anchor 2, or to anchor 0 in the Else branch.
                                Dim lAnkerabstand As Single = Math.Sqrt(Math.Pow(vBelastungStuetzpunktAbstand(1), 2) + Math.Pow((loc_Results.Schwerpunkt.X - loc_InputData.AnkerLage(2).dX), 2))
                                vAnkerWinkelIst(1) = Math.Atan(lAnkerabstand / Hakenhoehe) * (180 / Math.PI)
                                vAnkerWinkelKorrektur(0) = loc_Results.Seilneigungsfaktor
                                vAnkerWinkelKorrektur(1) = CType(1 / Math.Cos(vAnkerWinkelIst(1) * (Math.PI / 180)), Single)
                            Else
                                Dim lAnkerabstand As Single = Math.Sqrt(Math.Pow(vBelastungStuetzpunktAbstand(0), 2) + Math.Pow((loc_Results.Schwerpunkt.X - loc_InputData.AnkerLage(0).dX), 2))
                                vAnkerWinkelIst(0) = Math.Atan(lAnkerabstand / Hakenhoehe) * (180 / Math.PI)
                                vAnkerWinkelIst(1) = loc_InputData.Seilneigungswinkel
                                vAnkerWinkelKorrektur(0) = CType(1 / Math.Cos(vAnkerWinkelIst(0) * (Math.PI / 180)), Single)
                                vAnkerWinkelKorrektur(1) = loc_Results.Seilneigungsfaktor
                            End If

                            Dim vAnkerLastenStrang(1) As Single
                            vAnkerLastenStrang(0) = GesamtLast * vBelastungStuetzpunktAbstand(1) / vGesamtlast_ohne_SeilneigungsWinkel * vAnkerWinkelKorrektur(0)
                            vAnkerLastenStrang(1) = GesamtLast * vBelastungStuetzpunktAbstand(0) / vGesamtlast_ohne_SeilneigungsWinkel * vAnkerWinkelKorrektur(1)


                            loc_Results.AnkerLasten.Clear()

                            If bAusgleichsWippeDa Then

                                'Ankerlasten zuordnen
                                loc_Results.AnkerLasten.Add(vAnkerLastenStrang(0) / 2.0F)
                                loc_Results.AnkerLasten.Add(vAnkerLastenStrang(0) / 2.0F)
                                loc_Results.AnkerLasten.Add(vAnkerLastenStrang(1) / 2.0F)
                                loc_Results.AnkerLasten.Add(vAnkerLastenStrang(1) / 2.0F)
                            Else

                                'Ankerlasten zuordnen
                                loc_Results.AnkerLasten.Add(vAnkerLastenStrang(0))
                                loc_Results.AnkerLasten.Add(vAnkerLastenStrang(0))
                                loc_Results.AnkerLasten.Add(vAnkerLastenStrang(1))
                                loc_Results.AnkerLasten.Add(vAnkerLastenStrang(1))
                            End If

                        End If
                    Case cInputData.enAnkerSymetrie.Frei
                        ' For a free layout, the loads come from
                        ' CalculateAnchorPower_4Anchors_User and are copied in array order, so the
                        ' list length follows the returned array.
                        Dim AnchorLoads() As Single = CalculateAnchorPower_4Anchors_User(locPosition)
                        loc_Results.AnkerLasten.Clear()
                        For cnt As Integer = 0 To AnchorLoads.GetLength(0) - 1
                            loc_Results.AnkerLasten.Add(AnchorLoads(cnt))
                        Next

                End Select
            End If

        End If
        ' Copies the loads into the list for this group, so that after one call per group the
        ' factory and site results sit side by side. Other group values update only AnkerLasten.
        If lastfallGruppe = 0 Then
            loc_Results.AnkerLasten_Werk.Clear()
            For Each value As Single In loc_Results.AnkerLasten
                loc_Results.AnkerLasten_Werk.Add(value)
            Next
        ElseIf lastfallGruppe = 1 Then
            loc_Results.AnkerLasten_Baustelle.Clear()
            For Each value As Single In loc_Results.AnkerLasten
                loc_Results.AnkerLasten_Baustelle.Add(value)
            Next
        End If

        loc_Results = Nothing
    End Sub
    ''' <summary>
    ''' Returns the centre of gravity in input units. X and Y start at the plan centre and move only
    ''' when point or line loads exist; Z is the depth below the top face, found from statical
    ''' moments. The volume here is plate plus full ribs, without the crossing deduction applied in
    ''' Calculate, and that same value weights the self-weight in the X/Y average.
    ''' </summary>
    Public Function CalculateCenterOfHeaviness(ByVal locPosition As cDataElement) As cPoint3D
        'calculate Schwerpunktshoehe
        Dim loc_InputData As cInputData = locPosition.InputData

        Dim unitFactor As Single = 1 * 100
        Dim lenBauteilGesamt As Single = loc_InputData.Geom_PlatteKasettendecke.BauteilLaenge
        Dim widBauteilGesamt As Single = loc_InputData.Geom_PlatteKasettendecke.BauteilBreite
        Dim thkPlatte As Single = loc_InputData.Geom_PlatteKasettendecke.PlattenDicke
        ' The centre is created before the dimensions are scaled, so it stays in input units.
        Dim PtCOH As New cPoint3D(lenBauteilGesamt / 2, widBauteilGesamt / 2, 0) 'return Value

        lenBauteilGesamt /= unitFactor
        widBauteilGesamt /= unitFactor
        thkPlatte /= unitFactor

        '----- Grundkoerper (quaderfoermig aus der Berechnung nehmen!!!) -----
        Dim VolGrundkoerper As Single = lenBauteilGesamt * widBauteilGesamt * thkPlatte

        Dim dblRippenBreiteOben_X As Single = loc_InputData.Geom_PlatteKasettendecke.RippenGeometrie_X.RippenBreiteOben / unitFactor
        Dim dblRippenBreiteUnten_X As Single = loc_InputData.Geom_PlatteKasettendecke.RippenGeometrie_X.RippenBreiteUnten / unitFactor
        Dim dblRippenHoehe_X As Single = loc_InputData.Geom_PlatteKasettendecke.RippenGeometrie_X.RippenHoehe / unitFactor
        Dim dblRippenBreiteOben_Y As Single = loc_InputData.Geom_PlatteKasettendecke.RippenGeometrie_Y.RippenBreiteOben / unitFactor
        Dim dblRippenBreiteUnten_Y As Single = loc_InputData.Geom_PlatteKasettendecke.RippenGeometrie_Y.RippenBreiteUnten / unitFactor
        Dim dblRippenHoehe_Y As Single = loc_InputData.Geom_PlatteKasettendecke.RippenGeometrie_Y.RippenHoehe / unitFactor


        '----- Rippen-Volumen -----
        Dim VolRippe_X As Single
        Dim VolRippe_Y As Single
        Dim VolDreieck As Single

        With loc_InputData.Geom_PlatteKasettendecke
            'X-Rippe
            If Not (dblRippenHoehe_X = 0.0#) AndAlso Not (dblRippenBreiteOben_X = 0.0#) Then
                VolRippe_X = dblRippenBreiteOben_X * dblRippenHoehe_X * widBauteilGesamt
                VolDreieck = (dblRippenBreiteOben_X - dblRippenBreiteUnten_X) / 2 * dblRippenHoehe_X * widBauteilGesamt
                VolRippe_X = VolRippe_X - VolDreieck
            Else
                VolRippe_X = 0.0#
            End If

            'Y-Rippe
            If Not (dblRippenHoehe_Y = 0.0#) AndAlso Not (dblRippenBreiteOben_Y = 0.0#) Then
                VolRippe_Y = dblRippenBreiteOben_Y * dblRippenHoehe_Y * lenBauteilGesamt
                VolDreieck = (dblRippenBreiteOben_Y - dblRippenBreiteUnten_Y) / 2 * dblRippenHoehe_Y * lenBauteilGesamt
                VolRippe_Y = VolRippe_Y - VolDreieck
            Else
                VolRippe_Y = 0.0#
            End If
        End With

        'Gesamt-Volumen
        Dim AnzahlRippen_X As Integer = loc_InputData.Geom_PlatteKasettendecke.RippenGeometrie_X.AchsenAnzahl       'Anzahl X-Rippen
        Dim AnzahlRippen_Y As Integer = loc_InputData.Geom_PlatteKasettendecke.RippenGeometrie_Y.AchsenAnzahl       'Anzahl Y-Rippen
        Dim volCOH As Single = VolGrundkoerper + VolRippe_X * AnzahlRippen_X + VolRippe_Y * AnzahlRippen_Y
        Dim gewCOH As Single = volCOH * loc_InputData.SpezGewicht


        '----- Schwerpunkthoehe -----
        Dim StatMomentPlatte As Single
        Dim VolPlatte As Single
        Dim HebelPlatte As Single
        Dim StatMomentRippe_X As Single
        Dim VolRippenGesamt_X As Single
        Dim HebelRippe_X As Single
        Dim StatMomentRippe_Y As Single
        Dim VolRippenGesamt_Y As Single
        Dim HebelRippe_Y As Single
        Dim StatMomentGesamt As Single

        '-Platte
        VolPlatte = lenBauteilGesamt * widBauteilGesamt * thkPlatte
        ' The plate's centroid lies at half its thickness below the top face.
        If Not VolPlatte = 0.0F Then
            HebelPlatte = thkPlatte / 2
            StatMomentPlatte = VolPlatte * HebelPlatte
        Else
            StatMomentPlatte = 0.0F
        End If

        '-Rippe X
        If Not VolRippe_X = 0.0F Then
            ' The rib centroid comes from splitting the trapezoid into a central rectangle (bottom
            ' width x height, centroid at half the height below the plate) and two triangles of
            ' (top - bottom) / 2 x height / 2. The triangles' centroid lies a third of the height
            ' below the plate, on their wide side. Example: plate 0.2 with a rib of top 0.2,
            ' bottom 0.1 and height 0.3 gives a rectangle of 0.03 at 0.35 and triangles of 2 x
            ' 0.0075 at 0.3, so the lever is (0.0105 + 0.0045) / 0.045 = 0.333.
            VolRippenGesamt_X = VolRippe_X * AnzahlRippen_X
            'Teilquerschnitt A (rechteckig)
            Dim Teil_A As Single = dblRippenBreiteUnten_X * dblRippenHoehe_X
            Dim Teil_Ahz As Single = Teil_A * (thkPlatte + dblRippenHoehe_X / 2)

            'Teilquerschnitt A0 (dreieckig)
            Dim Teil_A0 As Single = (dblRippenBreiteOben_X - dblRippenBreiteUnten_X) / 2 * dblRippenHoehe_X / 2
            Dim Teil_A0hz As Single = Teil_A0 * (thkPlatte + dblRippenHoehe_X / 3)

            Dim Nenner_a As Single = Teil_A + 2 * Teil_A0
            Dim Zaehler_mal_a As Single = Teil_Ahz + 2 * Teil_A0hz

            ' The rib count appears in both numerator and denominator and cancels, leaving the
            ' centroid depth of a single rib section.
            HebelRippe_X = Zaehler_mal_a * AnzahlRippen_X / (Nenner_a * AnzahlRippen_X)
            StatMomentRippe_X = VolRippenGesamt_X * HebelRippe_X
        Else
            StatMomentRippe_X = 0.0F
        End If

        '-Rippe Y
        If Not VolRippe_Y = 0.0F Then
            ' The Y-rib centroid is built the same way as the X-rib one, from its own widths and
            ' height.
            VolRippenGesamt_Y = VolRippe_Y * AnzahlRippen_Y
            'Teilquerschnitt A (rechteckig)
            Dim Teil_A As Single = dblRippenBreiteUnten_Y * dblRippenHoehe_Y
            Dim Teil_Ahz As Single = Teil_A * (thkPlatte + dblRippenHoehe_Y / 2)

            'Teilquerschnitt A0 (dreieckig)
            Dim Teil_A0 As Single = (dblRippenBreiteOben_Y - dblRippenBreiteUnten_Y) / 2 * dblRippenHoehe_Y / 2
            Dim Teil_A0hz As Single = Teil_A0 * (thkPlatte + dblRippenHoehe_Y / 3)

            Dim Nenner_a As Single = Teil_A + 2 * Teil_A0
            Dim Zaehler_mal_a As Single = Teil_Ahz + 2 * Teil_A0hz

            HebelRippe_Y = Zaehler_mal_a * AnzahlRippen_Y / (Nenner_a * AnzahlRippen_Y)
            StatMomentRippe_Y = VolRippenGesamt_Y * HebelRippe_Y
        Else
            StatMomentRippe_Y = 0.0F
        End If

        '----- Gesamt-Schwerpunkt -----
        StatMomentGesamt = StatMomentPlatte + StatMomentRippe_X + StatMomentRippe_Y

        If Not volCOH = 0.0F Then
            ' Z is the total moment divided by the total volume, rescaled by 100 and negated so
            ' that depth below the top is negative. Example: a plate of thickness 20 with no ribs
            ' gives 0.1 * 100, so Z = -10. A zero volume gives Z = 0.
            PtCOH.Z = -(StatMomentGesamt / volCOH * unitFactor)
        Else
            PtCOH.Z = 0.0F
        End If

        '----- Schwerpunktlage bestimmen -----
        If loc_InputData.Geom_PlatteKasettendecke.Punktlasten.Count > 0 Or loc_InputData.Geom_PlatteKasettendecke.Linienlasten.Count > 0 Then
            ' X is the weighted mean of the positions: self-weight at the plan centre, each point
            ' load at its dX, and each line load at the midpoint of its ends, each weighted by
            ' Belastung. Example: self-weight 100 at 3.0 and a point load of 20 at dX 500 (5.0)
            ' give (300 + 100) / 120 = 3.333, rescaled to 333.3.
            Dim ZaehlerTeilSchwerpunktlast_X As Single = gewCOH * (lenBauteilGesamt / 2)
            Dim NennerTeilSchwerpunktlast_X As Single = gewCOH
            Dim ZaehlerTeilSchwerpunktPtLast_X As Single = 0.0F
            Dim NennerTeilSchwerpunktPtLast_X As Single = 0.0F
            For Each loc_ptLoad As cPointLoad In loc_InputData.Geom_PlatteKasettendecke.Punktlasten
                ZaehlerTeilSchwerpunktPtLast_X += loc_ptLoad.Belastung * loc_ptLoad.dX / unitFactor
                NennerTeilSchwerpunktPtLast_X += loc_ptLoad.Belastung
            Next

            Dim ZaehlerTeilSchwerpunktLinLast_X As Single = 0.0F
            Dim NennerTeilSchwerpunktLinLast_X As Single = 0.0F
            Dim ntotal As Single = 0.0F
            Dim nmittel As Single = 0.0F
            For Each locLinLoad As cLinearLoad In loc_InputData.Geom_PlatteKasettendecke.Linienlasten
                ntotal = CType(Math.Sqrt(Math.Pow(locLinLoad.EndPt_dX / unitFactor - locLinLoad.StartPt_dX / unitFactor, 2) + Math.Pow(locLinLoad.EndPt_dY / unitFactor - locLinLoad.StartPt_dY / unitFactor, 2)), Single)
                nmittel = (locLinLoad.EndPt_dX / unitFactor + locLinLoad.StartPt_dX / unitFactor) / 2.0F
                ZaehlerTeilSchwerpunktLinLast_X += locLinLoad.Belastung * nmittel
                NennerTeilSchwerpunktLinLast_X += locLinLoad.Belastung
            Next
            PtCOH.X = (ZaehlerTeilSchwerpunktlast_X + ZaehlerTeilSchwerpunktPtLast_X + ZaehlerTeilSchwerpunktLinLast_X) / (NennerTeilSchwerpunktlast_X + NennerTeilSchwerpunktPtLast_X + NennerTeilSchwerpunktLinLast_X)
            PtCOH.X *= unitFactor

            Dim ZaehlerTeilSchwerpunktlast_Y As Single = gewCOH * (widBauteilGesamt / 2)
            Dim ZaehlerTeilSchwerpunktPtLast_Y As Single = 0.0F
            For Each loc_ptLoad As cPointLoad In loc_InputData.Geom_PlatteKasettendecke.Punktlasten
                ZaehlerTeilSchwerpunktPtLast_Y += loc_ptLoad.Belastung * loc_ptLoad.dY / unitFactor
            Next

            Dim ZaehlerTeilSchwerpunktLinLast_Y As Single = 0.0F
            Dim nmittel_Y As Single = 0.0F
            For Each loc_linLoad As cLinearLoad In loc_InputData.Geom_PlatteKasettendecke.Linienlasten
                ntotal = CType(Math.Sqrt(Math.Pow(loc_linLoad.EndPt_dX / unitFactor - loc_linLoad.StartPt_dX / unitFactor, 2) + Math.Pow(loc_linLoad.EndPt_dY / unitFactor - loc_linLoad.StartPt_dY / unitFactor, 2)), Single)
                nmittel_Y = (loc_linLoad.EndPt_dY / unitFactor + loc_linLoad.StartPt_dY / unitFactor) / 2.0F
                ZaehlerTeilSchwerpunktLinLast_Y += loc_linLoad.Belastung * nmittel_Y
            Next
            ' Y uses the X denominator because the weights are the same. If self-weight and loads
            ' sum to zero, the Single division yields NaN or Infinity.
            PtCOH.Y = (ZaehlerTeilSchwerpunktlast_Y + ZaehlerTeilSchwerpunktPtLast_Y + ZaehlerTeilSchwerpunktLinLast_Y) / (NennerTeilSchwerpunktlast_X + NennerTeilSchwerpunktPtLast_X + NennerTeilSchwerpunktLinLast_X)
            PtCOH.Y *= unitFactor
        End If

        Return PtCOH
    End Function
    ''' <summary>
    ''' Builds rows mirrored about the centre of gravity's Y: anchors 0 and 1 at COH.Y - offsetY,
    ''' and anchors 2 and 3 at COH.Y + offsetY. X stays 0, and the caller copies only Y.
    ''' </summary>
    Private Function SetAnchorPositions_4Anchors_User_SymetrieX(ByVal locPosition As cDataElement, ByVal offsetY As Single) As PointF()
        Dim ptOut() As PointF = {New PointF(0, 0), New PointF(0, 0), New PointF(0, 0), New PointF(0, 0)}
        Dim ptCOH As cPoint3D = CalculateCenterOfHeaviness(locPosition)
        ptOut(0).Y = ptCOH.Y - offsetY
        ptOut(1).Y = ptOut(0).Y

        ptOut(2).Y = ptCOH.Y + offsetY
        ptOut(3).Y = ptOut(2).Y

        Return ptOut
    End Function

    ''' <summary>
    ''' Builds columns mirrored about the centre of gravity's X: anchors 0 and 2 at COH.X - offsetX,
    ''' and anchors 1 and 3 at COH.X + offsetX. Y stays 0, and the caller copies only X.
    ''' </summary>
    Private Function SetAnchorPositions_4Anchors_User_SymetrieY(ByVal locPosition As cDataElement, ByVal offsetX As Single) As PointF()
        Dim ptOut() As PointF = {New PointF(0, 0), New PointF(0, 0), New PointF(0, 0), New PointF(0, 0)}
        Dim ptCOH As cPoint3D = CalculateCenterOfHeaviness(locPosition)
        ptOut(0).X = ptCOH.X - offsetX
        ptOut(1).X = ptCOH.X + offsetX

        ptOut(2).X = ptOut(0).X
        ptOut(3).X = ptOut(1).X

        Return ptOut
    End Function
    ''' <summary>
    ''' Places four anchors as a rectangle around the plan centre, not the centre of gravity, using
    ''' the given half-spacings. Example: 600 x 400 with offsets 120 and 80 gives (180,120),
    ''' (420,120), (180,280) and (420,280) for indices 0 to 3.
    ''' </summary>
    Private Function SetAnchorPositions_4Anchors_Auto(ByVal locPosition As cDataElement, ByVal baseOffset_X As Single, ByVal baseOffset_Y As Single) As PointF()
        Dim ptOut() As PointF = {New PointF(0, 0), New PointF(0, 0), New PointF(0, 0), New PointF(0, 0)}
        Dim len As Single = locPosition.InputData.Geom_PlatteKasettendecke.BauteilLaenge
        Dim wid As Single = locPosition.InputData.Geom_PlatteKasettendecke.BauteilBreite
        Dim ptCOH As New cPoint3D(len / 2, wid / 2, 0)
        ptOut(0).X = ptCOH.X - baseOffset_X
        ptOut(0).Y = ptCOH.Y - baseOffset_Y

        ptOut(1).X = ptCOH.X + baseOffset_X
        ptOut(1).Y = ptOut(0).Y

        ptOut(2).X = ptOut(0).X
        ptOut(2).Y = ptCOH.Y + baseOffset_Y

        ptOut(3).X = ptOut(1).X
        ptOut(3).Y = ptOut(2).Y
        Return ptOut

    End Function

    ''' <summary>
    ''' Returns True and writes all anchors only when three conditions hold: the centre of gravity
    ''' lies within 0.01 of the plan centre, every anchor fits inside the plate inset by anchor 0's
    ''' Randabstand, and anchor 0 lies more than half that edge distance below and left of the
    ''' centre. On any failure, no anchor is changed. The early exits for other element types or
    ''' anchor counts return False, the Boolean default, because bw is a separate local.
    ''' </summary>
    Private Function CalculateAnchorPositions_4Anchors_Auto(ByVal localPosition As cDataElement) As Boolean
        Dim bw As Boolean = True
        Dim loc_InputData As cInputData = localPosition.InputData
        If Not loc_InputData.ElementTyp = cInputData.enElementTyp.Platte_Kassettendecke Then
            Exit Function
        End If
        If Not loc_InputData.AnkerAnzahl = 4 Then
            Exit Function
        End If


        'Fall: Kassettendecke
        Dim unitFactor As Single = 1 * 100
        Dim lenBauteilGesamt As Single = loc_InputData.Geom_PlatteKasettendecke.BauteilLaenge
        Dim widBauteilGesamt As Single = loc_InputData.Geom_PlatteKasettendecke.BauteilBreite

        ' es können keine Ankerpositionen berechnet werden, wenn der SP nicht im Zentrum liegt.
        Dim ptCOH As cPoint3D = CalculateCenterOfHeaviness(localPosition)
        Dim bx As Single = Math.Abs(ptCOH.X - (lenBauteilGesamt / 2))
        Dim by As Single = Math.Abs(ptCOH.Y - (widBauteilGesamt / 2))

        If bx > 0.01 Or by > 0.01 Then
            bw = False
            Return bw
        End If

        Dim loc_Results As cResults = localPosition.Results


        Dim ptAnchorLocal() As PointF = Nothing
        ' The target half-spacing is half the distance to the nearer edge, which is a quarter of
        ' the length or width when the centre is in the middle.
        Dim baseOffset_X As Single = Math.Min(ptCOH.X, lenBauteilGesamt - ptCOH.X) / 2
        Dim baseOffset_Y As Single = Math.Min(ptCOH.Y, widBauteilGesamt - ptCOH.Y) / 2
        Dim space_X As Single = loc_InputData.Geom_PlatteKasettendecke.RippenGeometrie_X.Achse(0)
        Dim space_Y As Single = loc_InputData.Geom_PlatteKasettendecke.RippenGeometrie_Y.Achse(0)

        Dim RachsenAnzahl_X As Integer = loc_InputData.Geom_PlatteKasettendecke.RippenGeometrie_X.AchsenAnzahl
        Dim RachsenAnzahl_Y As Integer = loc_InputData.Geom_PlatteKasettendecke.RippenGeometrie_Y.AchsenAnzahl

        Dim start_X As Single = (lenBauteilGesamt - (RachsenAnzahl_X - 1) * space_X) / 2
        Dim start_Y As Single = (widBauteilGesamt - (RachsenAnzahl_Y - 1) * space_Y) / 2
        Dim newPosition_X As Single = 0.0F
        Dim distx As Single = lenBauteilGesamt
        Dim distx_shortest As Single = lenBauteilGesamt
        Dim arePointsX As Integer = 0
        ' Picks the rib axis whose distance from the centre is closest to the target. Example:
        ' length 600, axes at 60, 180, 300, 420 and 540, centre 300 and target 150 give distances
        ' 240, 120, 0, 120 and 240. These differ from the target by 90, 30, 150, 30 and 90, so the
        ' first minimum, index 1, wins, giving half-spacing 120 and anchors at 180 and 420.
        For cnt = 0 To RachsenAnzahl_X - 1
            newPosition_X = Math.Abs(ptCOH.X - (start_X + space_X * cnt))
            distx = Math.Abs(baseOffset_X - newPosition_X)
            If distx < distx_shortest Then
                distx_shortest = distx
                arePointsX = cnt
            End If
        Next
        ' This is the distance from the centre to the chosen axis. Because the axes are symmetric
        ' about the centre, the mirrored anchor also lands on a rib.
        Dim baseoffset_X_new As Single = Math.Abs(ptCOH.X - (start_X + space_X * arePointsX))

        Dim newPosition_Y As Single = 0.0F
        Dim disty As Single = widBauteilGesamt
        Dim disty_shortest As Single = widBauteilGesamt
        Dim arePointsY As Integer = 0
        For cnt = 0 To RachsenAnzahl_Y - 1
            newPosition_Y = Math.Abs(ptCOH.Y - (start_Y + space_Y * cnt))
            disty = Math.Abs(baseOffset_Y - newPosition_Y)
            If disty < disty_shortest Then
                disty_shortest = disty
                arePointsY = cnt
            End If
        Next
        Dim baseoffset_Y_new As Single = Math.Abs(ptCOH.Y - (start_Y + space_Y * arePointsY))


        ptAnchorLocal = SetAnchorPositions_4Anchors_Auto(localPosition, baseoffset_X_new, baseoffset_Y_new)
        Dim axisOK As Boolean = True
        Dim hpbarOK As Boolean = True
        ' Anchor 0's edge distance stands for all four anchors; the allowed rectangle is the plate
        ' inset by it on every side.
        Dim ancoffs As Single = loc_InputData.AnkerLage(0).Randabstand
        Dim rctAnchor As New RectangleF(ancoffs, ancoffs, lenBauteilGesamt - 2 * ancoffs, widBauteilGesamt - 2 * ancoffs)
        For cnt As Integer = 0 To ptAnchorLocal.GetLength(0) - 1
            If meldeFen.cGeometrie2D.IsPointFittingInRectangle(ptAnchorLocal(cnt), rctAnchor, True) = False Then
                axisOK = False
                Exit For
            End If
        Next
        If axisOK = True Then
            ' Anchor 0 must lie left of and below the centre by more than half the edge distance.
            ' An axis chosen at the centre itself, with offset 0, therefore fails here.
            If ((ptAnchorLocal(0).X > ptCOH.X - (ancoffs / 2)) Or (ptAnchorLocal(0).Y > ptCOH.Y - (ancoffs / 2))) Then
                'HPBar links unten
                hpbarOK = False
            End If
        End If

        If Not axisOK OrElse hpbarOK = False Then
            bw = False
            Return bw
        Else
            ' Writes through the underscore fields and then calls IsValid for each anchor, like
            ' the other placement paths.
            For cnt As Integer = 0 To loc_InputData.AnkerLage.Count - 1
                loc_InputData.AnkerLage(cnt)._dX = ptAnchorLocal(cnt).X
                loc_InputData.AnkerLage(cnt)._dY = ptAnchorLocal(cnt).Y
                loc_InputData.AnkerLage(cnt).IsValid()
            Next
        End If
        loc_Results = Nothing
        Return bw
    End Function
    ''' <summary>
    ''' Uses the same axis search as the automatic routine, but always about the plan centre, with a
    ''' target of a quarter of the length and width. There are no edge or position checks, so a
    ''' four-anchor plate always has all anchors overwritten.
    ''' </summary>
    Private Sub CalculateAnchorPositions_4Anchors_User(ByVal localPosition As cDataElement)
        Dim loc_InputData As cInputData = localPosition.InputData
        If Not loc_InputData.ElementTyp = cInputData.enElementTyp.Platte_Kassettendecke Then
            Exit Sub
        End If
        If Not loc_InputData.AnkerAnzahl = 4 Then
            Exit Sub
        End If

        'Fall: Kassettendecke
        Dim lenBauteilGesamt As Single = loc_InputData.Geom_PlatteKasettendecke.BauteilLaenge
        Dim widBauteilGesamt As Single = loc_InputData.Geom_PlatteKasettendecke.BauteilBreite
        Dim unitFactor As Single = 1 * 100

        Dim ptCOH As New cPoint3D(lenBauteilGesamt / 2, widBauteilGesamt / 2, 0)

        Dim loc_Results As cResults = localPosition.Results


        Dim ptAnchorLocal() As PointF = Nothing
        ' Here ptCOH is the plan centre, so the target is a quarter of the dimension; a length of
        ' 600 gives 150.
        Dim baseOffset_X As Single = ptCOH.X / 2
        Dim baseOffset_Y As Single = ptCOH.Y / 2
        Dim space_X As Single = loc_InputData.Geom_PlatteKasettendecke.RippenGeometrie_X.Achse(0)
        Dim space_Y As Single = loc_InputData.Geom_PlatteKasettendecke.RippenGeometrie_Y.Achse(0)

        Dim RachsenAnzahl_X As Integer = loc_InputData.Geom_PlatteKasettendecke.RippenGeometrie_X.AchsenAnzahl
        Dim RachsenAnzahl_Y As Integer = loc_InputData.Geom_PlatteKasettendecke.RippenGeometrie_Y.AchsenAnzahl

        Dim start_X As Single = (lenBauteilGesamt - (RachsenAnzahl_X - 1) * space_X) / 2
        Dim start_Y As Single = (widBauteilGesamt - (RachsenAnzahl_Y - 1) * space_Y) / 2

        Dim newPosition_X As Single = 0.0F
        Dim distx As Single = lenBauteilGesamt
        Dim distx_shortest As Single = lenBauteilGesamt
        Dim arePointsX As Integer = 0
        For cnt = 0 To RachsenAnzahl_X - 1
            newPosition_X = Math.Abs(ptCOH.X - (start_X + space_X * cnt))
            distx = Math.Abs(baseOffset_X - newPosition_X)
            If distx < distx_shortest Then
                distx_shortest = distx
                arePointsX = cnt
            End If
        Next
        Dim baseoffset_X_new As Single = Math.Abs(ptCOH.X - (start_X + space_X * arePointsX))

        Dim newPosition_Y As Single = 0.0F
        Dim disty As Single = widBauteilGesamt
        Dim disty_shortest As Single = widBauteilGesamt
        Dim arePointsY As Integer = 0
        For cnt = 0 To RachsenAnzahl_Y - 1
            newPosition_Y = Math.Abs(ptCOH.Y - (start_Y + space_Y * cnt))
            disty = Math.Abs(baseOffset_Y - newPosition_Y)
            If disty < disty_shortest Then
                disty_shortest = disty
                arePointsY = cnt
            End If
        Next
        Dim baseoffset_Y_new As Single = Math.Abs(ptCOH.Y - (start_Y + space_Y * arePointsY))


        ptAnchorLocal = SetAnchorPositions_4Anchors_Auto(localPosition, baseoffset_X_new, baseoffset_Y_new)
        For cnt As Integer = 0 To loc_InputData.AnkerLage.Count - 1
            loc_InputData.AnkerLage(cnt)._dX = ptAnchorLocal(cnt).X
            loc_InputData.AnkerLage(cnt)._dY = ptAnchorLocal(cnt).Y
            loc_InputData.AnkerLage(cnt).IsValid()
        Next
        loc_Results = Nothing
    End Sub
    ''' <summary>
    ''' Only four-anchor layouts are placed; any other count reports success without touching the
    ''' anchors.
    ''' </summary>
    Friend Function CalculateAnchorPositions_AutoMode(ByRef locPosition As cDataElement) As Boolean
        Dim ankcnt As Integer = locPosition.InputData.AnkerAnzahl
        If ankcnt = 4 Then
            If Not CalculateAnchorPositions_4Anchors_Auto(locPosition) Then
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Only four-anchor layouts are reset; other counts leave the anchors as they are.
    ''' </summary>
    Friend Sub CalculateAnchorPositions_UserMode(ByRef locPosition As cDataElement)
        Dim ankcnt As Integer = locPosition.InputData.AnkerAnzahl
        If ankcnt = 4 Then
            CalculateAnchorPositions_4Anchors_User(locPosition)
        End If
    End Sub
End Class
