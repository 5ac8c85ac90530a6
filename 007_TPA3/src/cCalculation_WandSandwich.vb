Imports System.Math

''' <summary>
''' Stellt die verfügbaren Berechnungsroutinen für die Wand_Sandwich zur Verfügung. 
''' </summary>
Public Class cCalculation_WandSandwich : Inherits cCalculationBase


    ''' <summary>
    ''' Berechnet die Ankerpostionen automatisch unter Berücksichtigung der Systemabmessungen (Länge / Breite )
    ''' </summary>
    ''' <param name="localPosition"></param>
    ''' <returns>
    ''' true: Berechnung wurde erfolgreich durchgeführt. Neue Ankerpositionen vorhanden
    ''' false: Berechnung konnte nicht erfolgreich durchgeführt werden.
    ''' </returns>
    ''' <remarks>
    ''' In dieser Funktion wird dazu zunächst der Schwer punkt dieses Elements berechnet. Der Abstand der Anker
    ''' orientiert sich an diesem Schwerpunkt.
    ''' </remarks>
    Private Function CalculateAnchorPositions_2Anchors_Auto(localPosition As cDataElement) As Boolean

        If localPosition.InputData.AnkerAnzahl <> 2 Then Return False

        Dim b As Boolean = True

        'Schwerpunkt berechenen, der dann als Bezugspunkt herangezogen wird.
        '###################################################################
        Dim schwerpunkt As cPoint3D = CalculateCenterOfHeaviness(localPosition)

        Dim results As cResults = localPosition.Results
        Dim inputData As cInputData = localPosition.InputData
        'Eingabewerte holen

        'Einen Abstand zur Position der Anker bestimmen zum Schwerpunkt. Es wird der Minimale abstand herangezogen,
        'um asymetrien abzubilden, bzw. abzufangen.
        'Für jeden Anker wird der halbe Abstand (zum Rand) als BaseOffset herangezogen.
        Dim baseOffset_X As Single
        ' Half the distance from the centre of gravity to the left and right edge of layer 0.
        ' Example: NullOffset_X 0, length 600, centre at 250 gives 125 and 175. The smaller value,
        ' 125, puts the anchors at 125 and 375.
        Dim dL As Single = (schwerpunkt.X - inputData.Geom_WandSandwich.WandSchichten(0).NullOffset_X) / 2
        Dim dR As Single = (inputData.Geom_WandSandwich.WandSchichten(0).NullOffset_X + inputData.Geom_WandSandwich.WandSchichten(0).BauteilLaenge - schwerpunkt.X) / 2

        ' A centre of gravity outside layer 0 makes one half-distance negative. The offset then
        ' falls back to a fixed 100.
        If dL < 0 Or dR < 0 Then
            baseOffset_X = 100
        Else
            baseOffset_X = Min(dL, dR)
        End If

        Dim pointF_Array() As PointF = Nothing

        pointF_Array = SetAnchorPositions_2Anchors_Auto(schwerpunkt, baseOffset_X, localPosition.InputData.Geom_WandSandwich)

        'Werte übergeben
        For j = 0 To inputData.AnkerAnzahl - 1
            ' pointF_Array has exactly two entries. The AnkerAnzahl = 2 check at the top keeps
            ' this loop inside it.
            inputData.AnkerLage(j)._dX = pointF_Array(j).X
            inputData.AnkerLage(j)._dY = pointF_Array(j).Y
            inputData.AnkerLage(j).IsValid()
        Next

        results = Nothing
        Return b
    End Function

    ''' <summary>
    ''' startet die Berechnung der Ankerpositionen im automatischen Berechnungsmodus
    ''' </summary>
    ''' <param name="locPosition"></param>
    ''' <remarks>
    ''' Die Berechnung der Ankerpositionen basiert immer auf einer vor-Berechnung des Schwerpunktes (analog Detailberechnung)
    ''' danach errechnen sich die Ankerpositionen aus diesem Schwerpunkt. Der Abstand der Anker ist dann immer gleich groß,
    ''' wobei hier zu beachten ist, dass die jeweils kleinsten Abstände herangezogen werden.
    ''' </remarks>
    Friend Function CalculateAnchorPositions_AutoMode(ByRef locPosition As cDataElement) As Boolean

        Select Case locPosition.InputData.AnkerAnzahl
            Case 2
                ' Anchor counts other than 2 leave the positions unchanged and still return True.
                If CalculateAnchorPositions_2Anchors_Auto(locPosition) = False Then Return False
            Case Else

        End Select

        Return True
    End Function

    ''' <summary>
    ''' startet die Berechnung der Ankerpositionen bei gewaehlter User-Mode
    ''' </summary>
    ''' <param name="locPosition"></param>
    Friend Sub CalculateAnchorPositions_UserMode(ByRef locPosition As cDataElement)

        Select Case locPosition.InputData.AnkerAnzahl
            Case 2
                ' The result is ignored. A failed placement leaves the previous positions.
                CalculateAnchorPositions_2Anchors_Auto(locPosition)
            Case Else

        End Select

    End Sub

    Private Function SetAnchorPositions_2Anchors_Auto(schwerpunkt As cPoint3D, baseOffset_X As Single, geometrie As cGeometrie_WandSandwich) As PointF()
        Dim arr(1) As PointF
        arr(0) = New PointF(0, 0)
        arr(1) = New PointF(0, 0)

        'Ankerposition Anker 1
        arr(0).X = schwerpunkt.X - geometrie.WandSchichten(0).NullOffset_X - baseOffset_X
        arr(0).Y = 0

        'Ankerposition Anker 2
        arr(1).X = schwerpunkt.X - geometrie.WandSchichten(0).NullOffset_X + baseOffset_X
        arr(1).Y = arr(0).Y

        Return arr
    End Function

    ''' <summary>
    ''' Durchführen der Berechnung für aktive Eingabedaten
    ''' </summary>
    ''' <param name="locPosition"></param>
    ''' <remarks></remarks>
    Friend Sub Calculate(ByRef locPosition As cDataElement)
        Dim results As cResults = locPosition.Results            'Ausgabedaten
        Dim MM_zu_CM As Single = 100.0
        Dim inputData As cInputData = locPosition.InputData      'Eingabedaten

        'Volumen und Gewicht durchrechnen (Unterhalb von MM bleibt ungerechnet zur realistischeren
        '                                  Darstellung)
        '######################################################
        'Volumen
        Dim lw_vol_c As New List(Of Single)
        'Gewicht
        Dim lw_wt_c As New List(Of Single)

        Dim L As Single = 0
        Dim b As Single = 0
        Dim d As Single = 0
        Dim summeVol As Single
        Dim summeWt As Single
        Dim vbf As Single
        Dim gbf As Single

        With locPosition.Results
            For Each locWand As cWall In inputData.Geom_WandSandwich.WandSchichten
                L = locWand.BauteilLaenge
                b = locWand.BauteilBreite
                d = locWand.BauteilDicke

                ' Each dimension is divided by 100. Example: 600 x 300 x 20 gives 6 * 3 * 0.2 =
                ' 3.6.
                vbf = L / MM_zu_CM * b / MM_zu_CM * d / MM_zu_CM

                gbf = vbf * locWand.SpezGewicht

                'Punktlasten der Schicht dem Gewicht zurechnen
                For Each punktlast As cPointLoad In locWand.Punktlasten
                    ' Point loads raise the weight but not the volume.
                    gbf += punktlast.Belastung
                Next

                'Aussparungen von Volumen und Gewicht abziehen
                If locWand.Aussparungen.Count > 0 Then
                    For k = 0 To locWand.Aussparungen.Count - 1
                        Dim item As cOpening = locWand.Aussparungen(k)
                        ' An opening is cut through the full thickness of its layer.
                        Dim volAussparung As Single = (item.Laenge / MM_zu_CM) * (item.Breite / MM_zu_CM) * (d / MM_zu_CM)
                        vbf -= volAussparung

                        'Gewicht wird um Aussparung reduziert
                        Dim gewicht As Single = volAussparung * locWand.SpezGewicht
                        gbf -= gewicht
                    Next
                End If

                lw_vol_c.Add(vbf)
                lw_wt_c.Add(gbf)
            Next

            For i = 0 To lw_vol_c.Count - 1
                summeVol += lw_vol_c.Item(i)
            Next

            .Volumen = summeVol

            For i = 0 To lw_wt_c.Count - 1
                summeWt += lw_wt_c.Item(i)
            Next

            .Gewicht = summeWt
        End With

        'Schwerpunkt berechnen
        '#####################
        results.Schwerpunkt = CalculateCenterOfHeaviness(locPosition)


        'Anzahl der Anker anpassen, falls erforderlich, Geometrie übernehmen
        '###################################################################
        For Each a As cAnchor In locPosition.InputData.AnkerLage
            a.IsValid()
        Next

        'Bestimmung der Lasten
        '#####################
        'Lastanteile
        Dim GesLast As Single = 0                       'Gesamtlast für die gesamte Berechnung
        Dim GesLastW_AB As Single = 0                   'Gesamtlast Werkseitiges Abheben
        Dim GesLastW_TR As Single = 0                   'Gesamtlast Werkseitiger Transport
        Dim GesLastB As Single = 0                      'Gesamtlast Baustelle


        'LastFallGruppe Werk
        'Die Lastannahmen werden in den Results gespeichert.
        '#########################################################################################################
        If inputData.LastfallGruppe_Werk = True Then

            Dim ersteSchicht As cWall = inputData.Geom_WandSandwich.WandSchichten(0)
            ' Formwork area comes from layer 0 only, minus its openings. Example: 600 x 300 gives
            ' 18, an opening of 100 x 100 leaves 17, and Value_2kN then gives 34.
            Dim sQm As Single = ersteSchicht.BauteilLaenge / MM_zu_CM * ersteSchicht.BauteilBreite / MM_zu_CM
            For Each item As cOpening In inputData.Geom_WandSandwich.WandSchichten(0).Aussparungen
                Dim flaecheAussparung As Single = item.Laenge / MM_zu_CM * item.Breite / MM_zu_CM
                sQm -= flaecheAussparung
            Next

            Dim SchalungsLast As Single = 0
            Dim GewichtsLast As Single = 0

            ' No Case Else. An unlisted option leaves GewichtsLast at 0.
            Select Case inputData.Schalungshaftung
                Case cInputData.enSchalungshaftung.Value_1kN
                    SchalungsLast = 1
                    GewichtsLast = SchalungsLast * sQm

                Case cInputData.enSchalungshaftung.Value_2kN
                    SchalungsLast = 2
                    GewichtsLast = SchalungsLast * sQm

                Case cInputData.enSchalungshaftung.Value_3kN
                    SchalungsLast = 3
                    GewichtsLast = SchalungsLast * sQm

                ' The factor variants use results.Gewicht, so the weight sum above must run first.
                Case cInputData.enSchalungshaftung.Faktor_2
                    GewichtsLast = 2 * results.Gewicht

                Case cInputData.enSchalungshaftung.Faktor_3
                    GewichtsLast = 3 * results.Gewicht

                Case cInputData.enSchalungshaftung.Faktor_4
                    GewichtsLast = 4 * results.Gewicht

                Case cInputData.enSchalungshaftung.Keine
                    GewichtsLast = 0

            End Select

            results.Schalungsflaeche = sQm

            'Schalungshaftung (Schalungshaftungslast) im Hintergrund speichern für Auswertung.
            results.Schalungshaftung = GewichtsLast

            'Abheben in Bezug auf die Schalungshaftungskraft
            If inputData.AnkerVerwendung = cInputData.enAnkerVerwendung.Aufstellanker Then
                ' With Aufstellanker the lifting load is halved, otherwise the full weight plus
                ' adhesion applies.
                GesLastW_AB = (results.Gewicht + results.Schalungshaftung) / 2
            Else
                GesLastW_AB = results.Gewicht + results.Schalungshaftung
            End If

            'Transport
            GesLastW_TR = results.Gewicht * inputData.Stossfaktor_Werk
        End If

        'LastFallGruppe Baustelle
        'siehe oben (Werkseitig)
        If inputData.LastfallGruppe_Baustelle = True Then GesLastB = results.Gewicht * inputData.Stossfaktor_Baustelle


        'Vergleich der Werte um die Gesammtlast (vorher muss eine Zuordnung erfolgt sein:
        'bei Eingabe -> GesLast Baustelle = 0 oder GesLast Werk = 0; im anderen Fall beides 
        'größer Null.
        GesLast = Max(GesLastW_AB, GesLastW_TR)
        ' Load groups that are switched off keep 0 and so drop out of the maximum.
        GesLast = Max(GesLast, GesLastB)


        'Berechnung/Ermittlung des Seilneigungsfaktors
        'Aktuell nur für Stahlketten (1 Ast = 1/Cos (alpha))
        '###################################################
        If inputData.GehaengeTyp = cInputData.enGehaengeTyp.SeilKette Then
            ' The angle is entered in degrees. Example: 30° gives 1.1547 and 60° gives 2. Near 90°
            ' the factor grows without bound.
            results.Seilneigungsfaktor = 1 / Cos(inputData.Seilneigungswinkel * (Math.PI / 180))
        Else
            results.Seilneigungsfaktor = 1
        End If


        ' ################################################################################################################
        'Werte übergeben
        results.Gesamtlast_WerkAbheben = GesLastW_AB               'Übergabe an die Results
        results.Gesamtlast_WerkTransport = GesLastW_TR
        results.Gesamtlast_Baustelle = GesLastB
        ' CalculateAnkerLasten_LastfallBedingt reads these totals from Results, so they are
        ' assigned before CalculateAnkerLasten is called.
        results.Gesamtlast = GesLast                               'für die Gesamte Berechnung relevante Last

        'Ankerlasten berechnen
        CalculateAnkerLasten(locPosition)

        results = Nothing
    End Sub

    ''' <summary>
    ''' Berechnung der Ankerlast (Vertikal);
    ''' </summary>
    ''' <param name="locPosition"></param>
    ''' <param name="lastfallGruppe"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub CalculateAnkerLasten_LastfallBedingt(ByRef locPosition As cDataElement, ByVal lastfallGruppe As Integer)

        'Variablen
        Dim R As cResults = locPosition.Results
        Dim I As cInputData = locPosition.InputData

        'Gesamtlast je Lastfallgruppe bestimmen
        Dim GesLast As Single = R.Gesamtlast
        ' Group 0 uses the larger of factory lifting and transport, and group 1 the site load. Any
        ' other value keeps the overall Gesamtlast.
        Select Case lastfallGruppe
            Case 0
                GesLast = Max(R.Gesamtlast_WerkAbheben, R.Gesamtlast_WerkTransport)
            Case 1
                GesLast = R.Gesamtlast_Baustelle
        End Select

        Dim berechnet As Boolean = False

        'Berechnung der Ankerlast(en)
        '############################
        Select Case I.AnkerAnzahl
            Case 2
                If I.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.automatisch Or (I.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.manuell AndAlso I.AnkerSymetrie = cInputData.enAnkerSymetrie.Voll) Then
                    'Symetrische Anordnung: Last wird gleichmäßig auf beide Anker verteilt
                    berechnet = True
                    Dim locAnkerLast As Single = 0
                    R.AnzahlTragAnker = 2
                    ' Example: GesLast 40 and 30° give 40 / 2 * 1.1547 = 23.09 per anchor.
                    locAnkerLast = GesLast / R.AnzahlTragAnker * R.Seilneigungsfaktor
                    R.AnkerLasten.Clear()
                    For j = 0 To I.AnkerAnzahl - 1
                        R.AnkerLasten.Add(locAnkerLast)
                    Next
                Else
                    'Unsymetrische Anordnung: Last wird nach den Abständen zum Schwerpunkt verteilt
                    berechnet = True
                    R.AnzahlTragAnker = 2

                    Dim abstand(1) As Single
                    ' Lever arms measured from the centre of gravity. Both are positive only while
                    ' anchor 0 lies left of it and anchor 1 right of it.
                    abstand(0) = R.Schwerpunkt.X - I.Geom_WandSandwich.WandSchichten(0).NullOffset_X - I.AnkerLage(0).dX
                    abstand(1) = I.AnkerLage(1).dX - (R.Schwerpunkt.X - I.Geom_WandSandwich.WandSchichten(0).NullOffset_X)
                    Dim abstandSumme As Single = abstand(0) + abstand(1)

                    Dim hakenHoehe As Single = Calculate_HakenHoehe(locPosition)

                    Dim winkel(1) As Single
                    Dim neigungsFaktor(1) As Single

                    If I.GehaengeTyp = cInputData.enGehaengeTyp.SeilKette Then
                        ' The farther anchor keeps the entered sling angle. The nearer anchor's
                        ' angle comes from its lever arm over the hook height. Example: arm 100,
                        ' hook height 200 gives Atan(0.5) = 26.57°, so a factor of 1.118.
                        If abstand(0) > abstand(1) Then
                            winkel(0) = I.Seilneigungswinkel
                            winkel(1) = Atan(abstand(1) / hakenHoehe) * (180 / Math.PI)
                            neigungsFaktor(0) = R.Seilneigungsfaktor
                            neigungsFaktor(1) = 1 / Cos(winkel(1) * (Math.PI / 180))
                        Else
                            winkel(0) = Atan(abstand(0) / hakenHoehe) * (180 / Math.PI)
                            winkel(1) = I.Seilneigungswinkel
                            neigungsFaktor(0) = 1 / Cos(winkel(0) * (Math.PI / 180))
                            neigungsFaktor(1) = R.Seilneigungsfaktor
                        End If
                    Else
                        neigungsFaktor(0) = 1
                        neigungsFaktor(1) = 1
                    End If

                    Dim EndLast(1) As Single
                    ' Lever rule: each anchor takes the share given by the opposite lever arm, so
                    ' the anchor nearer the centre of gravity carries more. Example: GesLast 40,
                    ' arms 100 and 300 give 30 on anchor 0 and 10 on anchor 1, before the
                    ' inclination factors.
                    EndLast(0) = GesLast * abstand(1) / abstandSumme * neigungsFaktor(0)
                    EndLast(1) = GesLast * abstand(0) / abstandSumme * neigungsFaktor(1)

                    R.AnkerLasten.Clear()
                    R.AnkerLasten.Add(EndLast(0))
                    R.AnkerLasten.Add(EndLast(1))
                End If
            Case Else

        End Select

        'Ankerlasten der Lastfallgruppe übernehmen
        If lastfallGruppe = 0 Then
            R.AnkerLasten_Werk.Clear()
            For Each ankerLastWert As Single In R.AnkerLasten
                R.AnkerLasten_Werk.Add(ankerLastWert)
            Next
        ElseIf lastfallGruppe = 1 Then
            R.AnkerLasten_Baustelle.Clear()
            For Each ankerLastWert As Single In R.AnkerLasten
                R.AnkerLasten_Baustelle.Add(ankerLastWert)
            Next
        End If

        R = Nothing
    End Sub

    ''' <summary>
    ''' Berechnet den Schwerpunkt des Elements über alle Wandschichten unter Berücksichtigung
    ''' der Aussparungen und Punktlasten
    ''' </summary>
    ''' <param name="locPosition"></param>
    Public Function CalculateCenterOfHeaviness(ByVal locPosition As cDataElement) As cPoint3D
        'Berechnung des Schwerpunktes isoliert für diese Berechnungsmethode!!
        Dim MM_zu_CM As Single = 100.0
        Dim i As cInputData = locPosition.InputData
        Dim dSchwerPktL As New List(Of cPoint3D)
        Dim dLastL As New List(Of Single)
        Dim L As Single = 0
        Dim b As Single = 0
        Dim d As Single = 0
        Dim dicke As Single = 0
        Dim dSchwerPkt As New cPoint3D(0, 0, 0)
        Dim locWand As cWall = Nothing
        Dim results As cResults = locPosition.Results
        Dim summeX As Single
        Dim summeY As Single
        Dim summeZ As Single
        Dim sum As Single

        For j = 0 To i.Geom_WandSandwich.WandSchichten.Count - 1

            'Berechnung Schwerpunkt pro Schicht
            locWand = i.Geom_WandSandwich.WandSchichten(j)
            ' Dimensions are divided by 100 here and the result is multiplied back at the end, so
            ' the returned point uses the units of the input lengths.
            L = locWand.BauteilLaenge / MM_zu_CM
            b = locWand.BauteilBreite / MM_zu_CM
            d = locWand.BauteilDicke / MM_zu_CM

            Dim dSchwerP As New cPoint3D(0, 0, 0)
            Dim SPKorr As New cPoint3D(0, 0, 0)
            Dim dMomentAX As Single = 0
            Dim dGewAStImLdSchicht As Single = 0
            Dim dMomentAZ As Single = 0

            'Schwerpunkt der Aussparungen in der Schicht
            If locWand.Aussparungen.Count > 0 Then
                For Each item As cOpening In locWand.Aussparungen
                    ' Each opening acts at its own centre, NullOffset + dX + Laenge / 2, and spans
                    ' the full layer thickness d.
                    dMomentAX += item.Laenge / MM_zu_CM * item.Breite / MM_zu_CM * d * locWand.SpezGewicht * (locWand.NullOffset_X / MM_zu_CM + item.dX / MM_zu_CM + item.Laenge / 2 / MM_zu_CM)
                    dGewAStImLdSchicht += item.Laenge / MM_zu_CM * item.Breite / MM_zu_CM * d * locWand.SpezGewicht
                    dMomentAZ += item.Laenge / MM_zu_CM * item.Breite / MM_zu_CM * d * locWand.SpezGewicht * (locWand.NullOffset_Y / MM_zu_CM + item.dY / MM_zu_CM + item.Breite / 2 / MM_zu_CM)
                Next

                ' Without openings SPKorr stays at zero and dGewAStImLdSchicht is zero, so the
                ' subtraction below leaves the full-layer centre.
                If dGewAStImLdSchicht > 0 Then
                    SPKorr.X = dMomentAX / dGewAStImLdSchicht
                    SPKorr.Z = dMomentAZ / dGewAStImLdSchicht
                    SPKorr.Y = dicke + d / 2
                End If
            End If

            'Schwerpunkt der vollen Schicht
            Dim dSP As New cPoint3D(0, 0, 0)
            Dim dMomentX As Single = L * b * d * locWand.SpezGewicht * (locWand.NullOffset_X / MM_zu_CM + L / 2)
            Dim dGewichtSchicht As Single = L * b * d * locWand.SpezGewicht
            ' Keeps the division finite for a layer of zero size or zero density. Its moment is
            ' then zero, so its centre falls back to 0 and it counts with weight 0.001.
            If dGewichtSchicht = 0 Then dGewichtSchicht = 0.001
            Dim dMomentZ As Single = L * b * d * locWand.SpezGewicht * (locWand.NullOffset_Y / MM_zu_CM + b / 2)

            dSP.X = dMomentX / dGewichtSchicht
            dSP.Z = dMomentZ / dGewichtSchicht
            ' Y runs through the thickness. Each layer sits on the sum of the thicknesses before
            ' it, so the order of WandSchichten sets the stacking. Example: thicknesses 0.2, 0.1,
            ' 0.08 give centres at 0.1, 0.25 and 0.34.
            dSP.Y = dicke + d / 2

            'Schwerpunkt der Schicht abzüglich der Aussparungen
            dSchwerP.X = (dGewichtSchicht * dSP.X - dGewAStImLdSchicht * SPKorr.X) / (dGewichtSchicht - dGewAStImLdSchicht)
            dSchwerP.Z = (dGewichtSchicht * dSP.Z - dGewAStImLdSchicht * SPKorr.Z) / (dGewichtSchicht - dGewAStImLdSchicht)
            dSchwerP.Y = dSP.Y

            dLastL.Add(dGewichtSchicht - dGewAStImLdSchicht)

            'Punktlasten der Schichten 1 und 3 einrechnen
            If j = 0 Or j = 2 Then
                If locWand.Punktlasten.Count > 0 Then
                    Dim dMomentP As Single = 0
                    Dim dLastP As Single = 0
                    For Each punktlast As cPointLoad In locWand.Punktlasten
                        dMomentP += punktlast.Belastung * (locWand.NullOffset_X / MM_zu_CM + punktlast.dX / MM_zu_CM)
                        dLastP += punktlast.Belastung
                    Next

                    ' dLastL(j) exists because this layer's weight was added just above.
                    dSchwerP.X = (dLastL(j) * dSchwerP.X + dMomentP) / (dLastL(j) + dLastP)
                    dLastL(j) += dLastP
                End If
            End If

            dSchwerPktL.Add(dSchwerP)

            ' Increased only after this layer's Y has been set, because the next layer starts at
            ' this value.
            dicke += d

        Next

        'Schwerpunkt  (immer setzen da der Wert für ALle Schichten gesetzt wird)
        For j = 0 To dLastL.Count - 1

            summeX += dLastL.Item(j) * dSchwerPktL.Item(j).X
            summeY += dLastL.Item(j) * dSchwerPktL.Item(j).Y
            summeZ += dLastL.Item(j) * dSchwerPktL.Item(j).Z

            sum += dLastL.Item(j)
        Next

        ' With no layers, sum is 0 and the Single divisions give NaN.
        dSchwerPkt.X = summeX / sum
        dSchwerPkt.Y = summeY / sum
        dSchwerPkt.Z = summeZ / sum

        results = Nothing

        'Skalierung
        dSchwerPkt.X *= MM_zu_CM
        dSchwerPkt.Y *= MM_zu_CM
        dSchwerPkt.Z *= MM_zu_CM

        Return dSchwerPkt
    End Function

    Friend Sub UpdateAnchorPositions_UserMode(localPosition As cDataElement)
        Dim inputDataA As cInputData = localPosition.InputData

        If inputDataA.ElementTyp <> cInputData.enElementTyp.Wand_Sandwich Then Exit Sub

        'Schwerpunkt berechenen, der dann als Bezugspunkt herangezogen wird.
        '###################################################################
        Dim schwerpunkt As cPoint3D = CalculateCenterOfHeaviness(localPosition)

        Dim pointF_Array() As PointF = Nothing

        ' Other anchor counts and symmetry modes leave the stored anchor positions unchanged.
        If inputDataA.AnkerAnzahl = 2 Then
            Select Case inputDataA.AnkerSymetrie
                Case cInputData.enAnkerSymetrie.Voll
                    'Einen Abstand zur Position der Anker bestimmen zum Schwerpunkt. Es wird der Minimale abstand herangezogen,
                    'um asymetrien abzubilden, bzw. abzufangen.
                    Dim baseOffset_X As Single = Min(
                         Abs(schwerpunkt.X - inputDataA.Geom_WandSandwich.WandSchichten(0).NullOffset_X - inputDataA.AnkerLage(0).dX),
                         Abs(schwerpunkt.X - inputDataA.Geom_WandSandwich.WandSchichten(0).NullOffset_X - inputDataA.AnkerLage(1).dX))

                    pointF_Array = SetAnchorPositions_2Anchors_Auto(schwerpunkt, baseOffset_X, inputDataA.Geom_WandSandwich)

                    ' Loops over AnkerLage.Count while pointF_Array holds two points, so AnkerLage
                    ' is expected to have exactly two entries here.
                    For j = 0 To inputDataA.AnkerLage.Count - 1
                        inputDataA.AnkerLage(j)._dX = pointF_Array(j).X
                        inputDataA.AnkerLage(j)._dY = pointF_Array(j).Y
                        inputDataA.AnkerLage(j).IsValid()
                    Next
            End Select
        End If
    End Sub

    Private Sub Calculate_Wand_Sandwich_bcp(locPosition As cDataElement)
        Dim MM_zu_CM As Single = 100.0
        Dim inputData As cInputData = locPosition.InputData

        'Volumen und Gewicht durchrechnen (Unterhalb von MM bleibt ungerechnet zur realistischeren
        '                                  Darstellung)
        '######################################################

        'Schwerpunkt berechnen
        '#####################
        Dim dSchwerPktL As New List(Of cPoint3D)
        Dim dVolL As New List(Of Single)
        'Gewicht
        Dim dLastL As New List(Of Single)

        Dim L As Single = 0
        Dim b As Single = 0
        Dim d As Single = 0
        Dim dVolLH As Single
        Dim dGewicht As Single
        Dim summeVol As Single
        Dim summeGew As Single
        Dim dicke As Single = 0
        Dim results As cResults = locPosition.Results

        Dim sumX As Single
        Dim sumY As Single
        Dim sumZ As Single
        Dim dSpezGewicht As Single
        For Each locWand As cWall In inputData.Geom_WandSandwich.WandSchichten

            'Volumen und Gewichte berechnen, Schwerpunkt MUSS für jede Schicht berechnet werden
            L = locWand.BauteilLaenge
            b = locWand.BauteilBreite
            d = locWand.BauteilDicke
            'Volumen:
            dVolLH = L / MM_zu_CM * b / MM_zu_CM * d / MM_zu_CM
            dVolL.Add(dVolLH)
            ' Uses the element-wide SpezGewicht, not the one of each layer.
            dGewicht = dVolLH * (inputData.SpezGewicht)
            dLastL.Add(dGewicht)
            'Schwerpunkt Stahlbeton Fläche
            Dim dSchwerPF As New cPoint3D

            ' This centroid stays in the unscaled input units.
            dSchwerPF.X = (L / 2) + locWand.NullOffset_X
            dSchwerPF.Y = (d / 2) + dicke
            dSchwerPF.Z = (b / 2) + locWand.NullOffset_Y

            dSchwerPktL.Add(dSchwerPF)

            ' Whether openings are processed depends on layer 0, for every layer.
            If inputData.Geom_WandSandwich.WandSchichten(0).Aussparungen.Count = 0 Then

            Else

                Dim dVolLS As Single
                dVolLS = 0 'Reinigung der Stahbeton Fläche

                dVolLS = L * b 'Fläche des Stahbetons in dSchicht

                Dim dIP As Single = dVolLS * dSchwerPF.X 'Moment x-Axis Stahlbeton
                Dim dIP2 As Single = dVolLS * dSchwerPF.Z 'Moment z-Axis Stahlbeton

                For k = 0 To locWand.Aussparungen.Count - 1
                    Dim Ausbau As cOpening = locWand.Aussparungen(k)

                    'Aussparungsweise Volumen und Gewicht abziehen
                    Dim dVolA As Single = Ausbau.Laenge / MM_zu_CM * Ausbau.Breite / MM_zu_CM * d / MM_zu_CM
                    dVolLH -= dVolA
                    Dim dGewA As Single = dVolA * inputData.SpezGewicht
                    dGewicht -= dGewA

                    'Aussparungsweise die Momente vom Stahlbeton abziehen
                    Dim dWkt As Single = Ausbau.Laenge * Ausbau.Breite 'Fläche der Aussparung
                    Dim dSAZ As Single = dWkt * (Ausbau.dY + Ausbau.Breite / 2 + locWand.NullOffset_Y)
                    Dim dSAX As Single = dWkt * (Ausbau.dX + Ausbau.Laenge / 2 + locWand.NullOffset_X)

                    dVolLS -= dWkt
                    dIP -= dSAX
                    dIP2 -= dSAZ
                Next

                'Schwerpunkt der Schicht durch den Schwerpunkt mit Aussparungen ersetzen
                dSchwerPktL.RemoveAt(dSchwerPktL.Count - 1)
                ' Replaces the full-layer centroid just added with the one that has the openings
                ' removed.
                dSchwerPktL.Add(New cPoint3D(dIP / dVolLS, dSchwerPF.Y, dIP2 / dVolLS))

            End If

            dicke += locWand.BauteilDicke
        Next

        'Volumenberechnung
        For i = 0 To dVolL.Count - 1
            summeVol += dVolL.Item(i)
        Next
        results.Volumen = summeVol

        'Gewichtsberechnung
        For i = 0 To dLastL.Count - 1
            summeGew += dLastL.Item(i)
        Next
        results.Gewicht = summeGew

        For j = 0 To inputData.Geom_WandSandwich.WandSchichten.Count - 1

            dSpezGewicht = locPosition.InputData.SpezGewicht
            sumX += dLastL.Item(j) * dSchwerPktL.Item(j).X
            sumY += dLastL.Item(j) * dSchwerPktL.Item(j).Y
            sumZ += dLastL.Item(j) * dSchwerPktL.Item(j).Z
        Next

        results.Schwerpunkt.X = (sumX / summeGew)
        results.Schwerpunkt.Y = (sumY / summeGew)
        results.Schwerpunkt.Z = (sumZ / summeGew)


        results = Nothing
    End Sub
End Class
