' Computes mass properties, anchor loads and automatic anchor positions for a column element, on
' top of the inherited rectangular-beam calculation. Calculate turns the centimetre dimensions
' into metres, stores volume and weight (point loads included), gets the centre of gravity from
' CalculateCenterOfHeaviness, and then calls the inherited CalculateBauteilLasten and
' CalculateAnkerLasten. Anchor placement uses geometry only. One anchor goes to the plan centre at
' Z = 0. Two anchors go to both ends of the length at mid-width. Results go into the element's
' Results, and anchor coordinates are written back into InputData.AnkerLage.
Option Explicit On
Option Strict On

Public Class cCalculation_Stuetze
Inherits cCalculation_BalkenRechteck


    ''' <summary>
    ''' Works in centimetres for the centre of gravity and in metres for volume, dividing each
    ''' dimension by 100. For example, 200 × 30 × 30 cm gives 2 × 0.3 × 0.3 = 0.18 m³ and a centre
    ''' of (100, 15, 15) cm.
    ''' </summary>
    Private Sub Calculate_Stuetze_bcp(locPosition As cDataElement)

        With locPosition.Results
            Dim locMeterToCentiMeter As Single = 100

            Dim locInputData As cInputData = locPosition.InputData


            '  Berechnung der Rechenwerte  **********************************************************************************************
            Dim locBauteilLaenge As Single = 0
            Dim locBauteilBreite As Single = 0
            Dim locBauteilHoehe As Single = 0

            locBauteilLaenge = locInputData.Geom_Stuetze.BauteilLaenge
            locBauteilBreite = locInputData.Geom_Stuetze.BauteilBreite
            locBauteilHoehe = locInputData.Geom_Stuetze.BauteilDicke

            '  Berechnung der Rechenwerte  **********************************************************************************************
            .Volumen = (locBauteilLaenge / locMeterToCentiMeter * locBauteilBreite / locMeterToCentiMeter * locBauteilHoehe / locMeterToCentiMeter) 'Stuetze
            ' Unlike Calculate, point loads are not added to the weight here.
            .Gewicht = .Volumen * (locInputData.SpezGewicht)
            .Schwerpunkt.X = (locBauteilLaenge / 2)  'in cm
            .Schwerpunkt.Y = (locBauteilBreite / 2)
            .Schwerpunkt.Z = (locBauteilHoehe / 2)

        End With
    End Sub

    ''' <summary>
    ''' Works in metres, starting from the geometric centre. With point loads present, only X moves
    ''' to the weighted mean of the body's moment and the load moments about X = 0. Y and Z stay at
    ''' mid-width and mid-thickness.
    ''' </summary>
    Public Overrides Function CalculateCenterOfHeaviness(locPosition As cDataElement) As cPoint3D

        Dim locMeterToCentiMeter As Single = 100

        Dim locInputData As cInputData = locPosition.InputData

        '  Berechnung der Rechenwerte  **********************************************************************************************
        Dim locBauteilLaenge As Single = locInputData.Geom_Stuetze.BauteilLaenge / locMeterToCentiMeter
        Dim locBauteilBreite As Single = locInputData.Geom_Stuetze.BauteilBreite / locMeterToCentiMeter
        Dim locBauteilHoehe As Single = locInputData.Geom_Stuetze.BauteilDicke / locMeterToCentiMeter

        Dim locPoint As cPoint3D = New cPoint3D(locBauteilLaenge / 2, locBauteilBreite / 2, locBauteilHoehe / 2)

        If locInputData.Geom_Stuetze.Punktlasten.Count > 0 Then
            ' Worked example: for 4 × 0.3 × 0.3 m and SpezGewicht 25, the weight is 9 and the
            ' moment is 9 × 2 = 18. One load of 10 at dX = 100 cm adds a moment of 10. X = (18 +
            ' 10) / (9 + 10) ≈ 1.474 m, returned as about 147.4 cm.
            Dim locBauteilMoment As Single = locBauteilLaenge * locBauteilBreite * locBauteilHoehe * locInputData.SpezGewicht * (locBauteilLaenge / 2)
            Dim locBauteilGewicht As Single = locBauteilLaenge * locBauteilBreite * locBauteilHoehe * locInputData.SpezGewicht

            Dim locMomentPunktlasten As Single = 0
            For Each locPunktlast As cPointLoad In locInputData.Geom_Stuetze.Punktlasten
                ' dX is given in centimetres, so it is divided by 100 to match the metre lever arm
                ' of the body moment.
                locMomentPunktlasten += locPunktlast.Belastung * locPunktlast.dX / locMeterToCentiMeter
            Next
            Dim locGewichtPunktlasten As Single = 0
            For Each locPunktlast As cPointLoad In locInputData.Geom_Stuetze.Punktlasten
                locGewichtPunktlasten += locPunktlast.Belastung
            Next
            ' Bestimmung des Schwerpunktes **********************************************************************************************
            locPoint.X = (locBauteilMoment + locMomentPunktlasten) / (locBauteilGewicht + locGewichtPunktlasten)
        End If

        ' Converts back to centimetres, the same unit the point-load offsets and anchor
        ' coordinates use.
        locPoint.X *= locMeterToCentiMeter
        locPoint.Y *= locMeterToCentiMeter
        locPoint.Z *= locMeterToCentiMeter

        Return locPoint
    End Function

    Friend Overrides Sub Calculate(ByRef locPosition As cDataElement)

        With locPosition.Results

            Dim locMeterToCentiMeter As Single = 100

            Dim locInputData As cInputData = locPosition.InputData


            '  Berechnung der Rechenwerte  **********************************************************************************************
            Dim locBauteilLaenge As Single = locInputData.Geom_Stuetze.BauteilLaenge  / locMeterToCentiMeter
            Dim locBauteilBreite As Single = locInputData.Geom_Stuetze.BauteilBreite  / locMeterToCentiMeter
            Dim locBauteilHoehe As Single = locInputData.Geom_Stuetze.BauteilDicke  / locMeterToCentiMeter

            '  Berechnung der Rechenwerte  **********************************************************************************************
            .Volumen = locBauteilLaenge * locBauteilBreite * locBauteilHoehe
            ' Point-load values are added straight onto volume × SpezGewicht, so the sum treats
            ' both as the same unit.
            .Gewicht = .Volumen * (locInputData.SpezGewicht)

            For Each locPunktlast As cPointLoad In locInputData.Geom_Stuetze.Punktlasten
                .Gewicht += locPunktlast.Belastung
            Next

            ' Bestimmung des Schwerpunktes **********************************************************************************************
            .Schwerpunkt = CalculateCenterOfHeaviness(locPosition)

            For Each locAnker As cAnchor In locPosition.InputData.AnkerLage
                locAnker.IsValid()
            Next

            ' Formwork area is the length times the larger cross-section side. For example, 4 m ×
            ' max(0.3, 0.4) gives 1.6.
            .Schalungsflaeche = locBauteilLaenge * (Math.Max(locBauteilBreite, locBauteilHoehe))


            ' Gewicht and Schwerpunkt are already stored in Results by this point, so they are
            ' available to the inherited load and anchor steps.
            CalculateBauteilLasten(locPosition)


            CalculateAnkerLasten(locPosition)

        End With

    End Sub


    ''' <summary>
    ''' The load case selects the total. Group 0 (works) uses the larger of the lifting and
    ''' transport totals and copies the result into AnkerLasten_Werk. Group 1 (site) uses
    ''' Gesamtlast_Baustelle and copies into AnkerLasten_Baustelle. Any other value keeps Gesamtlast
    ''' and fills only AnkerLasten.
    ''' </summary>
    Protected Overrides Sub CalculateAnkerLasten_LastfallBedingt(ByRef locPosition As cDataElement, ByVal lastfallGruppe As Integer)

        With locPosition.Results

            Dim locInputData As cInputData = locPosition.InputData

            Dim locResultingLoad As Single = .Gesamtlast

            If lastfallGruppe = 0 Then ' langfall = 0 = Werk
                locResultingLoad = Math.Max(.Gesamtlast_WerkAbheben, .Gesamtlast_WerkTransport)
            ElseIf lastfallGruppe = 1 Then ' langfall = 1 = Baustelle
                locResultingLoad = .Gesamtlast_Baustelle
            End If

            ' For anchor counts other than 1 or 2, AnzahlTragAnker keeps whatever value it already
            ' had.
            Select Case locInputData.AnkerAnzahl
                Case 1
                    .AnzahlTragAnker = 1
                Case 2
                    .AnzahlTragAnker = 2
            End Select

            '  Berechnung der Ankerlasten *********************************************************************************************
            Dim locAnkerLast As Single = 0

            '  Normalanordnung bei rechteckigem Bauteil 

            locAnkerLast = (locResultingLoad / .AnzahlTragAnker)
            ' Every anchor gets an equal share of the load. For example, a total of 20 with two
            ' load-bearing anchors gives 10 each.
            .AnkerLasten.Clear()


            ' Writes one entry per anchor, so AnkerLasten always has exactly AnkerAnzahl items
            ' after this loop.
            For i As Integer = 0 To locInputData.AnkerAnzahl - 1
                .AnkerLasten.Add(locAnkerLast)
            Next

            ' Copies the list just built, so the works and site lists each keep their own case
            ' after the other case runs.
            If lastfallGruppe = 0 Then
                .AnkerLasten_Werk.Clear()

                For Each locAnkerLast_Baustelle As Single In .AnkerLasten
                    .AnkerLasten_Werk.Add(locAnkerLast_Baustelle)
                Next
            ElseIf lastfallGruppe = 1 Then
                .AnkerLasten_Baustelle.Clear()


                For Each locAnkerLast_Baustelle As Single In .AnkerLasten
                    .AnkerLasten_Baustelle.Add(locAnkerLast_Baustelle)
                Next

            End If
        End With

    End Sub

    ''' <summary>
    ''' Shadows hides any base member of the same name for calls made inside this class. Puts anchor
    ''' 0 at X = 0 and anchor 1 at X = BauteilLaenge, both at mid-width and height dZ, all in
    ''' centimetres.
    ''' </summary>
    Private Shadows Function SetAnchorPositions_2Anchors_Auto(locPosition As cDataElement, dZ As Single) As cPoint3D()
        Dim locPoint(1) As cPoint3D
        locPoint(0) = New cPoint3D(0, 0, 0)
        locPoint(1) = New cPoint3D(0, 0, 0)

        '----
        locPoint(0).X = 0
        locPoint(0).Y = locPosition.InputData.Geom_Stuetze.BauteilBreite / 2
        locPoint(0).Z = dZ

        locPoint(1).X = locPosition.InputData.Geom_Stuetze.BauteilLaenge
        locPoint(1).Y = locPoint(0).Y
        locPoint(1).Z = dZ

        Return locPoint
    End Function

    ''' <summary>
    ''' Places the single anchor at the plan centre on the bottom face, Z = 0.
    ''' </summary>
    Private Function SetAnchorPositions_1Anchor_Auto(locPosition As cDataElement, dZ As Single) As cPoint3D()
        Dim locPoint(0) As cPoint3D
        locPoint(0) = New cPoint3D(0, 0, 0)

        '----
        locPoint(0).X = locPosition.InputData.Geom_Stuetze.BauteilLaenge / 2
        locPoint(0).Y = locPosition.InputData.Geom_Stuetze.BauteilBreite / 2
        locPoint(0).Z = 0

        Return locPoint
    End Function


    ''' <summary>
    ''' Returns False unless there are exactly two anchors. The height is three quarters of
    ''' BauteilDicke, so a thickness of 40 cm puts both anchors at Z = 30. AnkerLage must already
    ''' hold at least two entries.
    ''' </summary>
    Protected Overrides Function CalculateAnchorPositions_2Anchors_Auto(localPosition As cDataElement) As Boolean
        If Not localPosition.InputData.AnkerAnzahl = 2 Then
            Return False
        End If

        With localPosition.InputData
            Dim locReturn As Boolean = True
            Dim locPoint() As cPoint3D = Nothing
            Dim locBauteilHoehe As Single = CSng(.Geom_Stuetze.BauteilDicke * 0.75)
            locPoint = SetAnchorPositions_2Anchors_Auto(localPosition, locBauteilHoehe)

            For i As Integer = 0 To .AnkerAnzahl - 1
                .AnkerLage(i)._dX = locPoint(i).X
                .AnkerLage(i)._dY = locPoint(i).Y
                .AnkerLage(i)._dZ = locPoint(i).Z
                .AnkerLage(i).IsValid()

            Next

            Return locReturn
        End With

    End Function

    ''' <summary>
    ''' Returns False unless there is exactly one anchor. Otherwise it writes the centred bottom
    ''' position into AnkerLage(0).
    ''' </summary>
    Protected Function CalculateAnchorPositions_1Anchor_Auto(localPosition As cDataElement) As Boolean
        If Not localPosition.InputData.AnkerAnzahl = 1 Then
            Return False
        End If

        With localPosition.InputData
            Dim locReturn As Boolean = True
            Dim locPoint() As cPoint3D = Nothing
            Dim locBauteilHoehe As Single = 0
            locPoint = SetAnchorPositions_1Anchor_Auto(localPosition, locBauteilHoehe)

            For i As Integer = 0 To .AnkerAnzahl - 1
                .AnkerLage(i)._dX = locPoint(i).X
                .AnkerLage(i)._dY = locPoint(i).Y
                .AnkerLage(i)._dZ = locPoint(i).Z
                .AnkerLage(i).IsValid()

            Next

            Return locReturn
        End With

    End Function

    ''' <summary>
    ''' Dispatches on the anchor count. Counts other than 1 or 2 fall through, return True, and
    ''' leave AnkerLage untouched.
    ''' </summary>
    Friend Overrides Function CalculateAnchorPositions_AutoMode(ByRef locPosition As cDataElement) As Boolean

        With locPosition.InputData

            Select Case .AnkerAnzahl
                Case 1
                    If Not CalculateAnchorPositions_1Anchor_Auto(locPosition) Then Return False
                Case 2
                    If Not CalculateAnchorPositions_2Anchors_Auto(locPosition) Then Return False
            End Select

        End With

        Return True

    End Function

    ''' <summary>
    ''' Runs the same automatic placement as auto mode and ignores the Boolean result. Any
    ''' coordinates already in AnkerLage for one or two anchors are replaced.
    ''' </summary>
    Friend Overrides Sub CalculateAnchorPositions_UserMode(ByRef locPosition As cDataElement)
        With locPosition.InputData

            Select Case .AnkerAnzahl
                Case 1
                    CalculateAnchorPositions_1Anchor_Auto(locPosition)
                Case 2
                    CalculateAnchorPositions_2Anchors_Auto(locPosition)
            End Select
        End With
    End Sub

    ''' <summary>
    ''' Acts only on column elements. Reading AnkerLage(0) needs at least one anchor entry. For two
    ''' anchors, the existing Z of the first anchor is kept as the common height. For one anchor, Z
    ''' is reset to 0.
    ''' </summary>
    Friend Sub UpdateAnchorPositions_UserMode(localPosition As cDataElement)
        With localPosition.InputData
            If Not .ElementTyp = cInputData.enElementTyp.Stuetze Then Return

            Dim locPointSchwerpunkt As cPoint3D = CalculateCenterOfHeaviness(localPosition)
            Dim locPoint() As cPoint3D = Nothing
            Dim locBauteilHoehe As Single = .AnkerLage(0)._dZ

            If .AnkerAnzahl = 1 Then
                locPoint = SetAnchorPositions_1Anchor_Auto(localPosition, locBauteilHoehe)
            ElseIf .AnkerAnzahl = 2 Then
                locPoint = SetAnchorPositions_2Anchors_Auto(localPosition, locBauteilHoehe)
            End If

            ' Anchor counts other than 1 or 2 leave locPoint as Nothing, so the method returns
            ' without changing any anchor.
            If locPoint Is Nothing Then Return

            For i As Integer = 0 To .AnkerAnzahl - 1
                .AnkerLage(i)._dX = locPoint(i).X
                .AnkerLage(i)._dY = locPoint(i).Y
                .AnkerLage(i)._dZ = locPoint(i).Z
                .AnkerLage(i).IsValid()
            Next
        End With

    End Sub

End Class
