''' <summary>
''' Computes volume, weight, centre of gravity, anchor positions and anchor loads for a round shaft
''' element, on top of the inherited rectangular-beam calculation. Calculate derives volume and
''' weight from Geom_SchachtRund, takes the centroid from CalculateCenterOfHeaviness and then calls
''' the inherited load routines. CalculateAnkerLasten_LastfallBedingt splits a load-case total onto
''' three or four anchors. Anchor layouts are centred on either the centroid or the geometric
''' centre, depending on AnkerAnordnungsPrinzip, and the placement routines write coordinates
''' straight back into InputData.AnkerLage, so they change the input they read. Lengths are divided
''' by 100 for the volume and moment sums, and the centroid is scaled back by 100, so it shares
''' units with the diameters and anchor coordinates.
''' </summary>
Public Class cCalculation_SchachtRund
    Inherits cCalculation_BalkenRechteck
    Sub New()

    End Sub

    ''' <summary>
    ''' Fills Results for one element in a fixed order: volume, then weight including point loads,
    ''' then centroid. Only after all three are in locResults are the inherited
    ''' CalculateBauteilLasten and CalculateAnkerLasten called.
    ''' </summary>
    Friend Overrides Sub Calculate(ByRef locPosition As TPA3.cDataElement)
        '###########################################################################################################
        '###########################################################################################################
        '###################################### ElementTyp SchachtRund #############################################
        '###########################################################################################################
        '###########################################################################################################
        Dim locResults As cResults = locPosition.Results

        ' Dividing each geometry length by 100 gives the _dm working values. For inputs of 1200
        ' outer diameter, 1000 inner diameter, 1000 height and a 150 lid, these are 12, 10, 10 and
        ' 1.5, the numbers used in the examples below.
        Dim msUmrechnung As Single = 100 '--> dm nach mm

        Dim locInputData As cInputData = locPosition.InputData

        '###########################################################################################################
        '###########################################################################################################
        With locInputData.Geom_SchachtRund

            Dim locDickeBauteil_dm As Single = (.BauteilDicke / msUmrechnung)
            Dim locDurchmesserInnen_dm As Single = .DurchmesserInnen / msUmrechnung
            Dim locDurchmesserAussen_dm As Single = .DurchmesserAussen / msUmrechnung
            Dim locDickeDeckel_dm As Single = .DeckelDicke / msUmrechnung

            '############### Berechnung Volumen ##################################################################
            Dim locVolumen_Aussen As Single
            Dim locVolumen_Innen As Single

            ' The outer cylinder has the full component height: π × 6² × 10 ≈ 1130.97 for the
            ' example.
            locVolumen_Aussen = Math.PI * ((locDurchmesserAussen_dm / 2) ^ 2) * locDickeBauteil_dm


            ' Without a lid the cavity runs the full height and the part is an open tube. With a
            ' lid at either end the cavity is shortened by DeckelDicke; whether the lid is at the
            ' top or the bottom does not change the volume.
            If locPosition.InputData.Geom_SchachtRund.DeckelModus = cInputData.enDeckelModus.Kein Then
                ' No lid: π × 5² × 10 ≈ 785.40, which leaves a tube volume of about 345.58.
                locVolumen_Innen = Math.PI * ((locDurchmesserInnen_dm / 2) ^ 2) * locDickeBauteil_dm
            Else

                ' With the 1.5 lid: π × 25 × 8.5 ≈ 667.59, so Volumen ≈ 463.38. A lid thicker than
                ' BauteilDicke makes the cavity height negative, and Volumen then exceeds the
                ' outer cylinder.
                locVolumen_Innen = Math.PI * ((locDurchmesserInnen_dm / 2) ^ 2) * (locDickeBauteil_dm - locDickeDeckel_dm)
            End If

            locResults.Volumen = (locVolumen_Aussen - locVolumen_Innen)

            '################ BerechnungGewicht gesamt ###########################################################
            locResults.Gewicht = locResults.Volumen * locInputData.SpezGewicht

            ' Every Belastung in Punktlasten is added straight onto the self weight. For example,
            ' 463.38 × SpezGewicht 0.025 ≈ 11.58, and a single load of 2 raises Gewicht to 13.58.
            ' An empty list leaves the self weight as it is.
            For Each locElement As cPointLoad In locInputData.Geom_SchachtRund.Punktlasten
                locResults.Gewicht += locElement.Belastung
            Next

            '################ Berechnung Schwerpunktlage #########################################################
            locResults.Schwerpunkt = CalculateCenterOfHeaviness(locPosition)


            ' IsValid runs on each anchor in AnkerLage only after the new centroid has been stored
            ' in locResults.
            For Each locElement As cAnchor In locPosition.InputData.AnkerLage

                locElement.IsValid()

            Next

        End With

        '################ Berechnung Schalungsfläche #########################################################
        locResults.Schalungsflaeche = 0
        '#####################################################################################################
        CalculateBauteilLasten(locPosition)
        ' Both inherited routines run last, once Volumen, Gewicht and Schwerpunkt of this call are
        ' in locResults.
        CalculateAnkerLasten(locPosition)
        '#############################################################################################################

    End Sub
    ''' <summary>
    ''' Distributes the total load onto four anchors whose ropes meet at one hook above the
    ''' centroid. Each rope becomes a unit direction vector from its anchor to the hook. Force
    ''' equilibrium gives three equations for four unknowns, so the force in anchor 3 is left free
    ''' and anchors 0 to 2 are written as pStatic + F3 × pDyn by Cramer's rule. F3 is then fixed by
    ''' a length-weighted condition. Because the method Shadows the base member by name, the
    ''' one-argument call in this class reaches this version.
    ''' </summary>
    Protected Shadows Function CalculateAnchorPower_4Anchors_User(locPosition As cDataElement) As Single()

        ' Any other anchor count gets Nothing instead of an array. The only call in this class
        ' sits in the AnkerAnzahl = 4 branch, so that call always receives four values.
        If locPosition.InputData.AnkerAnzahl <> 4 Then Return Nothing

        Dim locAnchorPower(0 To 3) As Single
        Dim pStatic(0 To 2) As Single
        '#################################################################################################################
        '#################################################################################################################
        '#################################################################################################################
        '#################### Berechnung der Angriffskoordinaten und der Ankerhöhe #######################################
        Dim locInputData As cInputData = locPosition.InputData
        Dim locResults As cResults = locPosition.Results
        '#################################################################################################################
        Dim pSchwerpunkt As New cPoint3D(0, 0, 0)

        pSchwerpunkt.X = locResults.Schwerpunkt.X
        pSchwerpunkt.Y = locResults.Schwerpunkt.Y
        ' In plan the hook lies above the centroid, but its height comes from Calculate_HakenHoehe
        ' rather than from the centroid's Z. Every rope is therefore measured from height 0 up to
        ' that hook.
        pSchwerpunkt.Z = Calculate_HakenHoehe(locPosition)


        Dim pAnchor(0 To 3) As System.Drawing.PointF

        ' Only dX and dY are read. Anchor dZ is ignored, so all four anchors are treated as lying
        ' in one plane at height 0.
        For index As Integer = 0 To locInputData.AnkerAnzahl - 1

            pAnchor(index) = New System.Drawing.PointF(locInputData.AnkerLage(index).dX, locInputData.AnkerLage(index).dY)

        Next
        '#################################################################################################################
        '#################################################################################################################
        '#################################################################################################################
        '################## Berechnung über Matrizen; LEHR- und BeWa-Buch ################################################
        '################## Berechnung der Anschlagpunktgeometrien #######################################################
        Dim locBelastung As Single = locResults.Gesamtlast

        Dim pAbstand_P0(0 To 3) As Single

        For i As Integer = 0 To locInputData.AnkerAnzahl - 1

            ' Rope length combines the horizontal offset and the hook height by Pythagoras.
            ' Offsets 300 and 400 with a hook height of 1200 give √(90000 + 160000 + 1440000) =
            ' 1300.
            pAbstand_P0(i) = Math.Sqrt((pSchwerpunkt.X - pAnchor(i).X) ^ 2 + (pSchwerpunkt.Y - pAnchor(i).Y) ^ 2 + pSchwerpunkt.Z ^ 2)

        Next
        '#################################################################################################################
        Dim cosAlpha(0 To 3) As cPoint3D

        For i As Integer = 0 To locInputData.AnkerAnzahl - 1

            cosAlpha(i) = New cPoint3D(0, 0, 0)
            ' Direction cosines point from the anchor towards the hook. With the numbers above
            ' they are 300/1300 ≈ 0.2308, 400/1300 ≈ 0.3077 and 1200/1300 ≈ 0.9231. A zero rope
            ' length (hook height 0 with an anchor under the centroid) gives 0/0, which is NaN in
            ' Single arithmetic.
            cosAlpha(i).X = (pSchwerpunkt.X - pAnchor(i).X) / pAbstand_P0(i)
            cosAlpha(i).Y = (pSchwerpunkt.Y - pAnchor(i).Y) / pAbstand_P0(i)
            cosAlpha(i).Z = (pSchwerpunkt.Z - 0) / pAbstand_P0(i)


        Next
        '#################################################################################################################
        Dim AA(0 To 1) As Single
        ' AA(0) − AA(1) is the rule-of-Sarrus determinant of the 3×3 matrix whose rows are the
        ' direction vectors of anchors 0, 1 and 2. It is the common denominator of every Cramer
        ' quotient below.
        AA(0) = cosAlpha(0).X * cosAlpha(1).Y * cosAlpha(2).Z + cosAlpha(1).X * cosAlpha(2).Y * cosAlpha(0).Z + cosAlpha(2).X * cosAlpha(0).Y * cosAlpha(1).Z
        AA(1) = cosAlpha(0).Z * cosAlpha(1).Y * cosAlpha(2).X + cosAlpha(1).Z * cosAlpha(2).Y * cosAlpha(0).X + cosAlpha(2).Z * cosAlpha(0).Y * cosAlpha(1).X

        ' AD1 is zero when these three ropes lie in one plane through the hook, for instance when
        ' anchors 0, 1 and 2 stand on one straight line. The divisions by AD1 then give Infinity
        ' or NaN rather than raising an error.
        Dim AD1 As Single = AA(0) - AA(1)
        '#################################################################################################################
        '#################################### D2 (Zaehler bei Kraeften in X-, Y-, Z-Richtung) ############################
        Dim D2(0 To 2) As Single
        ' These are the Cramer numerators for Σ Fi·ei = (0, 0, locBelastung) over anchors 0 to 2
        ' alone. The load vector has only a Z component, so each numerator is locBelastung times
        ' the X-Y minor of the other two directions. pStatic(0..2) are therefore the forces that
        ' carry the whole load with anchor 3 unloaded.
        D2(0) = locBelastung * (cosAlpha(1).X * cosAlpha(2).Y - cosAlpha(1).Y * cosAlpha(2).X)
        D2(1) = locBelastung * (cosAlpha(2).X * cosAlpha(0).Y - cosAlpha(2).Y * cosAlpha(0).X)
        D2(2) = locBelastung * (cosAlpha(0).X * cosAlpha(1).Y - cosAlpha(0).Y * cosAlpha(1).X)
        '#################################################################################################################
        pStatic(0) = D2(0) / AD1
        pStatic(1) = D2(1) / AD1
        pStatic(2) = D2(2) / AD1
        '#################################################################################################################
        '################################# D3 (Zähler aufsteigend bei der Momentensumme Mx, My und Mz) ###################
        Dim D3(0 To 2) As Single
        Dim AD(0 To 2, 0 To 1) As Single

        ' D3 are the Cramer numerators for the right-hand side −e3: each one puts the negated
        ' direction of anchor 3 in place of one of the three columns. The expansion is by Sarrus,
        ' with the sign already folded into AD(k, 0) and AD(k, 1).
        AD(0, 0) = -cosAlpha(3).X * cosAlpha(1).Y * cosAlpha(2).Z - cosAlpha(1).X * cosAlpha(2).Y * cosAlpha(3).Z - cosAlpha(2).X * cosAlpha(3).Y * cosAlpha(1).Z
        AD(0, 1) = cosAlpha(3).Z * cosAlpha(1).Y * cosAlpha(2).X + cosAlpha(1).Z * cosAlpha(2).Y * cosAlpha(3).X + cosAlpha(2).Z * cosAlpha(3).Y * cosAlpha(1).X
        D3(0) = AD(0, 0) + AD(0, 1)


        AD(1, 0) = -cosAlpha(0).X * cosAlpha(3).Y * cosAlpha(2).Z - cosAlpha(3).X * cosAlpha(2).Y * cosAlpha(0).Z - cosAlpha(2).X * cosAlpha(0).Y * cosAlpha(3).Z
        AD(1, 1) = cosAlpha(0).Z * cosAlpha(3).Y * cosAlpha(2).X + cosAlpha(3).Z * cosAlpha(2).Y * cosAlpha(0).X + cosAlpha(2).Z * cosAlpha(0).Y * cosAlpha(3).X
        D3(1) = AD(1, 0) + AD(1, 1)

        AD(2, 0) = -cosAlpha(0).X * cosAlpha(1).Y * cosAlpha(3).Z - cosAlpha(1).X * cosAlpha(3).Y * cosAlpha(0).Z - cosAlpha(3).X * cosAlpha(0).Y * cosAlpha(1).Z
        AD(2, 1) = cosAlpha(0).Z * cosAlpha(1).Y * cosAlpha(3).X + cosAlpha(1).Z * cosAlpha(3).Y * cosAlpha(0).X + cosAlpha(3).Z * cosAlpha(0).Y * cosAlpha(1).X
        D3(2) = AD(2, 0) + AD(2, 1)

        '#################################################################################################################
        Dim pDyn(0 To 2) As Single

        ' pDyn(k) is the change in anchor k's force per unit force in anchor 3 that keeps all
        ' three force equations satisfied. Any Fi = pStatic(i) + F3 × pDyn(i) is therefore in
        ' equilibrium, whatever F3 is.
        pDyn(0) = D3(0) / AD1
        pDyn(1) = D3(1) / AD1
        pDyn(2) = D3(2) / AD1

        '#################################################################################################################
        '#################################################################################################################
        Dim DD(0 To 1) As Single
        '#################################################################################################################
        '#################################################################################################################
        DD(0) = pAbstand_P0(0) * pDyn(0) * pStatic(0) + pAbstand_P0(1) * pDyn(1) * pStatic(1) + pAbstand_P0(2) * pDyn(2) * pStatic(2)
        ' Each term is weighted by its rope length pAbstand_P0. Anchor 3 enters DD(1) with its
        ' own length, since its unit force is 1.
        DD(1) = pAbstand_P0(0) * pDyn(0) * pDyn(0) + pAbstand_P0(1) * pDyn(1) * pDyn(1) + pAbstand_P0(2) * pDyn(2) * pDyn(2) + pAbstand_P0(3)

        '#################################################################################################################
        '#################################################################################################################
        locAnchorPower(3) = -DD(0) / DD(1)
        ' F3 = −DD(0)/DD(1) is where the derivative of Σ li·Fi² over all four anchors vanishes,
        ' i.e. the minimum of the rope-length-weighted sum of squared forces. DD(1) stays positive
        ' as long as every rope length is positive. For a square layout with the hook centred,
        ' symmetry gives four equal forces of locBelastung / (4 × cos Z).
        locAnchorPower(0) = pStatic(0) + locAnchorPower(3) * pDyn(0)
        locAnchorPower(1) = pStatic(1) + locAnchorPower(3) * pDyn(1)
        locAnchorPower(2) = pStatic(2) + locAnchorPower(3) * pDyn(2)

        Return locAnchorPower

    End Function
    ''' <summary>
    ''' Fills locResults.AnkerLasten for one load-case group and copies it into AnkerLasten_Werk
    ''' (group 0) or AnkerLasten_Baustelle (group 1). Three anchors get equal shares or the values
    ''' of the inherited three-anchor routine. Four anchors are split according to whether the
    ''' centroid is central, the hanger type and AnkerSymetrie. For any other anchor count
    ''' AnkerLasten is not touched, and its previous contents are what gets copied.
    ''' </summary>
    Protected Overrides Sub CalculateAnkerLasten_LastfallBedingt(ByRef locPosition As cDataElement, lastfallGruppe As Integer)
        Dim locResults As cResults = locPosition.Results

        Dim locInputData As cInputData = locPosition.InputData

        ' Any group other than 0 or 1 keeps Gesamtlast and stores its result in no per-group list.
        Dim locLast As Single = locPosition.Results.Gesamtlast

        If lastfallGruppe = 0 Then
            ' Group 0 uses the larger of the two works cases; for example, 10 for lifting and 12
            ' for transport gives 12.
            locLast = Math.Max(locResults.Gesamtlast_WerkAbheben, locResults.Gesamtlast_WerkTransport)
        ElseIf lastfallGruppe = 1 Then
            locLast = locResults.Gesamtlast_Baustelle
        End If

        ' el ends up True only when the centroid lies within 0.01 of the circle centre in both X
        ' and Y.
        Dim el As Boolean = True

        '##############################################################################################

        '############ Prüfung auf Symetrielage: EL Schwerpunkt = Inkreismittig #######################
        Dim schwerX As Single = Math.Abs((locInputData.Geom_SchachtRund.DurchmesserAussen / 2) - locResults.Schwerpunkt.X)
        ' Schwerpunkt comes back from CalculateCenterOfHeaviness already scaled by 100, so it is
        ' compared in the same units as DurchmesserAussen. With diameter 1200 and no point loads
        ' the centroid is exactly (600, 600) and both offsets are 0.
        Dim schwerY As Single = Math.Abs((locInputData.Geom_SchachtRund.DurchmesserAussen / 2) - locResults.Schwerpunkt.Y)

        ' A point load away from the centre moves the centroid beyond the 0.01 tolerance and turns
        ' el off. The wall layouts then go to the unequal-share routines.
        If schwerX < 0.01 AndAlso schwerY < 0.01 Then
            el = True
        Else
            el = False
        End If

        '########### Prufung ob Traversen anzuwenden sind ####################################
        Dim locTraverse As Boolean = False
        '##############################################################################################


        Select Case locInputData.AnkerAnzahl
            ' Every three-anchor path sets AnzahlTragAnker = 3 and locTraverse = True.
            Case 3
                locTraverse = True
                locResults.AnzahlTragAnker = 3
                If locInputData.AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenStirnseitig Or
                        locInputData.AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig Then

                    If el = True Then

                        Dim locAnchorPower As Single = 0.0
                        ' Equal share example: locLast 12 and factor 1.155 give 12 / 3 × 1.155 =
                        ' 4.62. The same value is added once per anchor in AnkerAnzahl.
                        locAnchorPower = locLast / locResults.AnzahlTragAnker * locResults.Seilneigungsfaktor

                        locResults.AnkerLasten.Clear()

                        For i As Integer = 0 To locInputData.AnkerAnzahl - 1

                            locResults.AnkerLasten.Add(locAnchorPower)

                        Next
                    Else

                        Dim locAnchorPower(0 To 2) As Single
                        locResults.AnzahlTragAnker = 3
                        ' With an off-centre centroid the values come from the inherited
                        ' CalculateAnchorPower_3Anchors_User for this load-case group. The loop
                        ' reads one entry per anchor, so the returned array must hold AnkerAnzahl
                        ' values.
                        locAnchorPower = CalculateAnchorPower_3Anchors_User(locPosition, lastfallGruppe)

                        locResults.AnkerLasten.Clear()

                        For i As Integer = 0 To locInputData.AnkerAnzahl - 1

                            locResults.AnkerLasten.Add(locAnchorPower(i))

                        Next

                    End If
                Else

                    ' Floor arrangements in automatic mode get equal shares whatever el is, since
                    ' SetAnchorPositions_3Anchors_Auto places them 120° apart around the geometric
                    ' centre. User-placed floor anchors go to the inherited routine.
                    If locInputData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.automatisch Then

                        locTraverse = True
                        Dim locAnchorPower As Single = 0.0
                        locResults.AnzahlTragAnker = 3
                        locAnchorPower = locLast / locResults.AnzahlTragAnker * locResults.Seilneigungsfaktor


                        locResults.AnkerLasten.Clear()

                        For i As Integer = 0 To locInputData.AnkerAnzahl - 1

                            locResults.AnkerLasten.Add(locAnchorPower)

                        Next
                    Else
                        locTraverse = True
                        Dim locAnchorPower(0 To 2) As Single
                        locResults.AnzahlTragAnker = 3
                        locAnchorPower = CalculateAnchorPower_3Anchors_User(locPosition, lastfallGruppe)

                        locResults.AnkerLasten.Clear()

                        For i As Integer = 0 To locInputData.AnkerAnzahl - 1

                            locResults.AnkerLasten.Add(locAnchorPower(i))

                        Next

                    End If

                End If
            Case 4
                ' A rope or chain hanger counts all four anchors as carrying only when an
                ' equalising rocker is present (AusgleichsWippe ≠ 0). Without one, only two of the
                ' four carry. Every other GehaengeTyp sets locTraverse and four carrying anchors.
                If locInputData.GehaengeTyp = TPA3.cInputData.enGehaengeTyp.SeilKette Then
                    If locInputData.AusgleichsWippe <> 0 Then

                        locTraverse = True
                    Else
                        locTraverse = False
                    End If

                Else

                    locTraverse = True

                End If

                If locTraverse Then

                    locResults.AnzahlTragAnker = 4

                Else
                    ' With two carrying anchors the equal-share branches below give each of the
                    ' four anchors half the load instead of a quarter. For locLast 12 and factor
                    ' 1, that is 6 per anchor rather than 3.
                    locResults.AnzahlTragAnker = 2
                End If


                If locInputData.AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenStirnseitig Or
                        locInputData.AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig Then

                    ' Wall layout with a central centroid: equal shares based on the
                    ' AnzahlTragAnker just chosen (4 or 2).
                    If el = True Then

                        Dim locAnchorPower As Single = 0.0
                        locAnchorPower = locLast / locResults.AnzahlTragAnker * locResults.Seilneigungsfaktor

                        locResults.AnkerLasten.Clear()

                        For i As Integer = 0 To locInputData.AnkerAnzahl - 1

                            locResults.AnkerLasten.Add(locAnchorPower)

                        Next
                    Else

                        Dim locAnchorPower(0 To 3) As Single
                        ' This path reports AnzahlTragAnker = 2 whatever locTraverse is. The four
                        ' forces come from CalculateAnchorPower_4Anchors_User declared in this
                        ' class, which reads Gesamtlast rather than the group's locLast.
                        locResults.AnzahlTragAnker = 2
                        locAnchorPower = CalculateAnchorPower_4Anchors_User(locPosition)


                        locResults.AnkerLasten.Clear()

                        For i As Integer = 0 To locInputData.AnkerAnzahl - 1

                            locResults.AnkerLasten.Add(locAnchorPower(i))

                        Next

                    End If
                Else

                    ' Floor arrangements split the load by AnkerSymetrie. A value not listed here
                    ' leaves AnkerLasten as it was before this call.
                    Select Case locInputData.AnkerSymetrie
                        Case TPA3.cInputData.enAnkerSymetrie.Voll


                            Dim locAnchorPower As Single = 0.0
                            ' Full symmetry: each of the four anchors gets locLast /
                            ' AnzahlTragAnker × Seilneigungsfaktor.
                            locAnchorPower = locLast / locResults.AnzahlTragAnker * locResults.Seilneigungsfaktor


                            locResults.AnkerLasten.Clear()

                            For i As Integer = 0 To locInputData.AnkerAnzahl - 1

                                locResults.AnkerLasten.Add(locAnchorPower)

                            Next

                        Case TPA3.cInputData.enAnkerSymetrie.Richtung_X


                            ' This is a lever rule along X between the centroid and anchors 0 and
                            ' 1: dIntervall(0) is the centroid's distance from anchor 0,
                            ' dIntervall(1) its distance from anchor 1. With the centroid at 600
                            ' and anchors at 300 and 1000, these are 300 and 400, summing to 700.
                            Dim dIntervall(0 To 1) As Single

                            '############## Berechnung der Intervalle in X-Richtung #####################################
                            dIntervall(0) = (locResults.Schwerpunkt.X - locInputData.AnkerLage(0).dX)
                            dIntervall(1) = (locInputData.AnkerLage(1).dX - locResults.Schwerpunkt.X)

                            ' A zero sum, when both anchors sit at the centroid's X, makes the
                            ' quotients below NaN or Infinity.
                            Dim dIntervallSum As Single = dIntervall(0) + dIntervall(1)

                            If locInputData.GehaengeTyp = cInputData.enGehaengeTyp.Traverse Or
                                locInputData.GehaengeTyp = cInputData.enGehaengeTyp.DoppelTraverse Then

                                ' Each side takes the share of the load given by the opposite
                                ' interval. With locLast 14, side 0 gets 14 × 400 / 700 = 8 and
                                ' side 1 gets 14 × 300 / 700 = 6, each times Seilneigungsfaktor.
                                Dim locAnchorPowerIntervall(0 To 1) As Single
                                '################## Berechnung pro Haken über das Momentengleichgewicht ############################
                                locAnchorPowerIntervall(0) = locLast * dIntervall(1) / dIntervallSum * locResults.Seilneigungsfaktor
                                locAnchorPowerIntervall(1) = locLast * dIntervall(0) / dIntervallSum * locResults.Seilneigungsfaktor
                                '#####################################################################################################################
                                '############ Übertrag der Kraftkomponente in Richtung der X-Achse ###################################################
                                locResults.AnkerLasten.Clear()

                                ' The list order 0, 1, 0, 1 gives side 0 to anchors 0 and 2 and
                                ' side 1 to anchors 1 and 3. This matches the corner order of the
                                ' square layouts, where 0 and 2 have the lower X. Each anchor
                                ' carries half its side, e.g. 4 and 3.
                                locResults.AnkerLasten.Add(locAnchorPowerIntervall(0) / 2)
                                locResults.AnkerLasten.Add(locAnchorPowerIntervall(1) / 2)
                                locResults.AnkerLasten.Add(locAnchorPowerIntervall(0) / 2)
                                locResults.AnkerLasten.Add(locAnchorPowerIntervall(1) / 2)


                            ElseIf locInputData.GehaengeTyp = cInputData.enGehaengeTyp.SeilKette Then

                                '########### Berechnung der Hakenhöhe ############################################################
                                Dim aHakenHoehe As Single = Calculate_HakenHoehe(locPosition)
                                ' For chain hangers the side farther from the centroid keeps the
                                ' input Seilneigungswinkel. The nearer side's angle is computed
                                ' from the plan distance between its anchor and the centroid,
                                ' taken over the hook height.
                                Dim pSeilnenigung(0 To 1) As Single
                                Dim pAnteilIntervall(0 To 1) As Single

                                ' Equal intervals take the Else branch, so in that case the angle
                                ' of side 0 is the one that gets computed.
                                If dIntervall(0) > dIntervall(1) Then
                                    'Punktwert := C / A

                                    pSeilnenigung(0) = locInputData.Seilneigungswinkel

                                    ' Example: d1 = 300 and a Y offset of 400 give a = 500. With
                                    ' hook height 1000 the angle is atan(0.5) ≈ 26.57° and the
                                    ' factor 1/cos ≈ 1.118.
                                    Dim a As Single = Math.Sqrt((dIntervall(1) ^ 2) + ((locResults.Schwerpunkt.Y - locInputData.AnkerLage(1).dY) ^ 2))

                                    pSeilnenigung(1) = Math.Atan(a / aHakenHoehe) * (180 / Math.PI)

                                    pAnteilIntervall(0) = locResults.Seilneigungsfaktor
                                    pAnteilIntervall(1) = 1 / Math.Cos(pSeilnenigung(1) * (Math.PI / 180))

                                Else
                                    'Punktwert := C / B

                                    Dim b As Single = Math.Sqrt((dIntervall(0) ^ 2) + ((locResults.Schwerpunkt.Y - locInputData.AnkerLage(0).dY) ^ 2))
                                    pSeilnenigung(0) = Math.Atan(b / aHakenHoehe) * (180 / Math.PI)

                                    pSeilnenigung(1) = locInputData.Seilneigungswinkel

                                    pAnteilIntervall(0) = 1 / Math.Cos(pSeilnenigung(0) * (Math.PI / 180))
                                    pAnteilIntervall(1) = locResults.Seilneigungsfaktor

                                End If

                                ' The lever split is the same as for the other hanger types, but
                                ' each side is scaled by its own rope factor instead of one common
                                ' Seilneigungsfaktor.
                                Dim locAnchorPowerIntervall(0 To 1) As Single
                                '################## Berechnung pro Haken über das Momentengleichgewicht ############################
                                locAnchorPowerIntervall(0) = locLast * dIntervall(1) / dIntervallSum * pAnteilIntervall(0)
                                locAnchorPowerIntervall(1) = locLast * dIntervall(0) / dIntervallSum * pAnteilIntervall(1)
                                '#####################################################################################################################
                                '############ Übertrag der Kraftkomponente in Richtung der X-Achse ###################################################
                                locResults.AnkerLasten.Clear()
                                ' With locTraverse two anchors share each side, so each gets half.
                                ' Without a rocker each anchor gets its full side value, in line
                                ' with AnzahlTragAnker = 2.
                                If locTraverse = True Then

                                    locResults.AnkerLasten.Add(locAnchorPowerIntervall(0) / 2)
                                    locResults.AnkerLasten.Add(locAnchorPowerIntervall(1) / 2)
                                    locResults.AnkerLasten.Add(locAnchorPowerIntervall(0) / 2)
                                    locResults.AnkerLasten.Add(locAnchorPowerIntervall(1) / 2)
                                Else


                                    locResults.AnkerLasten.Add(locAnchorPowerIntervall(0))
                                    locResults.AnkerLasten.Add(locAnchorPowerIntervall(1))
                                    locResults.AnkerLasten.Add(locAnchorPowerIntervall(0))
                                    locResults.AnkerLasten.Add(locAnchorPowerIntervall(1))

                                End If

                            End If

                        Case TPA3.cInputData.enAnkerSymetrie.Richtung_Y


                            ' This mirrors the X case along Y, with anchors 0 and 2 marking the
                            ' two sides. The list order 0, 0, 1, 1 gives side 0 to anchors 0 and 1
                            ' (lower Y) and side 1 to anchors 2 and 3.
                            Dim dIntervall(0 To 1) As Single

                            '############## Berechnung der Intervalle in Y-Richtung #####################################
                            dIntervall(0) = (locResults.Schwerpunkt.Y - locInputData.AnkerLage(0).dY)
                            dIntervall(1) = (locInputData.AnkerLage(2).dY - locResults.Schwerpunkt.Y)

                            Dim dIntervallSum As Single = dIntervall(0) + dIntervall(1)

                            If locInputData.GehaengeTyp = cInputData.enGehaengeTyp.Traverse Or
                                locInputData.GehaengeTyp = cInputData.enGehaengeTyp.DoppelTraverse Then

                                Dim locAnchorPowerIntervall(0 To 1) As Single
                                '################## Berechnung pro Haken über das Momentengleichgewicht ############################
                                locAnchorPowerIntervall(0) = locLast * dIntervall(1) / dIntervallSum * locResults.Seilneigungsfaktor
                                locAnchorPowerIntervall(1) = locLast * dIntervall(0) / dIntervallSum * locResults.Seilneigungsfaktor
                                '#####################################################################################################################
                                '############ Übertrag der Kraftkomponente in Richtung der Y-Achse ###################################################
                                locResults.AnkerLasten.Clear()

                                locResults.AnkerLasten.Add(locAnchorPowerIntervall(0) / 2)
                                locResults.AnkerLasten.Add(locAnchorPowerIntervall(0) / 2)
                                locResults.AnkerLasten.Add(locAnchorPowerIntervall(1) / 2)
                                locResults.AnkerLasten.Add(locAnchorPowerIntervall(1) / 2)


                            ElseIf locInputData.GehaengeTyp = cInputData.enGehaengeTyp.SeilKette Then

                                '########### Berechnung der Hakenhöhe ############################################################
                                Dim aHakenHoehe As Single = Calculate_HakenHoehe(locPosition)
                                Dim pSeilnenigung(0 To 1) As Single
                                Dim pAnteilIntervall(0 To 1) As Single

                                If dIntervall(0) > dIntervall(1) Then
                                    'Punktwert := C / A

                                    pSeilnenigung(0) = locInputData.Seilneigungswinkel

                                    ' The nearer-side rope here belongs to anchor 2, and its X
                                    ' offset from the centroid is the second plan component.
                                    Dim a As Single = Math.Sqrt((dIntervall(1) ^ 2) + ((locResults.Schwerpunkt.X - locInputData.AnkerLage(2).dX) ^ 2))

                                    pSeilnenigung(1) = Math.Atan(a / aHakenHoehe) * (180 / Math.PI)

                                    pAnteilIntervall(0) = locResults.Seilneigungsfaktor
                                    pAnteilIntervall(1) = 1 / Math.Cos(pSeilnenigung(1) * (Math.PI / 180))

                                Else
                                    'Punktwert := C / B

                                    Dim b As Single = Math.Sqrt((dIntervall(0) ^ 2) + ((locResults.Schwerpunkt.X - locInputData.AnkerLage(0).dX) ^ 2))
                                    pSeilnenigung(0) = Math.Atan(b / aHakenHoehe) * (180 / Math.PI)

                                    pSeilnenigung(1) = locInputData.Seilneigungswinkel

                                    pAnteilIntervall(0) = 1 / Math.Cos(pSeilnenigung(0) * (Math.PI / 180))
                                    pAnteilIntervall(1) = locResults.Seilneigungsfaktor

                                End If

                                Dim locAnchorPowerIntervall(0 To 1) As Single
                                '################## Berechnung pro Haken über das Momentengleichgewicht ############################
                                locAnchorPowerIntervall(0) = locLast * dIntervall(1) / dIntervallSum * pAnteilIntervall(0)
                                locAnchorPowerIntervall(1) = locLast * dIntervall(0) / dIntervallSum * pAnteilIntervall(1)
                                '#####################################################################################################################
                                '############ Übertrag der Kraftkomponente in Richtung der Y-Achse ###################################################
                                locResults.AnkerLasten.Clear()
                                If locTraverse = True Then

                                    locResults.AnkerLasten.Add(locAnchorPowerIntervall(0) / 2)
                                    locResults.AnkerLasten.Add(locAnchorPowerIntervall(0) / 2)
                                    locResults.AnkerLasten.Add(locAnchorPowerIntervall(1) / 2)
                                    locResults.AnkerLasten.Add(locAnchorPowerIntervall(1) / 2)
                                Else


                                    locResults.AnkerLasten.Add(locAnchorPowerIntervall(0))
                                    locResults.AnkerLasten.Add(locAnchorPowerIntervall(0))
                                    locResults.AnkerLasten.Add(locAnchorPowerIntervall(1))
                                    locResults.AnkerLasten.Add(locAnchorPowerIntervall(1))


                                End If

                            End If

                    End Select
                End If


        End Select

        ' Values are copied one by one into the group's own list. They therefore survive when
        ' AnkerLasten is cleared by a call for the other group.
        If lastfallGruppe = 0 Then
            locResults.AnkerLasten_Werk.Clear()
            For Each wert As Single In locResults.AnkerLasten
                locResults.AnkerLasten_Werk.Add(wert)
            Next


        ElseIf lastfallGruppe = 1 Then
            locResults.AnkerLasten_Baustelle.Clear()
            For Each wert As Single In locResults.AnkerLasten
                locResults.AnkerLasten_Baustelle.Add(wert)
            Next

        End If

    End Sub
    ''' <summary>
    ''' Places three anchors automatically. It returns False only when AnkerAnzahl is not 3 and True
    ''' in every other case. AnkerAnordnungsPrinzip sets the anchor height and the radius of the
    ''' circle the anchors sit on. SetAnchorPositions_3Anchors_Auto turns that radius and the start
    ''' angle into coordinates, which are then written into AnkerLage along with
    ''' AnkerAnordnungsRadius.
    ''' </summary>
    Private Function CalculateAnchorPositions_3Anchors_Auto(localPosition As cDataElement) As Boolean
        Dim locInputData As cInputData = localPosition.InputData

        If Not locInputData.AnkerAnzahl = 3 Then Return False

        Dim refe As Boolean = True
        '##################################################################################################################################
        '#############################################################################################################################
        Dim schwerPunkt As cPoint3D = CalculateCenterOfHeaviness(localPosition)
        Dim msUmrechnung As Single = 100.0

        Dim locDurchmesserAussen_mm As Single = locInputData.Geom_SchachtRund.DurchmesserAussen
        Dim locDurchmesserInnen_mm As Single = locInputData.Geom_SchachtRund.DurchmesserInnen

        ' Wall thickness in plan: an outside diameter of 1200 and an inside diameter of 1000 give
        ' 100.
        Dim locMauerStaerkeSeitl_mm As Single = (locDurchmesserAussen_mm - locDurchmesserInnen_mm) / 2

        Dim baseAnchorPositions() As cPoint3D = Nothing
        '#############################################################################################################################
        '###### Festlegung Horizontaler Basisabstand; Sprung entsprechend der Schachtgeometrie
        '#############################################################################################################################
        Dim basisRadius As Single = 0
        ' A start angle of 30 spaces the three anchors 120° apart, with anchor 0 pointing straight
        ' towards lower Y.
        Dim basisAngle As Single = 30
        Dim AnkerHoehe_mm As Single
        '#############################################################################################################################
        If locInputData.AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig Then
            ' Wall-side anchors sit at three quarters of BauteilDicke, inner-floor anchors at the
            ' lid thickness, and all others at height 0. BauteilDicke 1000 gives 750.
            AnkerHoehe_mm = 0.75 * locInputData.Geom_SchachtRund.BauteilDicke
        ElseIf locInputData.AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
            AnkerHoehe_mm = locInputData.Geom_SchachtRund.DeckelDicke
        Else
            AnkerHoehe_mm = 0
        End If
        '#############################################################################################################################
        '#############################################################################################################################
        Select Case locInputData.AnkerAnordnungsPrinzip
            ' Mid-wall circle: 1200 / 2 − 100 / 2 = 550.
            Case cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenStirnseitig
                '############## Eck - Ankeranordnung #############################################################################
                basisRadius = (locDurchmesserAussen_mm / 2) - (locMauerStaerkeSeitl_mm / 2)
            Case cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig

                ' Outer face circle, radius 600 for the example.
                basisRadius = locDurchmesserAussen_mm / 2

            Case cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen
                ' Inner floor: the radius is 0.6 times the centroid's smaller distance to the
                ' inner wall faces, taken in X and in Y. With centroid (600, 600), wall 100 and
                ' inner diameter 1000, that is min(500, 500) = 500, giving 300 on each axis, and
                ' the smaller of the two (300) is used.
                Dim dX As Single = 0.6 * Math.Abs(Math.Min(schwerPunkt.X - locMauerStaerkeSeitl_mm, (locMauerStaerkeSeitl_mm + locDurchmesserInnen_mm) - schwerPunkt.X))
                Dim dY As Single = 0.6 * Math.Abs(Math.Min(schwerPunkt.Y - locMauerStaerkeSeitl_mm, (locMauerStaerkeSeitl_mm + locDurchmesserInnen_mm) - schwerPunkt.Y))

                basisRadius = Math.Min(dX, dY)

            Case cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleAussen
                ' Outer floor: same rule, measured against the outer edges 0 and
                ' DurchmesserAussen. A centroid at 600 of 1200 gives 0.6 × 600 = 360.
                Dim dX As Single = 0.6 * Math.Abs(Math.Min(schwerPunkt.X, locDurchmesserAussen_mm - schwerPunkt.X))
                Dim dY As Single = 0.6 * Math.Abs(Math.Min(schwerPunkt.Y, locDurchmesserAussen_mm - schwerPunkt.Y))

                basisRadius = Math.Min(dX, dY)

        End Select
        '#############################################################################################################################
        baseAnchorPositions = SetAnchorPositions_3Anchors_Auto(localPosition, basisRadius, basisAngle, AnkerHoehe_mm)

        ' One AnkerLage entry is overwritten per index, so AnkerLage may hold at most the three
        ' points returned. A principle not listed above arrives here with basisRadius 0, which
        ' puts all anchors on the centroid.
        For i As Integer = 0 To locInputData.AnkerLage.Count - 1

            locInputData.AnkerLage(i)._dX = baseAnchorPositions(i).X
            locInputData.AnkerLage(i)._dY = baseAnchorPositions(i).Y
            locInputData.AnkerLage(i)._dZ = baseAnchorPositions(i).Z
            locInputData.AnkerLage(i).IsValid()

        Next

        localPosition.Results.AnkerAnordnungsRadius = basisRadius

        Return refe

    End Function
    ''' <summary>
    ''' Places four anchors on the corners of a square with half-side baseOffset at height dZ and
    ''' writes them into AnkerLage. Floor arrangements centre the square on DurchmesserAussen / 2 in
    ''' X and Y, and wall arrangements centre it on the centroid. Any other AnkerAnordnungsPrinzip
    ''' returns Nothing before AnkerLage is touched. The corner order is 0 (−, −), 1 (+, −), 2 (−,
    ''' +), 3 (+, +), which the load split in CalculateAnkerLasten_LastfallBedingt relies on.
    ''' </summary>
    Protected Overloads Function SetAnchorPositions_4Anchors_Auto(localPosition As cDataElement, baseOffset As Single, dZ As Single) As cPoint3D()

        Dim AnchorPositions(0 To 3) As cPoint3D

        AnchorPositions(0) = New cPoint3D(0, 0, 0)
        AnchorPositions(1) = New cPoint3D(0, 0, 0)
        AnchorPositions(2) = New cPoint3D(0, 0, 0)
        AnchorPositions(3) = New cPoint3D(0, 0, 0)

        Dim schwerPunkt As cPoint3D = CalculateCenterOfHeaviness(localPosition)

        Dim locInputData As cInputData = localPosition.InputData
        Dim tempPoint As cPoint3D = Nothing

        Dim locDurchmesserAussen_mm As Single = locInputData.Geom_SchachtRund.DurchmesserAussen
        Dim locDurchmesserInnen_mm As Single = locInputData.Geom_SchachtRund.DurchmesserInnen

        Select Case locInputData.AnkerAnordnungsPrinzip
            Case TPA3.cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen, TPA3.cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleAussen

                tempPoint = New cPoint3D(locDurchmesserAussen_mm / 2, locDurchmesserAussen_mm / 2, 0)

            Case TPA3.cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenStirnseitig, TPA3.cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig

                tempPoint = schwerPunkt

            Case Else
                Return Nothing

        End Select
        ' Example: centre (600, 600) with offset 388.9 puts the corners at 211.1 and 988.9 on each
        ' axis.
        AnchorPositions(0).X = tempPoint.X - baseOffset
        AnchorPositions(0).Y = tempPoint.Y - baseOffset
        AnchorPositions(1).X = tempPoint.X + baseOffset
        AnchorPositions(1).Y = AnchorPositions(0).Y
        AnchorPositions(2).X = AnchorPositions(0).X
        AnchorPositions(2).Y = tempPoint.Y + baseOffset
        AnchorPositions(3).X = AnchorPositions(1).X
        AnchorPositions(3).Y = AnchorPositions(2).Y

        For index As Integer = 0 To 3

            AnchorPositions(index).Z = dZ

        Next


        '##################################################################################################################################
        '#############################################################################################################################
        '##################################################################################################################################

        For i As Integer = 0 To locInputData.AnkerLage.Count - 1

            ' Each index of AnkerLage takes the corner of the same number, so AnkerLage may hold
            ' at most four entries. IsValid runs on each updated anchor.
            locInputData.AnkerLage(i)._dX = AnchorPositions(i).X
            locInputData.AnkerLage(i)._dY = AnchorPositions(i).Y
            locInputData.AnkerLage(i)._dZ = AnchorPositions(i).Z
            locInputData.AnkerLage(i).IsValid()

        Next

        Return AnchorPositions

    End Function
    ''' <summary>
    ''' Returns three points on a circle of radius baseRadius at height dZ and leaves AnkerLage
    ''' untouched; the caller writes them. The angles are 60 + baseAngle, 30 + baseAngle and
    ''' baseAngle. Each angle becomes an offset through one of two sin/cos forms, chosen by the
    ''' angle's range.
    ''' </summary>
    Private Function SetAnchorPositions_3Anchors_Auto(localPosition As cDataElement, baseRadius As Single, baseAngle As Single, dZ As Single) As cPoint3D()


        Dim AnchorPositions(0 To 2) As cPoint3D

        AnchorPositions(0) = New cPoint3D(0, 0, 0)
        AnchorPositions(1) = New cPoint3D(0, 0, 0)
        AnchorPositions(2) = New cPoint3D(0, 0, 0)

        Dim schwerPunkt As cPoint3D = CalculateCenterOfHeaviness(localPosition)

        Dim locInputData As cInputData = localPosition.InputData
        Dim tempPoint As cPoint3D = Nothing

        Dim locDurchmesserAussen_mm As Single = locInputData.Geom_SchachtRund.DurchmesserAussen
        Dim locDurchmesserInnen_mm As Single = locInputData.Geom_SchachtRund.DurchmesserInnen
        Select Case locInputData.AnkerAnordnungsPrinzip
            Case TPA3.cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen, TPA3.cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleAussen

                tempPoint = New cPoint3D(locDurchmesserAussen_mm / 2, locDurchmesserAussen_mm / 2, 0)

            Case TPA3.cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenStirnseitig, TPA3.cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig

                tempPoint = schwerPunkt

            Case Else
                tempPoint = schwerPunkt

        End Select

        Dim PosAngle_b1 As Single = 60 + baseAngle
        ' With baseAngle 30 this angle is 90, so the Else form applies. The offset is (r·sin 0,
        ' −r·cos 0) = (0, −r), putting anchor 0 directly below the centre in Y: centre (600, 600)
        ' and r 550 give (600, 50).
        If PosAngle_b1 < 90 Then

            AnchorPositions(0).X = tempPoint.X - baseRadius * Math.Cos(PosAngle_b1 * Math.PI / 180)
            AnchorPositions(0).Y = tempPoint.Y - baseRadius * Math.Sin(PosAngle_b1 * Math.PI / 180)
        Else

            PosAngle_b1 = PosAngle_b1 - 90
            AnchorPositions(0).X = tempPoint.X + baseRadius * Math.Sin(PosAngle_b1 * Math.PI / 180)
            AnchorPositions(0).Y = tempPoint.Y - baseRadius * Math.Cos(PosAngle_b1 * Math.PI / 180)


        End If


        ' With baseAngle 30 this angle is 60. The offset is (−r·sin 60, r·cos 60) = (−476.3, 275)
        ' for r 550, giving (123.7, 875). The Else form only applies to an angle of zero or less.
        Dim PosAngle_b2 As Single = 30 + baseAngle

        If PosAngle_b2 > 0 Then

            AnchorPositions(1).X = tempPoint.X - baseRadius * Math.Sin(PosAngle_b2 * Math.PI / 180)
            AnchorPositions(1).Y = tempPoint.Y + baseRadius * Math.Cos(PosAngle_b2 * Math.PI / 180)

        Else

            PosAngle_b2 = Math.Abs(PosAngle_b2)

            AnchorPositions(1).X = tempPoint.X + baseRadius * Math.Sin(PosAngle_b2 * Math.PI / 180)
            AnchorPositions(1).Y = tempPoint.Y + baseRadius * Math.Cos(PosAngle_b2 * Math.PI / 180)


        End If


        ' With baseAngle 30 the offset is (r·cos 30, r·sin 30) = (476.3, 275), giving (1076.3,
        ' 875). The three anchors therefore lie 120° apart on the circle.
        Dim PosAngle_b3 As Single = baseAngle

        If PosAngle_b3 > 0 Then

            AnchorPositions(2).X = tempPoint.X + baseRadius * Math.Cos(PosAngle_b3 * Math.PI / 180)
            AnchorPositions(2).Y = tempPoint.Y + baseRadius * Math.Sin(PosAngle_b3 * Math.PI / 180)


        Else
            PosAngle_b3 = Math.Abs(PosAngle_b3)

            AnchorPositions(2).X = tempPoint.X + baseRadius * Math.Cos(PosAngle_b3 * Math.PI / 180)
            AnchorPositions(2).Y = tempPoint.Y - baseRadius * Math.Sin(PosAngle_b3 * Math.PI / 180)


        End If

        For index As Integer = 0 To 2

            AnchorPositions(index).Z = dZ

        Next

        Return AnchorPositions

    End Function
    ''' <summary>
    ''' Returns False only when AnkerAnzahl is not 4, and True otherwise, even when
    ''' SetAnchorPositions_4Anchors_Auto returns Nothing. Here only the half-side of the square and
    ''' the anchor height are chosen from AnkerAnordnungsPrinzip. For a principle not listed below,
    ''' basisOffset stays 0. Placement and the write to AnkerLage both happen in
    ''' SetAnchorPositions_4Anchors_Auto.
    ''' </summary>
    Protected Overrides Function CalculateAnchorPositions_4Anchors_Auto(localPosition As cDataElement) As Boolean

        If Not localPosition.InputData.AnkerAnzahl = 4 Then Return False

        Dim refe As Boolean = True
        '##################################################################################################################################
        '#############################################################################################################################
        Dim locInputData As cInputData = localPosition.InputData
        Dim schwerPunkt As cPoint3D = CalculateCenterOfHeaviness(localPosition)
        Dim msUmrechnung As Single = 100.0

        Dim locDurchmesserAussen_mm As Single = locInputData.Geom_SchachtRund.DurchmesserAussen
        Dim locDurchmesserInnen_mm As Single = locInputData.Geom_SchachtRund.DurchmesserInnen

        Dim locMauerStaerkeSeitl_mm As Single = (locDurchmesserAussen_mm - locDurchmesserInnen_mm) / 2

        Dim baseAnchorPositions() As cPoint3D = Nothing
        '#############################################################################################################################
        '###### Festlegung Horizontaler Basisabstand; Sprung entsprechend der Schachtgeometrie
        '#############################################################################################################################
        Dim basisOffset As Single
        Dim AnkerHoehe_mm As Single
        '#############################################################################################################################
        If locInputData.AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig Then
            ' The height rule is the same as for three anchors: 0.75 × BauteilDicke for wall-side
            ' anchors, DeckelDicke for the inner floor, 0 otherwise.
            AnkerHoehe_mm = 0.75 * locInputData.Geom_SchachtRund.BauteilDicke
        ElseIf locInputData.AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
            AnkerHoehe_mm = locInputData.Geom_SchachtRund.DeckelDicke
        Else
            AnkerHoehe_mm = 0
        End If
        '#############################################################################################################################
        '#############################################################################################################################
        Select Case locInputData.AnkerAnordnungsPrinzip
            ' Wall arrangements use a half-side of r/√2, which puts the corners on a circle of
            ' radius r. That is the mid-wall circle (550 gives 388.9) or the outer face (600 gives
            ' 424.3).
            Case cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenStirnseitig
                basisOffset = Math.Sqrt(((locDurchmesserAussen_mm / 2 - locMauerStaerkeSeitl_mm / 2) ^ 2) / 2)
            Case cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig
                basisOffset = Math.Sqrt(((locDurchmesserAussen_mm / 2) ^ 2) / 2)
            Case cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen

                ' Inner floor: half of the centroid's smaller distance to the inner wall faces,
                ' e.g. 500 / 2 = 250, so the corners lie 353.6 from the centre.
                Dim dx As Single = Math.Abs(Math.Min(schwerPunkt.X - locMauerStaerkeSeitl_mm, (locMauerStaerkeSeitl_mm + locDurchmesserInnen_mm) - schwerPunkt.X)) / 2
                Dim dY As Single = Math.Abs(Math.Min(schwerPunkt.Y - locMauerStaerkeSeitl_mm, (locMauerStaerkeSeitl_mm + locDurchmesserInnen_mm) - schwerPunkt.Y)) / 2

                basisOffset = Math.Min(dx, dY)

            Case cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleAussen

                ' Outer floor: half of the smaller distance to the outer edges, e.g. 600 / 2 =
                ' 300.
                Dim dx As Single = Math.Abs(Math.Min(schwerPunkt.X, locDurchmesserAussen_mm - schwerPunkt.X)) / 2
                Dim dY As Single = Math.Abs(Math.Min(schwerPunkt.Y, locDurchmesserAussen_mm - schwerPunkt.Y)) / 2
                basisOffset = Math.Min(dx, dY)
        End Select
        '#############################################################################################################################


        baseAnchorPositions = SetAnchorPositions_4Anchors_Auto(localPosition, basisOffset, AnkerHoehe_mm)


        '#############################################################################################################################
        '#############################################################################################################################
        Return refe

    End Function
    ''' <summary>
    ''' Dispatches on the anchor count and passes on a False from either placement routine. Counts
    ''' other than 3 and 4 return True without moving anything.
    ''' </summary>
    Friend Overrides Function CalculateAnchorPositions_AutoMode(ByRef locPosition As cDataElement) As Boolean

        '##########################################################################
        '#-- Anordnung der Anschlagpunkte im AUTOMODE #--########################
        Select Case locPosition.InputData.AnkerAnzahl
            Case 3
                If CalculateAnchorPositions_3Anchors_Auto(locPosition) = False Then Return False
            Case 4
                If CalculateAnchorPositions_4Anchors_Auto(locPosition) = False Then Return False
        End Select

        Return True

    End Function
    ''' <summary>
    ''' Runs the same automatic placement as the auto mode and ignores the Boolean results, so user
    ''' mode also recomputes the positions and writes them into AnkerLage.
    ''' </summary>
    Friend Overrides Sub CalculateAnchorPositions_UserMode(ByRef locPosition As cDataElement)

        Select Case locPosition.InputData.AnkerAnzahl
            Case 3

                'etwas komplizierter: Ankeranordnungsfläche von Geometrie abhängig, wird im Automatikmode berechnet und im USERMODE ausgewertet
                CalculateAnchorPositions_3Anchors_Auto(locPosition)

            Case 4
                CalculateAnchorPositions_4Anchors_Auto(locPosition)
        End Select

    End Sub

    ''' <summary>
    ''' Writes Volumen, Gewicht and Schwerpunkt directly into locResults using one fixed layout. The
    ''' cavity is always shortened by DeckelDicke and sits on top of the lid, point loads are left
    ''' out, and X and Y are the circle centre.
    ''' </summary>
    Private Sub Calculate_Schacht_Rund_bcp(ByVal locPosition As cDataElement)
        '####################################################################################################
        '####################################################################################################
        '################## zylindrischer Schacht/Kasten ####################################################
        '###################################################################################################
        '###################################################################################################
        '###################################################################################################
        Dim locResults As cResults = locPosition.Results
        '###################################################################################################
        Dim msUmrechnung As Single = 100 '--> dm nach mm
        '###################################################################################################
        Dim locInputData As cInputData = locPosition.InputData
        '##################################################################################################
        Dim dickeBauteil_dm As Single
        Dim durchmesserInnen_dm As Single
        Dim durchmesserAussen_dm As Single
        Dim dickeDeckel_dm As Single
        '##################################################################################################
        With locInputData.Geom_SchachtRund

            dickeBauteil_dm = (.BauteilDicke / msUmrechnung)
            durchmesserInnen_dm = .DurchmesserInnen / msUmrechnung
            durchmesserAussen_dm = .DurchmesserAussen / msUmrechnung
            dickeDeckel_dm = .DeckelDicke / msUmrechnung

            '############### Berechnung Volumen ##################################################################
            Dim volumenAussen As Single
            Dim volumenInnen As Single
            '###################################################################################################
            volumenAussen = Math.PI * ((durchmesserAussen_dm / 2) ^ 2) * dickeBauteil_dm
            volumenInnen = Math.PI * ((durchmesserInnen_dm / 2) ^ 2) * (dickeBauteil_dm - dickeDeckel_dm)
            '#################################################################################################
            locResults.Volumen = (volumenAussen - volumenInnen)
            '#################################################################################################
            '################ BerechnungGewicht gesamt ###########################################################
            locResults.Gewicht = locResults.Volumen * locInputData.SpezGewicht
            '#################################################################################################
            '################ Berechnung Schwerpunktlage #########################################################
            locResults.Schwerpunkt.X = (durchmesserAussen_dm / 2) * msUmrechnung
            locResults.Schwerpunkt.Y = (durchmesserAussen_dm / 2) * msUmrechnung

            Dim schwerPunktMoment_Aussen As Single = volumenAussen * dickeBauteil_dm / 2
            Dim schwerPunktMoment_Innen As Single = volumenInnen * (dickeDeckel_dm + ((dickeBauteil_dm - dickeDeckel_dm) / 2))

            ' Z in input units: about 392 for the example numbers, the same as the bottom-lid case
            ' of CalculateCenterOfHeaviness.
            locResults.Schwerpunkt.Z = ((schwerPunktMoment_Aussen - schwerPunktMoment_Innen) / locResults.Volumen) * msUmrechnung
            '################ Berechnung Schalungsfläche #########################################################
            '#########################################################################################
        End With
        '###########################################################################################################

    End Sub
    ''' <summary>
    ''' Returns the centroid in input units (the working values times 100) and writes nothing to
    ''' Results. Z is the moment of the outer cylinder minus that of the cavity, divided by the net
    ''' volume, with the cavity placed according to DeckelModus. X and Y start at the circle centre
    ''' and move only when Punktlasten is not empty. In that case the self weight acting at the
    ''' centre is balanced against each load acting at its dX or dY.
    ''' </summary>
    Public Overrides Function CalculateCenterOfHeaviness(locPosition As cDataElement) As cPoint3D
        '####################################################################################################
        '####################################################################################################
        '################## zylindrischer Schacht/Kasten ####################################################
        '###################################################################################################
        '###################################################################################################
        '###################################################################################################
        Dim msUmrechnung As Single = 100 '--> dm nach mm
        '#################################################################################
        Dim locInputData As cInputData = locPosition.InputData
        '##################################################################################################
        Dim locDickeBauteil_dm As Single
        Dim locDurchmesserInnen_dm As Single
        Dim locDurchmesserAussen_dm As Single
        Dim locDickeDeckel_dm As Single


        With locInputData.Geom_SchachtRund

            locDickeBauteil_dm = (.BauteilDicke / msUmrechnung)
            locDurchmesserInnen_dm = .DurchmesserInnen / msUmrechnung
            locDurchmesserAussen_dm = .DurchmesserAussen / msUmrechnung
            locDickeDeckel_dm = .DeckelDicke / msUmrechnung

        End With

        ' Without a lid the lid thickness is treated as 0, so the cavity spans the full height.
        If locInputData.Geom_SchachtRund.DeckelModus = cInputData.enDeckelModus.Kein Then
            locDickeDeckel_dm = 0
        End If


        '############### Berechnung Volumen ##################################################################
        Dim locVolumen_Aussen As Single
        Dim locVolumen_Innen As Single

        locVolumen_Aussen = Math.PI * ((locDurchmesserAussen_dm / 2) ^ 2) * locDickeBauteil_dm
        ' The volumes are the same as in Calculate: 1130.97 − 667.59 = 463.38 for the example with
        ' a lid.
        locVolumen_Innen = Math.PI * ((locDurchmesserInnen_dm / 2) ^ 2) * (locDickeBauteil_dm - locDickeDeckel_dm)


        Dim locVolumen As Single = locVolumen_Aussen - locVolumen_Innen

        '################ BerechnungGewicht gesamt ###########################################################
        Dim locGewicht As Single
        locGewicht = locVolumen * locInputData.SpezGewicht
        '############################################################################################################
        '################ Berechnung Schwerpunktlage #########################################################
        Dim schwerPunkt As New cPoint3D(locDurchmesserAussen_dm / 2, locDurchmesserAussen_dm / 2, 0)
        '############ Berechnung der Höhen-Geometrie ####################################################
        Dim schwerPunktMoment_Aussen As Single = locVolumen_Aussen * locDickeBauteil_dm / 2
        ' The outer moment is taken about the bottom: 1130.97 × 5 ≈ 5654.87.
        Dim schwerPunktMoment_Innen As Single

        ' Lid at the bottom: the cavity sits on the lid with its centroid at 1.5 + 8.5 / 2 = 5.75,
        ' so its moment is 3838.64. Z = (5654.87 − 3838.64) / 463.38 ≈ 3.92, returned as 392.
        If locInputData.Geom_SchachtRund.DeckelModus = cInputData.enDeckelModus.Unten Then
            schwerPunktMoment_Innen = locVolumen_Innen * (locDickeDeckel_dm + ((locDickeBauteil_dm - locDickeDeckel_dm) / 2))
        ElseIf locInputData.Geom_SchachtRund.DeckelModus = cInputData.enDeckelModus.Oben Then
            ' Lid on top: the cavity runs from 0 to 8.5 with its centroid at 4.25, giving a moment
            ' of 2837.26. Z ≈ 6.08, returned as 608.
            schwerPunktMoment_Innen = locVolumen_Innen * ((locDickeBauteil_dm - locDickeDeckel_dm) / 2)

        Else
            ' No lid: the cavity is centred at half height, like the outer cylinder, so Z is
            ' exactly half of BauteilDicke: 5, returned as 500.
            schwerPunktMoment_Innen = locVolumen_Innen * (locDickeBauteil_dm / 2)

        End If

        schwerPunkt.Z = (schwerPunktMoment_Aussen - schwerPunktMoment_Innen) / locVolumen
        '################ Berechnung Schwerpunktlage #########################################################
        'Entweder innen oder aussen; aussen = innen = Zylindermittelpunkt
        '#########################################################################################
        If locInputData.Geom_SchachtRund.Punktlasten.Count > 0 Then

            ' The self weight acts at the circle centre, so its moment about X = 0 is 11.58 × 6 =
            ' 69.48 for diameter 12 and weight 11.58.
            Dim schwerPunktMoment As Single = locGewicht * (locDurchmesserAussen_dm / 2)
            Dim schwerPunktLast As Single = locGewicht

            'Berechnung der Schwerpunktlage mit Punktlasten; Drehpunkt links

            Dim schwerPunktMomentLast As Single = 0
            For Each locElement As cPointLoad In locInputData.Geom_SchachtRund.Punktlasten
                ' Each load's dX is brought into working units before the moment is taken: a load
                ' of 2 at dX 1200 gives 2 × 12 = 24.
                schwerPunktMomentLast += locElement.Belastung * locElement.dX / msUmrechnung
            Next

            ' Self weight and loads together form the denominator: X = (69.48 + 24) / (11.58 + 2)
            ' ≈ 6.884, returned as 688.4.
            Dim schwerPunktLastLast As Single = 0
            For Each locElement As cPointLoad In locInputData.Geom_SchachtRund.Punktlasten
                schwerPunktLastLast += locElement.Belastung
            Next

            schwerPunkt.X = (schwerPunktMoment + schwerPunktMomentLast) / (schwerPunktLast + schwerPunktLastLast)
            '############################################################################################################
            '############################################################################################################

            'Berechnung der Schwerpunktlage mit Punktlasten; Drehpunkt unten

            Dim schwerPunktMoment_y As Single = locGewicht * (locDurchmesserAussen_dm / 2)

            Dim schwerPunktMomentLast_y As Single = 0
            For Each locElement As cPointLoad In locInputData.Geom_SchachtRund.Punktlasten
                ' The same rule applies to Y using each load's dY. A load at dY 600 leaves Y at
                ' (69.48 + 12) / 13.58 = 6.0, returned as 600.
                schwerPunktMomentLast_y += locElement.Belastung * locElement.dY / msUmrechnung
            Next


            schwerPunkt.Y = (schwerPunktMoment_y + schwerPunktMomentLast_y) / (schwerPunktLast + schwerPunktLastLast)

        End If
        ' All three coordinates are converted back to input units here, including when there are
        ' no point loads.
        schwerPunkt.X *= msUmrechnung
        schwerPunkt.Y *= msUmrechnung
        schwerPunkt.Z *= msUmrechnung


        Return schwerPunkt

    End Function
    ''' <summary>
    ''' Builds four points whose Y values are symmetric about the centroid: 0 and 1 lie below it and
    ''' 2 and 3 above it, each by baseOffset_Y. X stays 0, and the caller copies only Y.
    ''' </summary>
    Private Function SetAnchorPositions_4Anchors_User_SymetrieX(schwerpunkt As cPoint3D, baseOffset_Y As Single) As System.Drawing.PointF()

        Dim AnchorPositions(0 To 3) As System.Drawing.PointF

        AnchorPositions(0) = New System.Drawing.PointF(0, 0)
        AnchorPositions(1) = New System.Drawing.PointF(0, 0)
        AnchorPositions(2) = New System.Drawing.PointF(0, 0)
        AnchorPositions(3) = New System.Drawing.PointF(0, 0)

        AnchorPositions(0).Y = schwerpunkt.Y - baseOffset_Y
        AnchorPositions(1).Y = AnchorPositions(0).Y
        AnchorPositions(2).Y = schwerpunkt.Y + baseOffset_Y
        AnchorPositions(3).Y = AnchorPositions(2).Y

        Return AnchorPositions

    End Function
    ''' <summary>
    ''' Builds four points whose X values are symmetric about the centroid: 0 and 2 lie to the left
    ''' and 1 and 3 to the right, each by baseOffset_X. Y stays 0, and the caller copies only X.
    ''' </summary>
    Private Function SetAnchorPositions_4Anchors_User_SymetrieY(schwerpunkt As cPoint3D, baseOffset_X As Single) As System.Drawing.PointF()

        Dim AnchorPositions(0 To 3) As System.Drawing.PointF

        AnchorPositions(0) = New System.Drawing.PointF(0, 0)
        AnchorPositions(1) = New System.Drawing.PointF(0, 0)
        AnchorPositions(2) = New System.Drawing.PointF(0, 0)
        AnchorPositions(3) = New System.Drawing.PointF(0, 0)

        AnchorPositions(0).X = schwerpunkt.X - baseOffset_X
        AnchorPositions(1).X = schwerpunkt.X + baseOffset_X
        AnchorPositions(2).X = AnchorPositions(0).X
        AnchorPositions(3).X = AnchorPositions(1).X

        Return AnchorPositions

    End Function
    ''' <summary>
    ''' Re-centres user-placed anchors after the geometry or point loads change, but only for round
    ''' shafts. Wall arrangements are recomputed automatically, and for the wall-side case the
    ''' previous height of anchor 0 is restored on every anchor. Four floor anchors keep their
    ''' spread but are moved to sit symmetrically about the new centroid according to AnkerSymetrie.
    ''' Three floor anchors are left where they are.
    ''' </summary>
    Friend Sub UpdateAnchorPositions_UserMode(localPosition As cDataElement)

        Dim tempInputData As cInputData = localPosition.InputData
        If tempInputData.ElementTyp <> cInputData.enElementTyp.SchachtKasten_Rund Then Return

        Dim locSchwerPunkt As cPoint3D = CalculateCenterOfHeaviness(localPosition)

        If tempInputData.AnkerAnzahl = 3 Then

            Select Case tempInputData.AnkerAnordnungsPrinzip

                Case cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenStirnseitig

                    CalculateAnchorPositions_3Anchors_Auto(localPosition)

                Case cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig

                    ' The height is captured before the automatic placement overwrites _dZ with
                    ' 0.75 × BauteilDicke, and is then written back to all anchors.
                    Dim altOffsetHeigth As Single = tempInputData.AnkerLage(0)._dZ

                    CalculateAnchorPositions_3Anchors_Auto(localPosition)

                    For i As Integer = 0 To tempInputData.AnkerLage.Count - 1
                        tempInputData.AnkerLage(i)._dZ = altOffsetHeigth
                        tempInputData.AnkerLage(i).IsValid()
                    Next

                Case cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen


                Case cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleAussen


            End Select

        ElseIf tempInputData.AnkerAnzahl = 4 Then

            Select Case tempInputData.AnkerAnordnungsPrinzip

                Case cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenStirnseitig

                    CalculateAnchorPositions_4Anchors_Auto(localPosition)

                Case cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig

                    Dim altOffsetHeigth As Single = tempInputData.AnkerLage(0)._dZ

                    CalculateAnchorPositions_4Anchors_Auto(localPosition)

                    For i As Integer = 0 To tempInputData.AnkerLage.Count - 1
                        tempInputData.AnkerLage(i)._dZ = altOffsetHeigth
                        tempInputData.AnkerLage(i).IsValid()
                    Next

                Case cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen, cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleAussen

                    Select Case tempInputData.AnkerSymetrie

                        Case cInputData.enAnkerSymetrie.Voll
                            ' Full symmetry: each half-spread is the smaller current distance of
                            ' the paired anchors from the centroid. With centroid X 600 and
                            ' anchors at 350 and 900 that is 250, so the anchors move to 350 and
                            ' 850. Z stays as it is.
                            Dim baseOffset_X As Single = Math.Min(Math.Abs(locSchwerPunkt.X - tempInputData.AnkerLage(0).dX), Math.Abs(locSchwerPunkt.X - tempInputData.AnkerLage(1).dX))
                            Dim baseOffset_Y As Single = Math.Min(Math.Abs(locSchwerPunkt.Y - tempInputData.AnkerLage(0).dY), Math.Abs(locSchwerPunkt.Y - tempInputData.AnkerLage(2).dY))

                            '########################### Temporäre Änderung 13.11.2017
                            Dim AnchorPositions(0 To 3) As System.Drawing.PointF

                            AnchorPositions(0) = New System.Drawing.PointF(0, 0)
                            AnchorPositions(1) = New System.Drawing.PointF(0, 0)
                            AnchorPositions(2) = New System.Drawing.PointF(0, 0)
                            AnchorPositions(3) = New System.Drawing.PointF(0, 0)

                            AnchorPositions(0).X = locSchwerPunkt.X - baseOffset_X
                            AnchorPositions(0).Y = locSchwerPunkt.Y - baseOffset_Y
                            AnchorPositions(1).X = locSchwerPunkt.X + baseOffset_X
                            AnchorPositions(1).Y = AnchorPositions(0).Y
                            AnchorPositions(2).X = AnchorPositions(0).X
                            AnchorPositions(2).Y = locSchwerPunkt.Y + baseOffset_Y
                            AnchorPositions(3).X = AnchorPositions(1).X
                            AnchorPositions(3).Y = AnchorPositions(2).Y

                            ' X and Y are written into AnkerLage in corner order, so AnkerLage may
                            ' hold at most four entries.
                            For i As Integer = 0 To tempInputData.AnkerLage.Count - 1
                                tempInputData.AnkerLage(i)._dX = AnchorPositions(i).X
                                tempInputData.AnkerLage(i)._dY = AnchorPositions(i).Y
                                tempInputData.AnkerLage(i).IsValid()
                            Next

                            '################################################################################



                        Case cInputData.enAnkerSymetrie.Richtung_X
                            ' Only the Y spread is re-centred on the centroid; the X positions
                            ' chosen by the user stay.
                            Dim baseOffset_Y As Single = Math.Min(Math.Abs(locSchwerPunkt.Y - tempInputData.AnkerLage(0).dY), Math.Abs(locSchwerPunkt.Y - tempInputData.AnkerLage(2).dY))
                            Dim AnchorPositions() As System.Drawing.PointF = SetAnchorPositions_4Anchors_User_SymetrieX(locSchwerPunkt, baseOffset_Y)

                            For i As Integer = 0 To tempInputData.AnkerLage.Count - 1
                                tempInputData.AnkerLage(i)._dY = AnchorPositions(i).Y
                                tempInputData.AnkerLage(i).IsValid()
                            Next

                        Case cInputData.enAnkerSymetrie.Richtung_Y
                            ' Only the X spread is re-centred; the Y positions chosen by the user
                            ' stay.
                            Dim baseOffset_X As Single = Math.Min(Math.Abs(locSchwerPunkt.X - tempInputData.AnkerLage(0).dX), Math.Abs(locSchwerPunkt.X - tempInputData.AnkerLage(1).dX))
                            Dim AnchorPositions() As System.Drawing.PointF = SetAnchorPositions_4Anchors_User_SymetrieY(locSchwerPunkt, baseOffset_X)

                            For i As Integer = 0 To tempInputData.AnkerLage.Count - 1
                                tempInputData.AnkerLage(i)._dX = AnchorPositions(i).X
                                tempInputData.AnkerLage(i).IsValid()
                            Next

                        ' Any other symmetry value moves nothing and only runs IsValid on each
                        ' anchor.
                        Case Else
                            For i As Integer = 0 To tempInputData.AnkerLage.Count - 1
                                tempInputData.AnkerLage(i).IsValid()
                            Next

                    End Select
            End Select
        End If
    End Sub

End Class
