' Computes volume, weight, centre of gravity, anchor loads and automatic anchor positions for a
' hollow cylindrical pipe element, on top of the inherited rectangular-beam calculation. Pipe
' length and diameters are divided by 100 for the internal arithmetic, and coordinates are
' multiplied by 100 again so they come out in the input's units. Calculate fills the results in a
' fixed order: volume and weight, then the centre of gravity, then the inherited component and
' anchor load steps. The anchor-position routines call CalculateCenterOfHeaviness again on every
' call and write directly into the AnkerLage entries, so they depend on current geometry and point
' loads, not on earlier stored results.
Option Explicit On

Public Class cCalculation_Rohr
    Inherits cCalculation_BalkenRechteck

#Region "Berechnungsmethoden"

    ''' <summary>
    ''' Fills volume, weight and a purely geometric centre (mid-length, outer radius in Y and Z)
    ''' without considering point loads.
    ''' </summary>
    Private Sub Calculate_Rohr_bcp(ByVal locPosition As cDataElement)
        Dim locResults As cResults = locPosition.Results
        ' The factor 100 converts between the stored dimensions and the metre-named locals; the
        ' centre coordinates are scaled back by it below.
        Const mConvFactorToM As Single = 100
        Dim locInputData As cInputData = locPosition.InputData
        Dim length_m As Single = 0
        Dim diameterInner_m As Single = 0
        Dim diameterOuter_m As Single = 0
        length_m = locInputData.Geom_Rohr.BauteilLaenge / mConvFactorToM
        diameterInner_m = locInputData.Geom_Rohr.DurchmesserInnen / mConvFactorToM
        diameterOuter_m = locInputData.Geom_Rohr.DurchmesserAussen / mConvFactorToM
        'Volumen berechnen
        Dim VolumenOuter As Single = Math.PI * Math.Pow((diameterOuter_m / 2), 2) * length_m
        ' The pipe wall volume is the outer cylinder minus the bore, e.g. outer 50, inner 40,
        ' length 200 give 0.5, 0.4 and 2 m, so 0.3927 - 0.2513 = 0.1414.
        Dim VolumenInner As Single = Math.PI * Math.Pow((diameterInner_m / 2), 2) * length_m
        locResults.Volumen = VolumenOuter - VolumenInner

        'Gewicht des Förderguts berechnen
        locResults.Gewicht = locResults.Volumen * locInputData.SpezGewicht

        'Schwerpunkt bestimmen
        ' X-Koordinate
        locResults.Schwerpunkt.X = length_m / 2 * mConvFactorToM
        ' Y-Koordinate
        locResults.Schwerpunkt.Y = diameterOuter_m / 2 * mConvFactorToM
        ' Z-Koordinate
        locResults.Schwerpunkt.Z = diameterOuter_m / 2 * mConvFactorToM

        ' Only the local reference is cleared; the results object stays attached to locPosition.
        locResults = Nothing
    End Sub

#Region "Neue Schwerpunktberechnung"

    ''' <summary>
    ''' Builds a new point from geometry and point loads on every call without touching Results, so
    ''' callers that need the stored centre must assign it themselves.
    ''' </summary>
    Public Overrides Function CalculateCenterOfHeaviness(ByVal locPosition As cDataElement) As cPoint3D
        Const mConvFactorToM As Single = 100
        Dim locInputData As cInputData = locPosition.InputData
        Dim length_m As Single = 0
        Dim diameterInner_m As Single = 0
        Dim diameterOuter_m As Single = 0
        ' The starting point is the geometric centre; only X is later shifted by point loads, Y
        ' and Z stay at the outer radius.
        Dim locCenterOfHeaviness As cPoint3D
        '-> Tangentiale direkt aus der Geometrie extrahieren (Faktor 100 ist Konvertierung cm->m)
        length_m = locInputData.Geom_Rohr.BauteilLaenge / mConvFactorToM
        diameterInner_m = locInputData.Geom_Rohr.DurchmesserInnen / mConvFactorToM
        diameterOuter_m = locInputData.Geom_Rohr.DurchmesserAussen / mConvFactorToM
        '***********************************************************************************
        '-> Berechnung des Schwerepunktes per Hand, da nicht zu GraphicObjekt konsistent
        '***********************************************************************************
        locCenterOfHeaviness = New cPoint3D(length_m / 2, diameterOuter_m / 2, diameterOuter_m / 2)


        ' The pipe's own weight is needed here as the weight of the pipe's share in the weighted
        ' mean of X positions.
        Dim mVolumenOuter As Single = Math.PI * Math.Pow((diameterOuter_m / 2), 2) * length_m
        Dim mVolumenInner As Single = Math.PI * Math.Pow((diameterInner_m / 2), 2) * length_m
        Dim mVolumen As Single = mVolumenOuter - mVolumenInner
        '-> Gewicht des Förderguts berechnen
        Dim mGewicht As Single = mVolumen * locInputData.SpezGewicht

        '-> Berechnung der x-Koordinate des Gesamt-Schwerpunkts:
        'Zähler und Nenner des Bruches für Berechnung x-Anteil des Systemschwerpunkts initialisieren
        Dim zählerBruch_x As Single
        Dim nennerBruch_x As Single
        Dim dividendZaehlerBruch As Single
        Dim divisorNennerBruch As Single
        'Wenn zusätzliche lastaufbringende Teilobjekt gerechnet werden sollen dann Teilobjekte berechnen und Koordinaten aufaddieren
        If locInputData.Geom_Rohr.Punktlasten.Count > 0 Then
            'x-Anteil des Schwerpunkts des Rohres berechnen und zum Zähler/Nenner-Bruch hinzufügen
            ' - in den Zähler:
            zählerBruch_x = mGewicht * (length_m / 2)
            '- in den Nenner:
            nennerBruch_x = mGewicht
            '-> Schwerpunktsanteile der Punktlasten aufaddieren
            dividendZaehlerBruch = 0
            ' X becomes the weight-averaged position (G * L/2 + Σ P_i * dX_i/100) / (G + Σ P_i),
            ' with point-load positions scaled like the pipe length.
            For Each locPointLoad As cPointLoad In locInputData.Geom_Rohr.Punktlasten
                dividendZaehlerBruch += locPointLoad.Belastung * locPointLoad.dX / mConvFactorToM
            Next
            divisorNennerBruch = 0
            For Each locPointLoad As cPointLoad In locInputData.Geom_Rohr.Punktlasten
                divisorNennerBruch += locPointLoad.Belastung
            Next

            ' Example: G = 10 at L/2 = 1 m and one load P = 10 at dX = 150 give (10 + 15) / 20 =
            ' 1.25 m, which becomes 125 after scaling.
            locCenterOfHeaviness.X = (zählerBruch_x + dividendZaehlerBruch) / (nennerBruch_x + divisorNennerBruch)
        End If

        ' Without point loads this simply scales the geometric centre, e.g. length 200 and outer
        ' diameter 50 give (100, 25, 25).
        locCenterOfHeaviness.X *= mConvFactorToM
        locCenterOfHeaviness.Y *= mConvFactorToM
        locCenterOfHeaviness.Z *= mConvFactorToM

        Return locCenterOfHeaviness

    End Function

#End Region

    ''' <summary>
    ''' Order matters: the centre must be stored in Results before the load steps, because
    ''' CalculateAnkerLasten_LastfallBedingt reads Results.Schwerpunkt in its asymmetric branch.
    ''' </summary>
    Friend Overrides Sub Calculate(ByRef locPosition As cDataElement)
        Dim locResults As cResults = locPosition.Results
        Const mConvFactorToM As Single = 100
        Dim locInputData As cInputData = locPosition.InputData
        Dim length_m As Single = 0
        Dim diameterInner_m As Single = 0
        Dim diameterOuter_m As Single = 0
        length_m = locInputData.Geom_Rohr.BauteilLaenge / mConvFactorToM
        diameterInner_m = locInputData.Geom_Rohr.DurchmesserInnen / mConvFactorToM
        diameterOuter_m = locInputData.Geom_Rohr.DurchmesserAussen / mConvFactorToM
        'Volumen berechnen
        Dim VolumenOuter As Single = Math.PI * Math.Pow((diameterOuter_m / 2), 2) * length_m
        Dim VolumenInner As Single = Math.PI * Math.Pow((diameterInner_m / 2), 2) * length_m
        locResults.Volumen = VolumenOuter - VolumenInner

        'Gewicht des Förderguts berechnen
        locResults.Gewicht = locResults.Volumen * locInputData.SpezGewicht
        'Berechne Gesamtlast: Q_Foerd = G_Foerdergut

        For Each pl As cPointLoad In locInputData.Geom_Rohr.Punktlasten
            ' Point loads add straight onto the total weight, so Gewicht is the pipe plus every
            ' attached load.
            locResults.Gewicht += pl.Belastung
        Next

        'Schwerpunkt bestimmen
        locResults.Schwerpunkt = CalculateCenterOfHeaviness(locPosition)
        ' quick and dirty from here on:
        For Each al As cAnchor In locPosition.InputData.AnkerLage
            al.IsValid()
        Next

        ' No formwork area is computed for pipes; the value is set to zero explicitly.
        locResults.Schalungsflaeche = 0


        'Berechne Bauteillasten
        CalculateBauteilLasten(locPosition)

        'Berechne Ankerlasten
        CalculateAnkerLasten(locPosition)


        locResults = Nothing
    End Sub

    ''' <summary>
    ''' Picks the load for the group, splits it over the anchors and copies the split into the list
    ''' of that group: 0 for the Werk list, 1 for the Baustelle list.
    ''' </summary>
    Protected Overrides Sub CalculateAnkerLasten_LastfallBedingt(ByRef locPosition As cDataElement, ByVal lastfallGruppe As Integer)
        Dim locResults As cResults = locPosition.Results
        Dim locInputdata As cInputData = locPosition.InputData

        ' Any group other than 0 or 1 keeps the plain total load and fills only AnkerLasten.
        Dim Q_Foerd As Single = locResults.Gesamtlast
        If lastfallGruppe = 0 Then
            ' For group 0 the larger of the lifting and transport loads governs.
            Q_Foerd = Math.Max(locResults.Gesamtlast_WerkAbheben, locResults.Gesamtlast_WerkTransport)
        ElseIf lastfallGruppe = 1 Then
            Q_Foerd = locResults.Gesamtlast_Baustelle
        End If

        Dim runGeneric As Boolean = True

        '***************************************************************************************************************
        '   neu 24.04.2016:
        '***************************************************************************************************************
        Select Case locInputdata.AnkerAnzahl
            ' Only counts 1 and 2 set the number of load-bearing anchors here; other counts keep
            ' the value already stored in Results.
            Case 1
                locResults.AnzahlTragAnker = 1
            Case 2
                locResults.AnzahlTragAnker = 2
        End Select


        Dim Ankerlast As Single = 0

        '***************************************************************************************************************
        '   Spezielle Lösungen für bestimmte Form/Anker-Konstellationen
        '***************************************************************************************************************
        If locInputdata.AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.Rohr_ImScheitel AndAlso locInputdata.AnkerAnzahl = 2 Then

            ' Automatic mode is handled like manual full symmetry, so both anchors share the load
            ' equally.
            If locInputdata.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.automatisch _
                Or (locInputdata.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.manuell AndAlso locInputdata.AnkerSymetrie = cInputData.enAnkerSymetrie.Voll) Then
                '***********************************************************************************************************
                ' Im Automodus ist die Symmetrie stets gegeben, deshalb kann hier der gleiche Code ausgeführt werden
                ' // und Copy/Pasten vermieden werden
                '***********************************************************************************************************
                locResults.AnzahlTragAnker = 2
                ' Example: Q_Foerd = 20 over 2 anchors with Seilneigungsfaktor 1.1 gives 11 per
                ' anchor.
                Ankerlast = Q_Foerd / locResults.AnzahlTragAnker * locResults.Seilneigungsfaktor

                ' Setzen der Ankerlasten
                locResults.AnkerLasten.Clear()
                For i As Integer = 0 To locInputdata.AnkerAnzahl - 1 Step 1
                    locResults.AnkerLasten.Add(Ankerlast)
                Next

            Else ' asymmetric

                '***********************************************************************************************************
                ' benötigte Werte sammeln
                '***********************************************************************************************************
                ' --- Abstände der Ankerpaare:
                Dim d(1) As Single
                ' Anchor 0 is taken to lie left of the centre and anchor 1 right of it, so both
                ' distances are positive only in that case.
                d(0) = locResults.Schwerpunkt.X - locInputdata.AnkerLage(0).dX
                d(1) = locInputdata.AnkerLage(1).dX - locResults.Schwerpunkt.X
                ' The loads follow the lever rule: each anchor carries the share given by the
                ' other anchor's distance, so the anchor closer to the centre takes more.
                Dim abstand_gesamt As Single = d(0) + d(1)

                ' --- Schwerpunktshöhe:
                Dim hoeheSchwerpunkt As Single = Calculate_HakenHoehe(locPosition)

                ' Arrays für die Winkel (alpha) und Neigungsfaktoren definieren
                Dim alpha(1) As Single
                Dim k(1) As Single

                ' For rope or chain slings the anchor farther from the centre keeps the input
                ' angle and factor; the nearer one gets the angle atan(d / h) and the factor 1 /
                ' cos of that angle, converted between degrees and radians.
                If locInputdata.GehaengeTyp = cInputData.enGehaengeTyp.SeilKette Then
                    ' bei nicht senkrecht hängendem Bauteil:
                    If d(0) > d(1) Then
                        alpha(0) = locInputdata.Seilneigungswinkel
                        alpha(1) = Math.Atan(d(1) / hoeheSchwerpunkt) * CDbl(180 / Math.PI)
                        k(0) = locResults.Seilneigungsfaktor
                        k(1) = 1 / Math.Cos(alpha(1) * CDbl(Math.PI / 180))
                    Else
                        ' Equal distances also land here, so anchor 0 then gets the computed
                        ' angle.
                        alpha(0) = Math.Atan(d(0) / hoeheSchwerpunkt) * CDbl(180 / Math.PI)
                        alpha(1) = locInputdata.Seilneigungswinkel
                        k(0) = 1 / Math.Cos(alpha(0) * CDbl(Math.PI / 180))
                        k(1) = locResults.Seilneigungsfaktor
                    End If
                Else ' Gurt ohne Neigung
                    ' Belts are treated as vertical, so no inclination factor is applied.
                    k(0) = 1
                    k(1) = 1
                End If

                Dim Ankerlasten(1) As Single
                ' Example: centre X 125, anchors at 75 and 200 give d = 50 and 75, so anchor 0
                ' gets 75/125 = 0.6 and anchor 1 gets 0.4 of Q_Foerd, each times its factor.
                Ankerlasten(0) = Q_Foerd * d(1) / abstand_gesamt * k(0)
                Ankerlasten(1) = Q_Foerd * d(0) / abstand_gesamt * k(1)

                locResults.AnkerLasten.Clear()
                locResults.AnkerLasten.Add(Ankerlasten(0))
                locResults.AnkerLasten.Add(Ankerlasten(1))

            End If

        Else
            Ankerlast = Q_Foerd / locResults.AnzahlTragAnker * locResults.Seilneigungsfaktor


            ' Setzen der Ankerlasten
            locResults.AnkerLasten.Clear()
            For i As Integer = 0 To locInputdata.AnkerAnzahl - 1 Step 1
                locResults.AnkerLasten.Add(Ankerlast)
            Next
        End If


        ' The groups' own lists are copies, so later calls that clear AnkerLasten leave the stored
        ' Werk and Baustelle values intact.
        If lastfallGruppe = 0 Then
            locResults.AnkerLasten_Werk.Clear()
            For Each alWerk As Single In locResults.AnkerLasten
                locResults.AnkerLasten_Werk.Add(alWerk)
            Next
        ElseIf lastfallGruppe = 1 Then
            locResults.AnkerLasten_Baustelle.Clear()
            For Each alWerk As Single In locResults.AnkerLasten
                locResults.AnkerLasten_Baustelle.Add(alWerk)
            Next
        End If

        locResults = Nothing


    End Sub
    ''' <summary>
    ''' Shadows the base method of this name with an extra offset parameter. Crown anchors sit
    ''' symmetrically at centre X plus or minus the offset on top of the pipe, with Z left at 0;
    ''' otherwise both sit at centre X on opposite sides, at Y = 0 and Y = outer diameter, at half
    ''' height.
    ''' </summary>
    Protected Shadows Function SetAnchorPositions_2Anchors_Auto(ByVal locPosition As cDataElement, baseOffset_X As Single) As cPoint3D()
        Dim locPoint(1) As cPoint3D
        locPoint(0) = New cPoint3D(0, 0, 0)
        locPoint(1) = New cPoint3D(0, 0, 0)

        Dim locCenterOfHeaviness As cPoint3D = CalculateCenterOfHeaviness(locPosition)
        If locPosition.InputData.AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.Rohr_ImScheitel Then
            ' --- Ankerlage bei Rohren im Scheitel
            locPoint(0).X = locCenterOfHeaviness.X - baseOffset_X
            locPoint(0).Y = locCenterOfHeaviness.Y
            locPoint(1).X = locCenterOfHeaviness.X + baseOffset_X
            locPoint(1).Y = locCenterOfHeaviness.Y
        Else
            locPoint(0).X = locCenterOfHeaviness.X
            locPoint(0).Y = 0
            locPoint(0).Z = locPosition.InputData.Geom_Rohr.DurchmesserAussen / 2
            locPoint(1).X = locCenterOfHeaviness.X
            locPoint(1).Y = locPosition.InputData.Geom_Rohr.DurchmesserAussen
            locPoint(1).Z = locPosition.InputData.Geom_Rohr.DurchmesserAussen / 2
        End If
        Return locPoint
    End Function
    ''' <summary>
    ''' A single anchor goes directly above the centre in X and Y; the PointF has no Z, so Z is not
    ''' set.
    ''' </summary>
    Private Function SetAnchorPositions_1Anchor_Auto(ByVal schwerPunkt As cPoint3D) As System.Drawing.PointF()
        ' --- For 1 Anchor on the top of the rectangular
        Dim locPoint(0) As System.Drawing.PointF
        locPoint(0) = New System.Drawing.PointF(0, 0)
        '-> Set new AnchorPosition in the element
        locPoint(0).X = schwerPunkt.X
        locPoint(0).Y = schwerPunkt.Y
        Return locPoint
    End Function

    ''' <summary>
    ''' Anchors are placed a quarter of the pipe length either side of the centre, e.g. length 200
    ''' with the centre at 100 gives X = 50 and 150.
    ''' </summary>
    Protected Overrides Function CalculateAnchorPositions_2Anchors_Auto(ByVal localPosition As cDataElement) As Boolean
        If localPosition.InputData.AnkerAnzahl <> 2 Then Return False
        Dim mRetVal As Boolean = True
        Dim locCenterOfHeaviness As cPoint3D = CalculateCenterOfHeaviness(localPosition)
        ' --- Lokale Variablen für besseren Zugriff
        Dim locResults As cResults = localPosition.Results
        Dim locInputData As cInputData = localPosition.InputData
        Dim L As Single = locInputData.Geom_Rohr.BauteilLaenge
        '************************************************************************
        '* Auto -> 2 Anchors
        '************************************************************************
        Dim locPoint As cPoint3D() = Nothing
        'requires an additional argument for correct anchor placement with pipes
        locPoint = SetAnchorPositions_2Anchors_Auto(localPosition, L / 4)
        ' --Setze neue Ankerlagen in der Liste
        For i As Integer = 0 To locInputData.AnkerAnzahl - 1 Step 1
            ' Fields are written directly and then checked with IsValid for each anchor.
            locInputData.AnkerLage(i)._dX = locPoint(i).X
            locInputData.AnkerLage(i)._dY = locPoint(i).Y
            locInputData.AnkerLage(i)._dZ = locPoint(i).Z
            locInputData.AnkerLage(i).IsValid()
        Next
        locResults = Nothing
        Return mRetVal
    End Function
    ''' <summary>
    ''' Only X and Y of the anchor are replaced; its Z value stays as it was.
    ''' </summary>
    Protected Function CalculateAnchorPositions_1Anchor_Auto(ByVal localPosition As cDataElement) As Boolean
        If localPosition.InputData.AnkerAnzahl <> 1 Then Return False
        Dim locInputData As cInputData = localPosition.InputData
        Dim locCenterOfHeaviness As cPoint3D = CalculateCenterOfHeaviness(localPosition)
        Dim mRetVal As Boolean = True
        ' --- Lokale Variablen für besseren Zugriff
        Dim locResults As cResults = localPosition.Results
        '************************************************************************
        '* Auto -> 1 Anchor
        '************************************************************************
        Dim aPoints As System.Drawing.PointF() = Nothing
        aPoints = SetAnchorPositions_1Anchor_Auto(locCenterOfHeaviness)
        ' --Setze neue Ankerlagen in der Liste
        For i As Integer = 0 To locInputData.AnkerAnzahl - 1 Step 1
            locInputData.AnkerLage(i)._dX = aPoints(i).X
            locInputData.AnkerLage(i)._dY = aPoints(i).Y
            locInputData.AnkerLage(i).IsValid()
        Next
        locResults = Nothing
        Return mRetVal
    End Function

    ''' <summary>
    ''' Dispatches by anchor count; counts other than 1 or 2 change nothing and still return True.
    ''' </summary>
    Friend Overrides Function CalculateAnchorPositions_AutoMode(ByRef locPosition As cDataElement) As Boolean

        Select Case locPosition.InputData.AnkerAnzahl
            Case 1
                If Not CalculateAnchorPositions_1Anchor_Auto(locPosition) Then Return False
            Case 2
                If Not CalculateAnchorPositions_2Anchors_Auto(locPosition) Then Return False
        End Select

        Return True
    End Function
    ''' <summary>
    ''' Runs the same automatic placement as auto mode, so the stored anchor positions are replaced,
    ''' and the Boolean results are discarded.
    ''' </summary>
    Friend Overrides Sub CalculateAnchorPositions_UserMode(ByRef locPosition As cDataElement)

        Select Case locPosition.InputData.AnkerAnzahl
            Case 1
                CalculateAnchorPositions_1Anchor_Auto(locPosition)
            Case 2
                CalculateAnchorPositions_2Anchors_Auto(locPosition)
        End Select

    End Sub
    ''' <summary>
    ''' Acts only on pipe elements. The centre is recomputed first, so anchor placement follows the
    ''' current geometry and point loads.
    ''' </summary>
    Friend Sub UpdateAnchorPositions_UserMode(ByVal localPosition As cDataElement)
        Dim locInputData As cInputData = localPosition.InputData
        If locInputData.ElementTyp <> cInputData.enElementTyp.Rohr Then Exit Sub

        '***************************************************************************
        '   ACHTUNG: neu hinzugefügt 12.01.2017 -> auch für den benutzerpltzierten
        '   modus muss/sollte der Schwerpunkt neu errechnet werden
        '***************************************************************************
        Dim locCenterOfHeaviness As cPoint3D = CalculateCenterOfHeaviness(localPosition)

        ' --- Bilde lokales Objekt für PointF von SystemDrawing
        Dim aPoints As System.Drawing.PointF() = Nothing
        '************************** only for Anchor_Cnt 2 ************************************************
        If locInputData.AnkerAnzahl = 2 Then
            ' Only free symmetry is reset; full symmetry leaves the two user-placed anchors
            ' untouched.
            Select Case locInputData.AnkerSymetrie
                Case cInputData.enAnkerSymetrie.Frei
                    ' --- Asymetric, we have to do the reset
                    If localPosition.InputData.AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.Rohr_ImScheitel Then
                        Dim locPoint As cPoint3D() = Nothing
                        ' The smaller distance from the centre becomes the symmetric offset, e.g.
                        ' centre 125 with anchors at 75 and 200 gives 50, so the anchors move to
                        ' 75 and 175.
                        Dim baseOfsett_X As Single = Math.Min(Math.Abs(locCenterOfHeaviness.X - locInputData.AnkerLage(0).dX), Math.Abs(locCenterOfHeaviness.X - locInputData.AnkerLage(1).dX))
                        locPoint = SetAnchorPositions_2Anchors_Auto(localPosition, baseOfsett_X)
                        For i As Integer = 0 To locInputData.AnkerLage.Count - 1 Step 1
                            ' Only X is rewritten; the Y and Z the user set are kept.
                            locInputData.AnkerLage(i)._dX = locPoint(i).X
                            locInputData.AnkerLage(i).IsValid()
                        Next
                    End If
            End Select
            '***************************** for 1 Anchor ****************************************************************
        ElseIf locInputData.AnkerAnzahl = 1 Then
            ' A single anchor is always re-centred on the recomputed centre of gravity.
            CalculateAnchorPositions_1Anchor_Auto(localPosition)
        End If
    End Sub


#End Region

End Class
