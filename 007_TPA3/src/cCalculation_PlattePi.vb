''' <summary>
''' Lift calculation for the Pi slab: a plate with two equal trapezoidal ribs running along the
''' length X. Input geometry is in cm, while volumes and areas are worked in m.
''' </summary>
Public Class cCalculation_PlattePi
    Inherits cCalculationBase

    Friend Overloads Sub Calculate(ByRef locPosition As cDataElement)
        Dim locResults As cResults = locPosition.Results
        Dim locInputData As cInputData = locPosition.InputData
        Dim cmToM As Single = 100

        ' Geometry is stored in cm; dividing by cmToM works volumes and areas in m.
        Dim bauteilLaenge As Single = locInputData.Geom_PlattePi.BauteilLaenge / cmToM
        Dim bauteilBreite As Single = locInputData.Geom_PlattePi.BauteilBreite / cmToM
        Dim plattenDicke As Single = locInputData.Geom_PlattePi.PlattenDicke / cmToM
        Dim rippenDickeOben As Single = locInputData.Geom_PlattePi.RippenGeometrie_Y.RippenBreiteOben / cmToM
        Dim rippenDickeUnten As Single = locInputData.Geom_PlattePi.RippenGeometrie_Y.RippenBreiteUnten / cmToM
        Dim rippenHoehe As Single = locInputData.Geom_PlattePi.RippenGeometrie_Y.RippenHoehe / cmToM

        'Gewicht berechnen
        Dim PlatteVol As Single
        Dim RippeVol_Y As Single
        With locInputData.Geom_PlattePi
            'Volumen Grundplatte
            PlatteVol = bauteilLaenge * bauteilBreite * plattenDicke

            'Volumen Rippe (nur in X-Richtung unterstützend)
            RippeVol_Y = rippenDickeOben * rippenHoehe * bauteilLaenge    'Volumen Grundrippe
            ' Subtracting the overhang triangles turns the top-width rectangle into the trapezoid:
            ' top × h - (top - bottom)/2 × h = (top + bottom)/2 × h. Example: 0.2/0.1 m wide, 0.4
            ' m high and 10 m long gives 0.8 - 0.2 = 0.6 m³ per rib.
            Dim RippeVolAbzug As Single = (rippenDickeOben - rippenDickeUnten) / 2 * rippenHoehe * bauteilLaenge    'Volumen Abzug für Schrägung der Rippe
            RippeVol_Y -= RippeVolAbzug
        End With
        'Gewicht des Bauteils
        locResults.Volumen = PlatteVol + (RippeVol_Y * 2)
        'Gewicht eines Lastfalls aus Volumen im Hebezeug hängend (ohne Beachtung der Fertigungsfaktoren Stossfaktor 1.3 und Schalungshaftung)
        locResults.Gewicht = locResults.Volumen * locInputData.SpezGewicht
        'Addiere Punktlasten zum Gewicht der Platte hinzu
        For Each locPointLoad In locInputData.Geom_PlattePi.Punktlasten
            ' Point and line loads are added with their Belastung as stored, so Gewicht and every
            ' load case below include them.
            locResults.Gewicht += locPointLoad.Belastung
        Next
        'Addiere Linienlasten zum Gewicht der Platte hinzu
        For Each locLinearLoad In locInputData.Geom_PlattePi.Linienlasten
            locResults.Gewicht += locLinearLoad.Belastung
        Next

        'Schwerpunkt parallel zur Bauteilunterseite
        locResults.Schwerpunkt = CalculateCenterOfHeaviness(locPosition)

        'Ausgleichswippen eruieren und Laufposition der weiteren Seilwinkelberechnung anpassen 
        'Bei variablen Ankerpositionen besteht die Möglichkeit Ausgleichswippen zu erzeugen
        'Rotationspunkt und Seilaufhängung sind von der Ankerlast beinflusst
        'Hierbei vorerst einmal Ankerpositionen so anordnen, dass keine Ausgleichwippe nötig ist
        Dim locAnchor As cAnchor
        For Each locAnchor In locPosition.InputData.AnkerLage
            locAnchor.IsValid()
        Next


        'Lastfaktoren je nach Lasttyp berücksichtigen
        Dim LSA_Fertigung_Werk As Single = 0
        Dim LSA_Transport_Werk As Single = 0
        Dim LSA_Transport_Baustelle As Single = 0
        Dim LSA_gesamt As Single = 0

        'Berechnung in untenstehenden Grössen erfolgt für Produktions und Baustellenlastfall identisch
        '1 LF in der Gruppe Werk
        '1 LF in der Gruppe Baustelle
        'Fertigungslast muss für Produktionslastfall jedoch berücksichtigt werden
        'Beim Zusammenzug werden die Lastfaktoren anschliessend addiert
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        'Berechnung der Ankerlast in der Fertigung (Mehrfache Teilbelastung)
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        'Verwendung als Schalung und Schalungshaftung
        'Flächenansatz je nach Hebekraft für Schalungshaftung berechnen
        'Schalungshaftung je nach Aufhängung immer berechnen aber nur bei Bedingung: Grösserer Lastfall anhängen
        If locInputData.LastfallGruppe_Werk = True Then
            ' This block runs only with the factory group. Otherwise both factory loads stay 0,
            ' Schalungsflaeche and Schalungshaftung are not written here, and the factory cases
            ' drop out of the maximum.
            Dim Flaeche As Single = 0
            Dim FlaecheOben As Single = 0       ' Fläche oben auf der Platte
            Dim FlaecheUnten As Single = 0    'zusätzliche Fläche unten an der Schräg
            Dim FlaecheSeiten As Single = 0    '2 zusätzliche Flächen an der Seite pro Rippe

            ' Formwork contact area in m²: the top surface minus the two rib footprints, plus one
            ' rib's two slanted sides and underside, taken twice. Example: a 10 × 2.4 m slab with
            ' ribs 0.2/0.1 m wide and 0.4 m high gives 20 + 2 × (2 × 0.403 × 10 + 1.0) = 38.1 m².
            FlaecheOben = bauteilLaenge * bauteilBreite - 2 * (bauteilLaenge * rippenDickeOben)
            ' FlaecheUnten holds a length, the slanted rib side sqrt(overhang² + height²). It
            ' becomes an area only once it is multiplied by bauteilLaenge below.
            FlaecheUnten = Math.Sqrt(((rippenDickeOben - rippenDickeUnten) / 2) ^ 2 + rippenHoehe ^ 2)
            FlaecheSeiten = 2 * (FlaecheUnten * bauteilLaenge) + rippenDickeUnten * (bauteilLaenge)
            'Hier beide Seiten der Rippe addieren (denn zwei Rippen pro Querschnitt)
            Flaeche = FlaecheOben + 2 * FlaecheSeiten

            'Haftung berechnen
            Dim Schalunsgsschichtfaktor As Single = 0    'Schichtfaktor (Bsp. 1 kN/m²)
            Dim Schalungshaftung As Single = 0    'Max möglische Schalungshaftung
            ' The Value_ cases are adhesion per m² times the formwork area. The Faktor_ cases are
            ' multiples of Gewicht, which already includes point and line loads. An enum value
            ' with no case leaves the adhesion at 0.
            Select Case locInputData.Schalungshaftung
                Case cInputData.enSchalungshaftung.Value_1kN
                    Schalunsgsschichtfaktor = 1
                    Schalungshaftung = Schalunsgsschichtfaktor * Flaeche
                Case cInputData.enSchalungshaftung.Value_2kN
                    Schalunsgsschichtfaktor = 2
                    Schalungshaftung = Schalunsgsschichtfaktor * Flaeche
                Case cInputData.enSchalungshaftung.Value_3kN
                    Schalunsgsschichtfaktor = 3
                    Schalungshaftung = Schalunsgsschichtfaktor * Flaeche
                Case cInputData.enSchalungshaftung.Faktor_2
                    Schalungshaftung = 2 * locResults.Gewicht
                Case cInputData.enSchalungshaftung.Faktor_3
                    Schalungshaftung = 3 * locResults.Gewicht
                Case cInputData.enSchalungshaftung.Faktor_4
                    Schalungshaftung = 4 * locResults.Gewicht
                Case cInputData.enSchalungshaftung.Keine
                    Schalungshaftung = 0
            End Select
            'Parameter für Ausdruck
            locResults.Schalungsflaeche = Flaeche
            locResults.Schalungshaftung = Schalungshaftung

            'Grösste Last zum Heben der reinen Belastung
            LSA_Fertigung_Werk = locResults.Gewicht + locResults.Schalungshaftung      'Transportlast bzw. Liftoff
            LSA_Transport_Werk = locResults.Gewicht * locInputData.Stossfaktor_Werk     'Last inklusive Stossfaktor
        End If

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        'Berechnung der Ankerlast am Einsatzort
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        'Last am Einsatzort mit Stossfaktor
        If locInputData.LastfallGruppe_Baustelle = True Then
            LSA_Transport_Baustelle = locResults.Gewicht * locInputData.Stossfaktor_Baustelle
        End If


        'Grösste Last bestimmen
        LSA_gesamt = Math.Max(LSA_Fertigung_Werk, LSA_Transport_Werk)
        LSA_gesamt = Math.Max(LSA_gesamt, LSA_Transport_Baustelle)


        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        'Lastfaktor LF für jeden Lastfall einzeln berechnen
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        'für Berechnung der Ankerlasten
        If locInputData.GehaengeTyp = cInputData.enGehaengeTyp.DoppelTraverse Then
            locResults.Seilneigungsfaktor = 1
        Else
            ' Degrees are converted to radians, and the factor grows as 1/cos: 30° gives 1.155,
            ' 60° gives 2.0. It has no bound as the angle nears 90°. DoppelTraverse lifts
            ' vertically, so its factor is 1.
            locResults.Seilneigungsfaktor = 1 / Math.Cos(locInputData.Seilneigungswinkel * (Math.PI / 180))
        End If

        'Parameter für Ausdruck der Seilkraftberechnungen
        locResults.Gesamtlast_WerkAbheben = LSA_Fertigung_Werk
        locResults.Gesamtlast_WerkTransport = LSA_Transport_Werk
        locResults.Gesamtlast_Baustelle = LSA_Transport_Baustelle
        locResults.Gesamtlast = LSA_gesamt

        CalculateAnkerLasten(locPosition)
        ' Clears only the local reference; the results stay on locPosition.
        locResults = Nothing
    End Sub

    Protected Overrides Sub CalculateAnkerLasten_LastfallBedingt(ByRef locPosition As cDataElement, lastfallGruppe As Integer)
        Dim locResults As cResults = locPosition.Results
        Dim locInputData As cInputData = locPosition.InputData

        Dim lastfall_LF As Single
        ' Gesamtlast is the default for any group other than Werk and Baustelle. Werk takes the
        ' larger of lift-off and transport.
        lastfall_LF = locResults.Gesamtlast
        If lastfallGruppe = cInputData.enLastfallGruppe.Fertigteilwerk Then
            lastfall_LF = Math.Max(locResults.Gesamtlast_WerkAbheben, locResults.Gesamtlast_WerkTransport)
        ElseIf lastfallGruppe = cInputData.enLastfallGruppe.Baustelle Then
            lastfall_LF = locResults.Gesamtlast_Baustelle
        End If


        'Seilkraftberechnung
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        'Tragende Anker finden
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        'Gilt für Transportachse X
        Dim tragendeAnker_4 As Boolean
        tragendeAnker_4 = False

        ' Only four anchors are handled. For any other count AnkerLasten is not touched here, so
        ' the group list below receives whatever it held before.
        Select Case locInputData.AnkerAnzahl
            Case 4

                ' With a chain sling, only an AusgleichsWippe spreads the load over all four
                ' anchors; without it, two carry everything. Traverse types always count four.
                If locInputData.GehaengeTyp = cInputData.enGehaengeTyp.SeilKette = True Then       'Gehänge mit Seilkette
                    If locInputData.AusgleichsWippe = True Then    'Bei Ausgleichswippe alle 4 Anker tragend
                        tragendeAnker_4 = True
                    Else    'Ohne Ausgleichswippe nur die Anker tragend, welche fest angelegt sind
                        tragendeAnker_4 = False
                    End If
                Else    'Traversen Gehänge
                    tragendeAnker_4 = True
                End If

                If tragendeAnker_4 = True Then
                    locResults.AnzahlTragAnker = 4
                Else
                    locResults.AnzahlTragAnker = 2
                End If


                'Unterscheiden zwischen Auto und User-Mode
                If (locInputData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.automatisch Or (locInputData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.manuell AndAlso locInputData.AnkerSymetrie = cInputData.enAnkerSymetrie.Voll)) Then

                    ' Symmetric case: each anchor takes LF / bearing anchors × factor, and all
                    ' four entries get the same value. Example: 100 kN with 2 bearing anchors and
                    ' factor 1.155 gives 57.7 kN each.
                    Dim locankerlast As Single = 0
                    locankerlast = (lastfall_LF / locResults.AnzahlTragAnker) * locResults.Seilneigungsfaktor

                    ' Cleared before refilling, since the method runs once per load case group and
                    ' would otherwise append.
                    locResults.AnkerLasten.Clear()

                    For i As Integer = 0 To locInputData.AnkerAnzahl - 1
                        locResults.AnkerLasten.Add(locankerlast)
                    Next
                Else
                    ' Only Richtung_X and Richtung_Y are handled; any other value leaves
                    ' AnkerLasten as it was.
                    Select Case locInputData.AnkerSymetrie
                        Case cInputData.enAnkerSymetrie.Richtung_X
                            'x-Werte aufstellen
                            Dim x_array(1) As Single
                            ' Lever arms in cm from the centre of gravity to the left (anchor 0)
                            ' and right (anchor 1) anchor lines. Both must be positive, meaning
                            ' the anchors straddle the centre, and their sum must be nonzero.
                            ' Otherwise the loads turn negative or infinite.
                            x_array(0) = locResults.Schwerpunkt.X - locInputData.AnkerLage(0).dX        'Abstand Schwerpunkt zu Anker links
                            x_array(1) = locInputData.AnkerLage(1).dX - locResults.Schwerpunkt.X        'Abstand Schwerpunkt zu Anker rechts
                            Dim x_res As Single
                            x_res = x_array(0) + x_array(1)
                            'Traversen-Gehänge ODER Doppel-Traversen Gehänge
                            If locInputData.GehaengeTyp = cInputData.enGehaengeTyp.Traverse Or locInputData.GehaengeTyp = cInputData.enGehaengeTyp.DoppelTraverse Then
                                'Anzahl Lasten
                                Dim Lasten() As Single
                                ' Lever rule: each side takes the share of the opposite arm.
                                ' Example: centre at 500 with anchors at 300 and 800 gives arms
                                ' 200 and 300, so the left side carries 300/500 = 60 % of LF and
                                ' the right side 40 %.
                                ReDim Lasten(1)
                                'Ankernlast links
                                Lasten(0) = (lastfall_LF * x_array(1) / x_res) * locResults.Seilneigungsfaktor
                                'Ankernlast rechts
                                Lasten(1) = (lastfall_LF * x_array(0) / x_res) * locResults.Seilneigungsfaktor

                                'Einsetzen der Lasten
                                locResults.AnkerLasten.Clear()
                                ' The list order follows the anchor indices 0 top-left, 1
                                ' top-right, 2 bottom-left, 3 bottom-right. Entries 0 and 2 are
                                ' therefore left and 1 and 3 right, and each side's load is split
                                ' over its two anchors.
                                locResults.AnkerLasten.Add(Lasten(0) / 2)       'links fest / 2
                                locResults.AnkerLasten.Add(Lasten(1) / 2)      'rechts, FixationsProzent / 2
                                locResults.AnkerLasten.Add(Lasten(0) / 2)       'links fest / 2
                                locResults.AnkerLasten.Add(Lasten(1) / 2)      'rechts, FixationsProzent / 2
                                'Gehänge mit Seilkette
                            ElseIf locInputData.GehaengeTyp = cInputData.enGehaengeTyp.SeilKette Then
                                'Winkel berechnen, da bei Kette unterschiedlich
                                Dim Seilkettenwinkel As Single = Calculate_HakenHoehe(locPosition)       'Sonderfall bei Platte Pi: Höhe wird nicht aus Differenz Schwerpunkt Oberkante, sondern aus Bauteildicke abzüglich Schwerpunkt parallel zur Unterseite bestimmen
                                'Berechnung Seileigungswinkel pro Seite und Faktor für Seilneigung pro Seite
                                Dim seilNeigungsWinkel(1) As Single
                                Dim seilNeigungsFaktor(1) As Single
                                'Bei Ketten: kleineren Winkel berechnen und grösser aus Angabe ableiten. Winkel ins Verhältnis setzen und Faktoren entsprechend aufteilen.
                                'Dieses Verhältnis muss beim Rechnungsausdruck angegeben sein -> wenn Kette dann Verhältnis Werte verwenden
                                If x_array(0) > x_array(1) Then
                                    ' The side with the longer lever arm takes the given
                                    ' Seilneigungswinkel. The other side's angle is atan(plan
                                    ' distance from its anchor to the centre / Seilkettenwinkel),
                                    ' using the value from Calculate_HakenHoehe as the vertical
                                    ' leg. Example: 2.0 over 3.46 gives 30°, factor 1.155. Equal
                                    ' arms fall to the Else branch, where the left angle is
                                    ' computed.
                                    seilNeigungsWinkel(0) = locInputData.Seilneigungswinkel    'Der grössere Winkel des Seiles wird aus der Angabe übernommen
                                    Dim a_grk As Single = Math.Sqrt(x_array(1) ^ 2 + (locResults.Schwerpunkt.Y - locInputData.AnkerLage(1).dY) ^ 2)    'grk = gegenüberliegende Katheten
                                    seilNeigungsWinkel(1) = Math.Atan(a_grk / Seilkettenwinkel) * (180 / Math.PI)    'Der kleinere Winkel wird berechnet
                                    seilNeigungsFaktor(0) = locResults.Seilneigungsfaktor    'Seilneigungsfaktor 2 Anker gemäss Angabe setzen
                                    seilNeigungsFaktor(1) = 1 / Math.Cos(seilNeigungsWinkel(1) * (Math.PI / 180))    '1/Cos für Berechnung Seilneigungsfaktor
                                Else
                                    Dim a_grk As Single = Math.Sqrt(x_array(0) ^ 2 + (locResults.Schwerpunkt.Y - locInputData.AnkerLage(0).dY) ^ 2)    'grk = gegenüberliegende Katheten
                                    seilNeigungsWinkel(0) = Math.Atan(a_grk / Seilkettenwinkel) * (180 / Math.PI)    'Der kleinere Winkel wird berechnet
                                    seilNeigungsWinkel(1) = locInputData.Seilneigungswinkel    'Der grössere Winkel des Seiles wird aus der Angabe übernommen
                                    seilNeigungsFaktor(0) = 1 / Math.Cos(seilNeigungsWinkel(0) * (Math.PI / 180))    '1/Cos für Berechnung Seilneigungsfaktor
                                    seilNeigungsFaktor(1) = locResults.Seilneigungsfaktor    'Seilneigungsfaktor 2 Anker gemäss Angabe setzen
                                End If

                                'Anzahl Lasten je nach Anzahl Ankern erhöhen
                                Dim Lasten() As Single
                                ReDim Lasten(1)
                                'Ankernlast links
                                Lasten(0) = (lastfall_LF * x_array(1) / x_res) * seilNeigungsFaktor(0)
                                'Ankernlast rechts
                                Lasten(1) = (lastfall_LF * x_array(0) / x_res) * seilNeigungsFaktor(1)

                                'Einsetzen der Lasten
                                locResults.AnkerLasten.Clear()
                                ' Without a rocker beam only two anchors carry, so each entry
                                ' holds the full side load instead of half.
                                If tragendeAnker_4 = True Then
                                    locResults.AnkerLasten.Add(Lasten(0) / 2)       'links fest, SeilNeigungsFaktor links / 2
                                    locResults.AnkerLasten.Add(Lasten(1) / 2)      'rechts, FixationsProzent, SeilNeigungsFaktor rechts / 2
                                    locResults.AnkerLasten.Add(Lasten(0) / 2)       'links fest, SeilNeigungsFaktor links / 2
                                    locResults.AnkerLasten.Add(Lasten(1) / 2)      'rechts, FixationsProzent, SeilNeigungsFaktor rechts / 2
                                Else
                                    locResults.AnkerLasten.Add(Lasten(0))       'links fest, SeilNeigungsFaktor links
                                    locResults.AnkerLasten.Add(Lasten(1))      'rechts, FixationsProzent, SeilNeigungsFaktor rechts
                                    locResults.AnkerLasten.Add(Lasten(0))       'links fest, SeilNeigungsFaktor links
                                    locResults.AnkerLasten.Add(Lasten(1))      'rechts, FixationsProzent, SeilNeigungsFaktor rechts
                                End If
                            End If

                        Case cInputData.enAnkerSymetrie.Richtung_Y
                            'y-Werte aufstellen
                            Dim y_array(1) As Single
                            ' The same lever rule applies across the width: anchor 0 marks the
                            ' upper line and anchor 2 the lower. Entries 0 and 1 get the upper
                            ' share, 2 and 3 the lower.
                            y_array(0) = locResults.Schwerpunkt.Y - locInputData.AnkerLage(0).dY        'Abstand Schwerpunkt zu Anker oben
                            y_array(1) = locInputData.AnkerLage(2).dY - locResults.Schwerpunkt.Y        'Abstand Schwerpunkt zu Anker unten
                            Dim y_res As Single
                            y_res = y_array(0) + y_array(1)
                            'Traversen-Gehänge ODER Doppel-Traversen Gehänge
                            If locInputData.GehaengeTyp = cInputData.enGehaengeTyp.Traverse Or locInputData.GehaengeTyp = cInputData.enGehaengeTyp.DoppelTraverse Then
                                'Anzahl Lasten
                                Dim Lasten() As Single
                                ReDim Lasten(1)
                                'Ankernlast oben
                                Lasten(0) = (lastfall_LF * y_array(1) / y_res) * locResults.Seilneigungsfaktor
                                'Ankernlast unten
                                Lasten(1) = (lastfall_LF * y_array(0) / y_res) * locResults.Seilneigungsfaktor

                                'Einsetzen der Lasten
                                locResults.AnkerLasten.Clear()
                                locResults.AnkerLasten.Add(Lasten(0) / 2)       'oben fest / 2
                                locResults.AnkerLasten.Add(Lasten(0) / 2)       'oben fest / 2
                                locResults.AnkerLasten.Add(Lasten(1) / 2)      'unten, FixationsProzent / 2
                                locResults.AnkerLasten.Add(Lasten(1) / 2)      'unten, FixationsProzent / 2

                                'Gehänge mit Seilkette
                            ElseIf locInputData.GehaengeTyp = cInputData.enGehaengeTyp.SeilKette Then
                                'Winkel berechnen, da bei Kette unterschiedlich
                                Dim Seilkettenwinkel As Single = Calculate_HakenHoehe(locPosition)       'Sonderfall bei Platte Pi: Höhe wird nicht aus Differenz Schwerpunkt Oberkante, sondern aus Bauteildicke abzüglich Schwerpunkt parallel zur Unterseite bestimmen
                                'Berechnung Seileigungswinkel pro Seite und Faktor für Seilneigung pro Seite
                                Dim seilNeigungsWinkel(1) As Single
                                Dim seilNeigungsFaktor(1) As Single
                                'Bei Ketten: kleineren Winkel berechnen und grösser aus Angabe ableiten. Winkel ins Verhältnis setzen und Faktoren entsprechend aufteilen.
                                'Dieses Verhältnis muss beim Rechnungsausdruck angegeben sein -> wenn Kette dann Verhältnis Werte verwenden
                                If y_array(0) > y_array(1) Then
                                    seilNeigungsWinkel(0) = locInputData.Seilneigungswinkel    'Der grössere Winkel des Seiles wird aus der Angabe übernommen
                                    ' The plan distance uses the X offset of the anchor on the
                                    ' side whose angle is computed: anchor 2 for the lower side,
                                    ' anchor 0 for the upper.
                                    Dim a_grk As Single = Math.Sqrt(y_array(1) ^ 2 + (locResults.Schwerpunkt.X - locInputData.AnkerLage(2).dX) ^ 2)    'grk = gegenüberliegende Katheten
                                    seilNeigungsWinkel(1) = Math.Atan(a_grk / Seilkettenwinkel) * (180 / Math.PI)    'Der kleinere Winkel wird berechnet
                                    seilNeigungsFaktor(0) = locResults.Seilneigungsfaktor    'Seilneigungsfaktor 2 Anker gemäss Angabe setzen
                                    seilNeigungsFaktor(1) = 1 / Math.Cos(seilNeigungsWinkel(1) * (Math.PI / 180))    '1/Cos für Berechnung Seilneigungsfaktor
                                Else
                                    Dim a_grk As Single = Math.Sqrt(y_array(0) ^ 2 + (locResults.Schwerpunkt.X - locInputData.AnkerLage(0).dX) ^ 2)    'grk = gegenüberliegende Katheten
                                    seilNeigungsWinkel(0) = Math.Atan(a_grk / Seilkettenwinkel) * (180 / Math.PI)    'Der kleinere Winkel wird berechnet
                                    seilNeigungsWinkel(1) = locInputData.Seilneigungswinkel    'Der grössere Winkel des Seiles wird aus der Angabe übernommen
                                    seilNeigungsFaktor(0) = 1 / Math.Cos(seilNeigungsWinkel(0) * (Math.PI / 180))    '1/Cos für Berechnung Seilneigungsfaktor
                                    seilNeigungsFaktor(1) = locResults.Seilneigungsfaktor    'Seilneigungsfaktor 2 Anker gemäss Angabe setzen
                                End If

                                'Anzahl Lasten je nach Anzahl Ankern erhöhen
                                Dim Lasten() As Single
                                ReDim Lasten(1)
                                'Ankernlast oben
                                Lasten(0) = (lastfall_LF * y_array(1) / y_res) * seilNeigungsFaktor(0)
                                'Ankernlast unten
                                Lasten(1) = (lastfall_LF * y_array(0) / y_res) * seilNeigungsFaktor(1)

                                'Einsetzen der Lasten
                                locResults.AnkerLasten.Clear()
                                If tragendeAnker_4 = True Then
                                    locResults.AnkerLasten.Add(Lasten(0) / 2)       'oben fest, SeilNeigungsFaktor oben / 2
                                    locResults.AnkerLasten.Add(Lasten(0) / 2)       'oben fest, SeilNeigungsFaktor oben / 2
                                    locResults.AnkerLasten.Add(Lasten(1) / 2)      'unten, FixationsProzent, SeilNeigungsFaktor unten / 2
                                    locResults.AnkerLasten.Add(Lasten(1) / 2)      'unten, FixationsProzent, SeilNeigungsFaktor unten / 2
                                Else
                                    locResults.AnkerLasten.Add(Lasten(0))       'oben fest, SeilNeigungsFaktor oben
                                    locResults.AnkerLasten.Add(Lasten(0))       'oben fest, SeilNeigungsFaktor oben
                                    locResults.AnkerLasten.Add(Lasten(1))      'unten, FixationsProzent, SeilNeigungsFaktor unten
                                    locResults.AnkerLasten.Add(Lasten(1))      'unten, FixationsProzent, SeilNeigungsFaktor unten
                                End If

                            End If
                    End Select

                End If

        End Select

        ' AnkerLasten is rebuilt on every call, so it is copied per group to keep the factory and
        ' site results apart. Any other group value copies nothing.
        If lastfallGruppe = cInputData.enLastfallGruppe.Fertigteilwerk Then
            locResults.AnkerLasten_Werk.Clear()
            For Each ankerlast As Single In locResults.AnkerLasten
                locResults.AnkerLasten_Werk.Add(ankerlast)
            Next
        ElseIf lastfallGruppe = cInputData.enLastfallGruppe.Baustelle Then
            locResults.AnkerLasten_Baustelle.Clear()
            For Each ankerlast As Single In locResults.AnkerLasten
                locResults.AnkerLasten_Baustelle.Add(ankerlast)
            Next
        End If
        locResults = Nothing
    End Sub

    ''' <summary>
    ''' Returns the centre of gravity in cm: X along the length, Y across the width, Z below the
    ''' plate's upper face.
    ''' </summary>
    Public Function CalculateCenterOfHeaviness(locPosition As cDataElement) As cPoint3D
        Dim cmToM As Single = 100
        Dim locInputData As cInputData = locPosition.InputData
        Dim bauteilLaenge As Single = locInputData.Geom_PlattePi.BauteilLaenge
        Dim bauteilBreite As Single = locInputData.Geom_PlattePi.BauteilBreite
        Dim plattenDicke As Single = locInputData.Geom_PlattePi.PlattenDicke

        ' X and Y start at the geometric centre in cm, so this must run before the lengths are
        ' converted to m below. Without loads this is the returned position.
        Dim locSchwerpunkt As New cPoint3D(bauteilLaenge / 2, bauteilBreite / 2, 0)

        bauteilLaenge /= cmToM
        bauteilBreite /= cmToM
        plattenDicke /= cmToM
        Dim rippenDickeOben As Single = locInputData.Geom_PlattePi.RippenGeometrie_Y.RippenBreiteOben / cmToM
        Dim rippenDickeUnten As Single = locInputData.Geom_PlattePi.RippenGeometrie_Y.RippenBreiteUnten / cmToM
        Dim rippenHoehe As Single = locInputData.Geom_PlattePi.RippenGeometrie_Y.RippenHoehe / cmToM

        '---Schwerpunktberechnung---
        'Grössen berechnen
        Dim plattenVol As Single
        Dim rippenVol_Y As Single
        With locInputData.Geom_PlattePi
            'Volumen Grundplatte
            plattenVol = bauteilLaenge * bauteilBreite * plattenDicke

            'Volumen Rippe (nur in X-Richtung unterstützend)
            rippenVol_Y = rippenDickeOben * rippenHoehe * bauteilLaenge    'Volumen Grundrippe
            Dim RippeVolAbzug As Single = (rippenDickeOben - rippenDickeUnten) / 2 * rippenHoehe * bauteilLaenge    'Volumen Abzug für Schrägung der Rippe
            rippenVol_Y -= RippeVolAbzug
        End With
        'Gesamtvolumen des Bauteils
        Dim plateRippeVol_Total As Single = plattenVol + (rippenVol_Y * 2)
        'Gesamtgewicht
        Dim gesamtGewicht As Single = plateRippeVol_Total * locInputData.SpezGewicht

        Dim Vol_Plattenoberseite As Single = bauteilBreite * plattenDicke
        Dim SP_Vol_Plattenoberseite_nachunten As Single = Vol_Plattenoberseite * (plattenDicke / 2)
        Dim Vol_Rippenunterseite As Single = rippenDickeUnten * rippenHoehe
        Dim SP_Vol_Rippenunterseite_nachunten As Single = Vol_Rippenunterseite * (plattenDicke + rippenHoehe / 2)
        ' Each rib has two triangular overhangs. Each one is (top width - bottom width)/2 wide and
        ' rippenHoehe high, and its area is half of that rectangle.
        Dim Vol_RIppenueberstehend As Single = (rippenDickeOben - rippenDickeUnten) / 2 * rippenHoehe / 2
        ' The triangle's centroid sits one third of its height below its horizontal leg, which
        ' lies against the plate. That gives plattenDicke + rippenHoehe / 3.
        Dim SP_Vol_Rippenueberstehend_nachunten As Single = Vol_RIppenueberstehend * (plattenDicke + rippenHoehe / 3)

        Dim Vol_Rippe As Single = Vol_Rippenunterseite + 2 * Vol_RIppenueberstehend
        Dim SP_Rippe_nachunten As Single = SP_Vol_Rippenunterseite_nachunten + 2 * SP_Vol_Rippenueberstehend_nachunten
        Dim SP_pro_Volume_nachunten As Single = (SP_Vol_Plattenoberseite_nachunten + 2 * SP_Rippe_nachunten) / (Vol_Plattenoberseite + 2 * Vol_Rippe)

        ' Z is the depth of the centre of gravity below the plate's upper face, in cm and negative
        ' downward. It is taken from the first moments of one cross-section slice, so the slab
        ' length cancels out. Example: B 2.4 m, plate 0.1 m, ribs 0.2/0.1 m wide and 0.4 m high
        ' give 0.04533 / 0.36 = 0.126 m, so Z = -12.6 cm. Point and line loads do not shift Z.
        locSchwerpunkt.Z = -(SP_pro_Volume_nachunten * cmToM)

        'Laststellung des Schwerpunktes durch Punktlasten beeinflussen
        'Grössen für Momentengleichgewicht berechnen 
        If locInputData.Geom_PlattePi.Punktlasten.Count > 0 Or locInputData.Geom_PlattePi.Linienlasten.Count > 0 Then
            '  X-Koordinate verändert sich
            Dim PlattenGewicht_Moment As Single = gesamtGewicht * (bauteilLaenge / 2)
            Dim PlattenGewicht_Kraft As Single = gesamtGewicht
            Dim PunktLasten_Moment As Single = 0
            Dim PunktLasten_Kraft As Single = 0
            For Each locPointLoad As cPointLoad In locInputData.Geom_PlattePi.Punktlasten
                PunktLasten_Moment += locPointLoad.Belastung * locPointLoad.dX / cmToM
                PunktLasten_Kraft += locPointLoad.Belastung
            Next
            Dim lineLasten_Moment As Single = 0
            Dim lineLasten_Kraft As Single = 0
            Dim lineLasten_Length As Single = 0
            Dim lineLasten_MiddleX As Single = 0
            For Each locLinearLoad As cLinearLoad In locInputData.Geom_PlattePi.Linienlasten
                lineLasten_Length = Math.Sqrt((locLinearLoad.EndPt_dX / cmToM - locLinearLoad.StartPt_dX / cmToM) ^ 2 + (locLinearLoad.EndPt_dY / cmToM - locLinearLoad.StartPt_dY / cmToM) ^ 2)
                lineLasten_MiddleX = (locLinearLoad.EndPt_dX / cmToM + locLinearLoad.StartPt_dX / cmToM) / 2
                lineLasten_Moment += locLinearLoad.Belastung * lineLasten_MiddleX
                lineLasten_Kraft += locLinearLoad.Belastung
            Next

            'Möglichkeit 1, Gleichgewichtsgleichung je Richtung aufstellen                                                   
            Dim ausgleichOben As Single = (PlattenGewicht_Moment + PunktLasten_Moment + lineLasten_Moment) / (PlattenGewicht_Kraft + PunktLasten_Kraft + lineLasten_Kraft)
            locSchwerpunkt.X = ausgleichOben
            locSchwerpunkt.X *= cmToM
            '  Y-Koordinate verändert sich
            Dim PlattenGewicht_Moment2 As Single = gesamtGewicht * (bauteilBreite / 2)
            Dim PunktLasten_Moment2 As Single = 0
            For Each locPointLoad In locInputData.Geom_PlattePi.Punktlasten
                PunktLasten_Moment2 += locPointLoad.Belastung * locPointLoad.dY / cmToM
            Next
            Dim lineLasten_Moment2 As Single = 0
            Dim lineLasten_MiddleY As Single = 0
            For Each locLinearLoad As cLinearLoad In locInputData.Geom_PlattePi.Linienlasten
                lineLasten_Length = Math.Sqrt((locLinearLoad.EndPt_dX / cmToM - locLinearLoad.StartPt_dX / cmToM) ^ 2 + (locLinearLoad.EndPt_dY / cmToM - locLinearLoad.StartPt_dY / cmToM) ^ 2)
                lineLasten_MiddleY = (locLinearLoad.EndPt_dY / cmToM + locLinearLoad.StartPt_dY / cmToM) / 2
                lineLasten_Moment2 += locLinearLoad.Belastung * lineLasten_MiddleY
            Next

            Dim ausgleichOben2 As Single = (PlattenGewicht_Moment2 + PunktLasten_Moment2 + lineLasten_Moment2) / (PlattenGewicht_Kraft + PunktLasten_Kraft + lineLasten_Kraft)
            locSchwerpunkt.Y = ausgleichOben2
            locSchwerpunkt.Y *= cmToM
        End If

        Return locSchwerpunkt
    End Function


    ''' <summary>
    ''' Only Y is set here. X stays 0, and the caller copies only Y, keeping the user's X positions.
    ''' The two anchor lines sit Value(0) apart, symmetric about mid-width B/2 rather than about the
    ''' centre of gravity.
    ''' </summary>
    Private Function SetAnchorPositions_4Anchors_User_SymetrieX(locPosition As cDataElement) As PointF()
        Dim Anchor_array(3) As PointF
        For ipointf As Integer = 0 To Anchor_array.Length - 1
            Anchor_array(ipointf) = New PointF(0, 0)
        Next
        Dim locSchwerpunkt As cPoint3D = CalculateCenterOfHeaviness(locPosition)
        'X-Symetrie
        'oben
        Anchor_array(0).Y = locPosition.InputData.Geom_PlattePi.BauteilBreite / 2 - (locPosition.InputData.Geom_PlattePi.RippenGeometrie_Y.Achse(0)) / 2
        'links unten, oben nicht von Höhe Schwerpunkt abhängig
        Anchor_array(1).Y = Anchor_array(0).Y
        'unten
        Anchor_array(2).Y = locPosition.InputData.Geom_PlattePi.BauteilBreite / 2 + (locPosition.InputData.Geom_PlattePi.RippenGeometrie_Y.Achse(0)) / 2
        'rechts oben, unten, nicht von Höhe Schwerpunkt abhängig
        Anchor_array(3).Y = Anchor_array(2).Y

        Return Anchor_array
    End Function


    ''' <summary>
    ''' Same layout as the automatic placement.
    ''' </summary>
    Private Function SetAnchorPositions_4Anchors_User_SymetrieY(locPosition As cDataElement, baseOffset_X As Single) As PointF()
        Dim Anchor_array(3) As PointF
        For iPointF As Integer = 0 To Anchor_array.Length - 1
            Anchor_array(iPointF) = New PointF(0, 0)
        Next
        Dim locSchwerpunkt As cPoint3D = CalculateCenterOfHeaviness(locPosition)
        'Y-Symetrie
        'links oben
        Anchor_array(0).X = locSchwerpunkt.X - baseOffset_X
        Anchor_array(0).Y = locPosition.InputData.Geom_PlattePi.BauteilBreite / 2 - (locPosition.InputData.Geom_PlattePi.RippenGeometrie_Y.Achse(0)) / 2
        'links unten
        Anchor_array(2).X = Anchor_array(0).X
        Anchor_array(2).Y = locPosition.InputData.Geom_PlattePi.BauteilBreite / 2 + (locPosition.InputData.Geom_PlattePi.RippenGeometrie_Y.Achse(0)) / 2
        'rechts oben
        Anchor_array(1).X = locSchwerpunkt.X + baseOffset_X
        Anchor_array(1).Y = Anchor_array(0).Y
        'rechts
        Anchor_array(3).X = Anchor_array(1).X
        Anchor_array(3).Y = Anchor_array(2).Y

        Return Anchor_array
    End Function


    ''' <summary>
    ''' Anchors are placed at the centre's X ± baseOffset_X on two Y lines Value(0) apart about
    ''' mid-width. Index order is 0 top-left, 1 top-right, 2 bottom-left, 3 bottom-right.
    ''' </summary>
    Private Function SetAnchorPositions_4Anchors_Auto(locPosition As cDataElement, baseOffset_X As Single) As PointF()
        Dim Anchor_array(3) As PointF
        For ipointf As Integer = 0 To Anchor_array.Length - 1
            Anchor_array(ipointf) = New PointF(0, 0)
        Next

        'Schwerpunkt neu berechnen
        Dim locSchwerpunkt As cPoint3D = CalculateCenterOfHeaviness(locPosition)

        'links oben
        Anchor_array(0).X = locSchwerpunkt.X - baseOffset_X
        Anchor_array(0).Y = locPosition.InputData.Geom_PlattePi.BauteilBreite / 2 - (locPosition.InputData.Geom_PlattePi.RippenGeometrie_Y.Achse(0)) / 2
        'links unten
        Anchor_array(2).X = Anchor_array(0).X
        Anchor_array(2).Y = locPosition.InputData.Geom_PlattePi.BauteilBreite / 2 + (locPosition.InputData.Geom_PlattePi.RippenGeometrie_Y.Achse(0)) / 2
        'rechts oben
        Anchor_array(1).X = locSchwerpunkt.X + baseOffset_X
        Anchor_array(1).Y = Anchor_array(0).Y
        'rechts
        Anchor_array(3).X = Anchor_array(1).X
        Anchor_array(3).Y = Anchor_array(2).Y

        Return Anchor_array
    End Function


    ''' <summary>
    ''' Re-places user anchors for a Pi slab with four anchors and forces a symmetry that fits the
    ''' centre of gravity. A centre within 0.01 cm of mid-width allows Voll or Richtung_X; otherwise
    ''' only Richtung_Y is allowed.
    ''' </summary>
    Friend Overloads Sub UpdateAnchorPositions_UserMode(localPosition As cDataElement)
        Dim locInputData As cInputData = localPosition.InputData
        Dim locResults As cResults = localPosition.Results
        If Not locInputData.ElementTyp = cInputData.enElementTyp.Platte_Pi Then
            Exit Sub
        End If
        If Not locInputData.AnkerAnzahl = 4 Then
            Exit Sub
        End If

        Dim locSchwerpunkt As cPoint3D = CalculateCenterOfHeaviness(localPosition)
        Dim Anchor_Array As PointF() = Nothing
        Dim dY As Single = Math.Abs(locInputData.Geom_PlattePi.BauteilBreite / 2 - locSchwerpunkt.Y)
        If dY < 0.01 Then
            Select Case locInputData.AnkerSymetrie
                Case cInputData.enAnkerSymetrie.Voll
                    ' baseOffset keeps the anchor nearer the centre in X and mirrors it. Example:
                    ' centre 500 with anchors at 300 and 750 gives 200, so the anchors move to 300
                    ' and 700.
                    Dim baseOffset As Single = Math.Min(Math.Abs(locSchwerpunkt.X - locInputData.AnkerLage(0).dX), Math.Abs(locSchwerpunkt.X - locInputData.AnkerLage(1).dX))
                    Anchor_Array = SetAnchorPositions_4Anchors_Auto(localPosition, baseOffset)
                    ' These loops assume AnkerLage holds exactly four anchors, matching the array
                    ' indices.
                    For iAnchor As Integer = 0 To locInputData.AnkerLage.Count - 1
                        locInputData.AnkerLage(iAnchor)._dX = Anchor_Array(iAnchor).X
                        locInputData.AnkerLage(iAnchor)._dY = Anchor_Array(iAnchor).Y
                        locInputData.AnkerLage(iAnchor).IsValid()
                    Next
                Case cInputData.enAnkerSymetrie.Richtung_X
                    Anchor_Array = SetAnchorPositions_4Anchors_User_SymetrieX(localPosition)
                    For iAnchor As Integer = 0 To locInputData.AnkerLage.Count - 1
                        locInputData.AnkerLage(iAnchor)._dY = Anchor_Array(iAnchor).Y
                        locInputData.AnkerLage(iAnchor).IsValid()
                    Next
                ' An unsuited symmetry is replaced and the method runs again. As long as the
                ' centre of gravity is unchanged, the second pass lands in a handled case and
                ' stops.
                Case Else
                    locInputData.AnkerSymetrie = cInputData.enAnkerSymetrie.Voll
                    Me.UpdateAnchorPositions_UserMode(localPosition)
            End Select
        Else
            Select Case locInputData.AnkerSymetrie
                Case cInputData.enAnkerSymetrie.Richtung_Y
                    Dim baseOffset As Single = Math.Min(Math.Abs(locSchwerpunkt.X - locInputData.AnkerLage(0).dX), Math.Abs(locSchwerpunkt.X - locInputData.AnkerLage(1).dX))
                    Anchor_Array = SetAnchorPositions_4Anchors_User_SymetrieY(localPosition, baseOffset)
                    For iAnchor As Integer = 0 To locInputData.AnkerLage.Count - 1
                        locInputData.AnkerLage(iAnchor)._dX = Anchor_Array(iAnchor).X
                        locInputData.AnkerLage(iAnchor)._dY = Anchor_Array(iAnchor).Y
                        locInputData.AnkerLage(iAnchor).IsValid()
                    Next
                Case Else
                    locInputData.AnkerSymetrie = cInputData.enAnkerSymetrie.Richtung_Y
                    Me.UpdateAnchorPositions_UserMode(localPosition)
            End Select
        End If
    End Sub


    ''' <summary>
    ''' Returns False and leaves AnkerLage unchanged in four cases: the slab is not Pi, it does not
    ''' have four anchors, the centre is more than 0.01 cm off mid-width, or any check below fails.
    ''' </summary>
    Private Function CalculateAnchorPositions_4Anchors_Auto(localPosition As cDataElement) As Boolean
        Dim fct As Boolean
        Dim OK As Boolean = True
        Dim cmToM As Single = 100

        Dim locSchwerpunkt As cPoint3D = CalculateCenterOfHeaviness(localPosition)
        Dim locResults As cResults = localPosition.Results
        Dim locInputData As cInputData = localPosition.InputData
        If Not locInputData.ElementTyp = cInputData.enElementTyp.Platte_Pi Then
            Return False
        End If
        If Not locInputData.AnkerAnzahl = 4 Then
            Return False
        End If
        Dim bauteilLaenge As Single = locInputData.Geom_PlattePi.BauteilLaenge
        Dim bauteilBreite As Single = locInputData.Geom_PlattePi.BauteilBreite

        Dim dY As Single = Math.Abs(locSchwerpunkt.Y - bauteilBreite / 2)
        If dY > 0.01 Then
            Return False
        End If
        Dim Anchor_Array As PointF() = Nothing
        'Entscheid: kürzere Seite nehmen, mit welcher die Seitenabstände restlos aufgehen 
        Dim baseOffset As Single = Math.Min(locSchwerpunkt.X, (bauteilLaenge - locSchwerpunkt.X)) / 2
        Anchor_Array = Me.SetAnchorPositions_4Anchors_Auto(localPosition, baseOffset)
        Dim liegePlatz_OK_1 As Boolean = True
        Dim liegePlatz_OK_2 As Boolean = True
        'Ermitteln der Koordinatenmenge des definierten Liegeplatzes. Alle Anker müssen darin liegen. 
        Dim LiegeplatzRand As Single = locInputData.AnkerLage(0).Randabstand
        'Liegeplatz ist das Innere des Rechtecks, welches durch die minimal zulässigen Abstände entlang der Bauteilränder definiert wird
        Dim rectLiegeplatz As New RectangleF(LiegeplatzRand, LiegeplatzRand, bauteilLaenge - 2 * LiegeplatzRand, bauteilBreite - 2 * LiegeplatzRand)
        For iAnchor As Integer = 0 To Anchor_Array.GetLength(0) - 1
            If Not meldeFen.cGeometrie2D.IsPointFittingInRectangle(Anchor_Array(iAnchor), rectLiegeplatz, True) Then
                liegePlatz_OK_1 = False
                Exit For
            End If
        Next
        'Entscheid: Anker im Bereich des Liegeplatzes nach vorn bzw. nach oben rechnen
        If liegePlatz_OK_1 Then
            ' Anchor 0 (top-left) must also lie at least half an edge distance before the centre,
            ' both in X and in Y.
            If Anchor_Array(0).X > (locSchwerpunkt.X - LiegeplatzRand / 2) Or Anchor_Array(0).Y > (locSchwerpunkt.Y - LiegeplatzRand / 2) Then
                liegePlatz_OK_2 = False
            End If
        End If
        If liegePlatz_OK_1 = False OrElse liegePlatz_OK_2 = False Then
            OK = False
        End If
        'Positionierung der Anker erfolgt nur wenn alle vorher gestellten Vorbedingungen erfüllt sind
        If OK = True Then
            For iAnchor As Integer = 0 To locInputData.AnkerLage.Count - 1
                locInputData.AnkerLage(iAnchor)._dX = Anchor_Array(iAnchor).X
                locInputData.AnkerLage(iAnchor)._dY = Anchor_Array(iAnchor).Y
                locInputData.AnkerLage(iAnchor).IsValid()
            Next
        End If
        fct = OK
        Return fct
    End Function


    Private Sub CalculateAnchorPositions_4Anchors_User(localPosition As cDataElement)
        Dim cmToM As Single = 100

        Dim locSchwerpunkt As cPoint3D = CalculateCenterOfHeaviness(localPosition)
        Dim locResults As cResults = localPosition.Results
        Dim locInputData As cInputData = localPosition.InputData

        Dim bauteilLaenge As Single = locInputData.Geom_PlattePi.BauteilLaenge / cmToM
        Dim bauteilBreite As Single = locInputData.Geom_PlattePi.BauteilBreite / cmToM
        If Not locInputData.ElementTyp = cInputData.enElementTyp.Platte_Pi Then
            Exit Sub
        End If
        If Not locInputData.AnkerAnzahl = 4 Then
            Exit Sub
        End If

        'Anker oben links messen ab Schwerpunkt
        Dim Anchor_Array As PointF() = Nothing
        'Entscheid: kürzere Seite nehmen, mit welcher die Seitenabstände restlos aufgehen 
        Dim baseOffset As Single = Math.Min(locSchwerpunkt.X, (bauteilLaenge * cmToM - locSchwerpunkt.X)) / 2
        Anchor_Array = Me.SetAnchorPositions_4Anchors_Auto(localPosition, baseOffset)
        For iAnchor As Integer = 0 To locInputData.AnkerLage.Count - 1
            locInputData.AnkerLage(iAnchor)._dX = Anchor_Array(iAnchor).X
            locInputData.AnkerLage(iAnchor)._dY = Anchor_Array(iAnchor).Y
            locInputData.AnkerLage(iAnchor).IsValid()
        Next
        locResults = Nothing
    End Sub


    ''' <summary>
    ''' Counts other than four return True without placing anything.
    ''' </summary>
    Friend Function CalculateAnchorPositions_AutoMode(ByRef locPosition As cDataElement) As Boolean
        Dim numAnchors As Integer = locPosition.InputData.AnkerAnzahl
        Select Case numAnchors
            Case 4
                If Not CalculateAnchorPositions_4Anchors_Auto(locPosition) Then
                    Return False
                End If
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Counts other than four leave the anchors unchanged.
    ''' </summary>
    Friend Sub CalculateAnchorPositions_UserMode(ByRef locPosition As cDataElement)
        Dim numAnchors As Integer = locPosition.InputData.AnkerAnzahl
        Select Case numAnchors
            Case 4
                CalculateAnchorPositions_4Anchors_User(locPosition)
        End Select

    End Sub

End Class
