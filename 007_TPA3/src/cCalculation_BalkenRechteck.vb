''' <summary>
''' Calculates volume, weight, centre of gravity, anchor positions and per-anchor loads for a
''' rectangular beam held in a cDataElement. Results go into its Results object, and anchor
''' coordinates go into InputData.AnkerLage. Calculate fills Volumen, Gewicht, Schwerpunkt and
''' Schalungsflaeche first, then calls CalculateBauteilLasten and CalculateAnkerLasten. Those later
''' steps read the earlier Results fields, so the order of the calls matters. Anchor layouts are
''' built as PointF arrays placed around the centre of gravity, then written back through
''' SaveAnchorPositions, which also derives a Z height for Balken_Binder elements.
''' CalculateAnkerLasten_LastfallBedingt splits one load-case group's total load over 2 or 4
''' anchors, either evenly or by lever arms, applies rope inclination factors, and copies the result
''' into the Werk or Baustelle list.
''' </summary>
Public Class cCalculation_BalkenRechteck
    Inherits cCalculationBase

    ''' <summary>
    ''' Only forwards to the base constructor; this class keeps no fields of its own, and all state
    ''' lives in the cDataElement passed to each method.
    ''' </summary>
    Public Sub New()
        MyBase.New()

    End Sub


#Region " Schwerpunkt "

    ''' <summary>
    ''' Works on dimensions divided by 100, starts from the geometric midpoint, and corrects only X
    ''' when point loads exist, then multiplies all three coordinates by 100 again. The result is
    ''' therefore in the same units as the input dimensions. Y and Z always stay at half width and
    ''' half thickness.
    ''' </summary>
    Public Overridable Function CalculateCenterOfHeaviness(ByVal locPosition As cDataElement) As cPoint3D
        ' The same factor divides here and multiplies at the end, so it cancels for the
        ' coordinates; it matters only for the weights and moments, which are formed from the
        ' scaled values.
        Dim lInt_MM As Single = 100.0F
        Dim lv_InputData As cInputData = locPosition.InputData

        Dim laenge As Single = lv_InputData.Geom_BalkenRechteck.BauteilLaenge / lInt_MM
        Dim breite As Single = lv_InputData.Geom_BalkenRechteck.BauteilBreite / lInt_MM
        Dim dicke As Single = lv_InputData.Geom_BalkenRechteck.BauteilDicke / lInt_MM

        Dim Schwerpunkt As New cPoint3D(laenge / 2.0F, breite / 2.0F, dicke / 2.0F)

        ' With an empty point-load list the centre of gravity is the geometric centre of the box.
        If lv_InputData.Geom_BalkenRechteck.Punktlasten.Count > 0 Then
            Dim Mo_x As Single
            Dim Mo_g As Single
            Dim GewichtBauteil As Single
            Dim GewichtPunktlasten As Single

            'Berechnung ohne Punktlasten
            Mo_x = laenge * breite * dicke * lv_InputData.SpezGewicht * (laenge / 2.0F)
            ' The body moment about x = 0 is this weight times half the length, as in the line
            ' above; e.g. 600 x 40 x 20 gives 6 x 0.4 x 0.2 = 0.48, times SpezGewicht 25 = 12, and
            ' Mo_x = 12 x 3 = 36.
            GewichtBauteil = laenge * breite * dicke * lv_InputData.SpezGewicht

            'Berechnung Beiwerte Punktlasten
            Mo_g = 0
            ' Each lever arm dX is scaled by the same 100 as the length, so Mo_g and Mo_x use the
            ' same units; e.g. Belastung 6 at dX 500 adds 6 x 5 = 30.
            For Each p As cPointLoad In lv_InputData.Geom_BalkenRechteck.Punktlasten
                Mo_g += p.Belastung * p.dX / lInt_MM
            Next

            ' The summed point loads join the body weight in the denominator; continuing the
            ' example, X = (36 + 30) / (12 + 6) = 3.667, which becomes 366.7 after scaling back.
            GewichtPunktlasten = 0
            For Each p As cPointLoad In lv_InputData.Geom_BalkenRechteck.Punktlasten
                GewichtPunktlasten += p.Belastung
            Next

            'Momentengleichgewicht um y-Absolutpunkt
            Schwerpunkt.X = (Mo_x + Mo_g) / (GewichtBauteil + GewichtPunktlasten)

        End If

        ' Scales back to input units; without this step the anchor offsets, which are based on
        ' unscaled lengths, would not match the coordinate system.
        Schwerpunkt.X *= lInt_MM
        Schwerpunkt.Y *= lInt_MM
        Schwerpunkt.Z *= lInt_MM

        Return Schwerpunkt
    End Function

#End Region

#Region " Anker Positionierung "

    'liefert True falls erfolgreich (wenn entsprechend vorgesehen, zumindest einige valide Ankerpositionen ermittelt), sonst False
    Friend Overridable Function CalculateAnchorPositions_AutoMode(ByRef locPosition As cDataElement) As Boolean
        'vgl. Anhang "Bemessung von Betonbauteilen" 
        Dim bCalculationSuccess As Boolean = True 'zunächst Erfolg unterstellen

        ' Only counts of 2 and 4 are dispatched; any other anchor count places nothing and returns
        ' the initial True.
        Select Case locPosition.InputData.AnkerAnzahl
            Case 2
                ' In this class the 2-anchor routine returns True whenever AnkerAnzahl is 2, so
                ' here the result is True in practice unless an override behaves differently.
                bCalculationSuccess = CalculateAnchorPositions_2Anchors_Auto(locPosition)
            Case 4
                bCalculationSuccess = CalculateAnchorPositions_4Anchors_Auto(locPosition)
        End Select

        Return bCalculationSuccess
    End Function

    ''' <summary>
    ''' Uses the same automatic placement routines as the auto mode, and the success flag they
    ''' return is not passed on; user-defined positions are handled separately by
    ''' UpdateAnchorPositions_UserMode.
    ''' </summary>
    Friend Overridable Sub CalculateAnchorPositions_UserMode(ByRef locPosition As cDataElement)
        'vgl. Anhang "Bemessung von Betonbauteilen" 
        Select Case locPosition.InputData.AnkerAnzahl
            Case 2
                CalculateAnchorPositions_2Anchors_Auto(locPosition)
            Case 4
                CalculateAnchorPositions_4Anchors_Auto(locPosition)
        End Select
    End Sub

    ''' <summary>
    ''' Places two anchors symmetrically about the centre of gravity at a quarter of the element
    ''' length on each side, then stores them through SaveAnchorPositions. Returns False only when
    ''' the anchor count is not 2.
    ''' </summary>
    Protected Overridable Function CalculateAnchorPositions_2Anchors_Auto(ByVal localPosition As cDataElement) As Boolean
        'Setzen der Koordinaten automatisch anordnen, bei 2 Anker
        If localPosition.InputData.AnkerAnzahl <> 2 Then Return False
        Dim bolValidPositions As Boolean = True 'zunächst Erfolg unterstellen

        Dim cogPosition As cPoint3D = CalculateCenterOfHeaviness(localPosition)
        With localPosition.Results
            Dim lv_InputData As cInputData = localPosition.InputData
            Dim BauteilLaenge As Single = 0
            ' The length is taken from the geometry matching ElementTyp; any other type leaves 0,
            ' which puts both anchors on the centre of gravity.
            Select Case lv_InputData.ElementTyp
                Case cInputData.enElementTyp.Balken_Rechteck
                    BauteilLaenge = lv_InputData.Geom_BalkenRechteck.BauteilLaenge
                Case cInputData.enElementTyp.Balken_Doppel_T_Traeger
                    BauteilLaenge = lv_InputData.Geom_BalkenDoppelTtraeger.BauteilLaenge
                Case cInputData.enElementTyp.Balken_Binder
                    BauteilLaenge = lv_InputData.Geom_BalkenBinder.BauteilLaenge
                Case cInputData.enElementTyp.Rohr
                    BauteilLaenge = lv_InputData.Geom_Rohr.BauteilLaenge
            End Select

            Dim locAnchorLocation() As System.Drawing.PointF = Nothing

            ' E.g. length 600 gives an offset of 150; with the centre of gravity at X = 300 the
            ' anchors land at 150 and 450.
            locAnchorLocation = SetAnchorPositions_2Anchors_Auto(localPosition, BauteilLaenge / 4)
            SaveAnchorPositions(localPosition, locAnchorLocation)

        End With
        Return bolValidPositions
    End Function

    ''' <summary>
    ''' Copies X and Y of each anchor into InputData.AnkerLage for indexes 0 to AnkerAnzahl - 1, so
    ''' the array must hold at least AnkerAnzahl points. For Balken_Binder it also overwrites Z with
    ''' a height interpolated linearly between BinderHoeheStart at x = 0, BinderHoeheMitte at
    ''' KnickAchse and BinderHoeheEnde at BauteilLaenge.
    ''' </summary>
    Protected Sub SaveAnchorPositions(localPosition As cDataElement, arrAnchorLocation As System.Drawing.PointF())
        Dim lv_InputData As cInputData = localPosition.InputData
        With lv_InputData
            For i As Integer = 0 To lv_InputData.AnkerAnzahl - 1
                .AnkerLage(i)._dX = arrAnchorLocation(i).X
                .AnkerLage(i)._dY = arrAnchorLocation(i).Y
                ' Only Binder elements get a computed Z; for all other types the existing _dZ of
                ' each anchor is left untouched.
                If .ElementTyp = cInputData.enElementTyp.Balken_Binder Then
                    'Ankerposition Höhe überschreiben
                    If .AnkerLage(i)._dX < .Geom_BalkenBinder.KnickAchse Then
                        ' A KnickAchse of 0 would make the interpolation below divide by zero, so
                        ' the start height is used directly.
                        If (.Geom_BalkenBinder.KnickAchse = 0) Then
                            .AnkerLage(i)._dZ = .Geom_BalkenBinder.BinderHoeheStart
                        Else
                            ' Both branches describe the same straight line from start to middle
                            ' height, written so that the height difference is never negative;
                            ' e.g. start 80, middle 120, KnickAchse 500, x = 250 gives 40 x 250 /
                            ' 500 + 80 = 100.
                            If (.Geom_BalkenBinder.BinderHoeheMitte > .Geom_BalkenBinder.BinderHoeheStart) Then
                                .AnkerLage(i)._dZ = ((.Geom_BalkenBinder.BinderHoeheMitte - .Geom_BalkenBinder.BinderHoeheStart) * .AnkerLage(i)._dX) / (.Geom_BalkenBinder.KnickAchse)
                                .AnkerLage(i)._dZ += .Geom_BalkenBinder.BinderHoeheStart
                            Else
                                ' At x = 0 this yields the start height and at x = KnickAchse the
                                ' middle height, matching the other branch.
                                .AnkerLage(i)._dZ = ((.Geom_BalkenBinder.BinderHoeheStart - .Geom_BalkenBinder.BinderHoeheMitte) * (.Geom_BalkenBinder.KnickAchse - .AnkerLage(i)._dX)) / (.Geom_BalkenBinder.KnickAchse)
                                .AnkerLage(i)._dZ += .Geom_BalkenBinder.BinderHoeheMitte
                            End If
                        End If
                    Else
                        ' When the kink lies at the very end, BauteilLaenge - KnickAchse would be
                        ' zero, so the end height is used directly.
                        If (.Geom_BalkenBinder.KnickAchse = .Geom_BalkenBinder.BauteilLaenge) Then
                            .AnkerLage(i)._dZ = .Geom_BalkenBinder.BinderHoeheEnde
                        Else
                            If (.Geom_BalkenBinder.BinderHoeheMitte > .Geom_BalkenBinder.BinderHoeheEnde) Then
                                ' E.g. middle 120, end 80, length 1000, KnickAchse 500, x = 750:
                                ' 40 x 250 / 500 + 80 = 100; at x = KnickAchse this yields the
                                ' middle height.
                                .AnkerLage(i)._dZ = ((.Geom_BalkenBinder.BinderHoeheMitte - .Geom_BalkenBinder.BinderHoeheEnde) * (.Geom_BalkenBinder.BauteilLaenge - .AnkerLage(i)._dX)) / (.Geom_BalkenBinder.BauteilLaenge - .Geom_BalkenBinder.KnickAchse)
                                .AnkerLage(i)._dZ += .Geom_BalkenBinder.BinderHoeheEnde
                            Else
                                .AnkerLage(i)._dZ = ((.Geom_BalkenBinder.BinderHoeheEnde - .Geom_BalkenBinder.BinderHoeheMitte) * (.AnkerLage(i)._dX - .Geom_BalkenBinder.KnickAchse)) / (.Geom_BalkenBinder.BauteilLaenge - .Geom_BalkenBinder.KnickAchse)
                                .AnkerLage(i)._dZ += .Geom_BalkenBinder.BinderHoeheMitte
                            End If
                        End If
                    End If
                End If
                lv_InputData.AnkerLage(i).IsValid()
            Next
        End With
    End Sub

    ''' <summary>
    ''' Places four evenly spaced anchors about the centre of gravity using a sixth of the length as
    ''' spacing, then stores them. Returns False only when the anchor count is not 4.
    ''' </summary>
    Protected Overridable Function CalculateAnchorPositions_4Anchors_Auto(ByVal localPosition As cDataElement) As Boolean
        'Setzen der Koordinaten automatisch anordnen, bei 4 Anker
        If localPosition.InputData.AnkerAnzahl <> 4 Then Return False
        Dim bolValidPositions As Boolean = True 'zunächst Erfolg unterstellen

        Dim cogPosition As cPoint3D = CalculateCenterOfHeaviness(localPosition)
        With localPosition.Results
            Dim lv_InputData As cInputData = localPosition.InputData
            Dim BauteilLaenge As Single = 0
            ' Unlike the 2-anchor case, Rohr is not listed here, so for Rohr the length stays 0
            ' and all four anchors coincide.
            Select Case lv_InputData.ElementTyp
                Case cInputData.enElementTyp.Balken_Rechteck
                    BauteilLaenge = lv_InputData.Geom_BalkenRechteck.BauteilLaenge
                Case cInputData.enElementTyp.Balken_Doppel_T_Traeger
                    BauteilLaenge = lv_InputData.Geom_BalkenDoppelTtraeger.BauteilLaenge
                Case cInputData.enElementTyp.Balken_Binder
                    BauteilLaenge = lv_InputData.Geom_BalkenBinder.BauteilLaenge
            End Select

            Dim locAnchorLocation() As System.Drawing.PointF = Nothing
            ' E.g. length 600 gives an offset of 100; with the centre of gravity at 300 the
            ' anchors sit at 100, 200, 400 and 500.
            locAnchorLocation = SetAnchorPositions_4Anchors_Auto(localPosition, BauteilLaenge / 6.0F)
            SaveAnchorPositions(localPosition, locAnchorLocation)

        End With
        Return bolValidPositions
    End Function

    ''' <summary>
    ''' Returns the anchors ordered left to right along X, with index 0 the farthest left at -2
    ''' offsets and index 3 the farthest right at +2 offsets. All share the Y of the centre of
    ''' gravity.
    ''' </summary>
    Protected Overridable Function SetAnchorPositions_4Anchors_Auto(ByVal locPosition As cDataElement, ByVal baseOffset_X As Single) As System.Drawing.PointF()
        'Festlegen, auf welchen Positionen die Anker positioniert werden
        Dim lAnchorPositions As System.Drawing.PointF() = New System.Drawing.PointF() { _
            New System.Drawing.PointF(0, 0), _
            New System.Drawing.PointF(0, 0), _
            New System.Drawing.PointF(0, 0), _
            New System.Drawing.PointF(0, 0)} 'für jeden Anker (1, 2, 3 oder 4) die Koordinaten x,y

        Dim cogPosition As cPoint3D = CalculateCenterOfHeaviness(locPosition)

        'Anker 1
        lAnchorPositions(0).X = cogPosition.X - 2 * baseOffset_X
        lAnchorPositions(0).Y = cogPosition.Y

        'Anker 2
        lAnchorPositions(1).X = cogPosition.X - baseOffset_X
        lAnchorPositions(1).Y = cogPosition.Y

        'Anker 3
        lAnchorPositions(2).X = cogPosition.X + baseOffset_X
        lAnchorPositions(2).Y = cogPosition.Y

        'Anker 4
        lAnchorPositions(3).X = cogPosition.X + 2 * baseOffset_X
        lAnchorPositions(3).Y = cogPosition.Y

        Return lAnchorPositions

    End Function

    ''' <summary>
    ''' Same left-to-right layout as the automatic version, but the inner pair (indexes 1 and 2) and
    ''' the outer pair (indexes 0 and 3) take independent offsets, so the spacing need not be even.
    ''' </summary>
    Private Function SetAnchorPositions_4Anchors_User(ByVal locPosition As cDataElement, ByVal offsetX_Near As Single, ByVal offsetX_Far As Single) As System.Drawing.PointF()
        'Festlegen, auf welchen Positionen die Anker positioniert werden
        Dim lAnchorPositions As System.Drawing.PointF() = New System.Drawing.PointF() { _
            New System.Drawing.PointF(0, 0), _
            New System.Drawing.PointF(0, 0), _
            New System.Drawing.PointF(0, 0), _
            New System.Drawing.PointF(0, 0)} 'für jeden Anker (1, 2, 3 oder 4) die Koordinaten x,y

        Dim cogPosition As cPoint3D = CalculateCenterOfHeaviness(locPosition)

        'Anker 1
        lAnchorPositions(0).X = cogPosition.X - offsetX_Far
        lAnchorPositions(0).Y = cogPosition.Y

        'Anker 2
        lAnchorPositions(1).X = cogPosition.X - offsetX_Near
        lAnchorPositions(1).Y = cogPosition.Y

        'Anker 3
        lAnchorPositions(2).X = cogPosition.X + offsetX_Near
        lAnchorPositions(2).Y = cogPosition.Y

        'Anker 4
        lAnchorPositions(3).X = cogPosition.X + offsetX_Far
        lAnchorPositions(3).Y = cogPosition.Y

        Return lAnchorPositions

    End Function

    ''' <summary>
    ''' Index 0 lies left and index 1 right of the centre of gravity, both at the same Y; the later
    ''' lever-arm formulas depend on this ordering.
    ''' </summary>
    Protected Overridable Function SetAnchorPositions_2Anchors_Auto(ByVal locPosition As cDataElement, ByVal baseOffset_X As Single) As System.Drawing.PointF()
        'Festlegen, auf welchen Positionen die Anker positioniert werden
        Dim lAnchorPositions As System.Drawing.PointF() = New System.Drawing.PointF() { _
            New System.Drawing.PointF(0, 0), _
            New System.Drawing.PointF(0, 0)} 'für jeden Anker (1 oder 2) die Koordinaten x,y

        Dim cogPosition As cPoint3D = CalculateCenterOfHeaviness(locPosition)

        'Anker 1
        lAnchorPositions(0).X = cogPosition.X - baseOffset_X
        lAnchorPositions(0).Y = cogPosition.Y

        'Anker 2
        lAnchorPositions(1).X = cogPosition.X + baseOffset_X
        lAnchorPositions(1).Y = cogPosition.Y

        Return lAnchorPositions
    End Function
#End Region

#Region " Bauteillast "

    ''' <summary>
    ''' Fills the three load-case totals and the rope inclination factor in Results. It needs
    ''' Results.Gewicht and Results.Schalungsflaeche to be set beforehand. A disabled load-case
    ''' group leaves its total at 0, and Gesamtlast becomes the largest of the three.
    ''' </summary>
    Protected Overridable Sub CalculateBauteilLasten(ByRef locPosition As cDataElement)
        Dim lv_InputData As cInputData = locPosition.InputData
        With locPosition.Results
            'Gesamtlasten
            Dim locLast As Single = 0
            Dim locLast_WerkAbheben As Single = 0
            Dim locLast_WerkTransport As Single = 0
            Dim locLast_Baustelle As Single = 0

            ' Lifting adds formwork adhesion to the weight, while transport multiplies the weight
            ' by the shock factor.
            If lv_InputData.LastfallGruppe_Werk Then
                'Lastfall
                '  Werk Abheben und Umsetzen
                '  Kippen im Betrieb
                '  Transportzustand
                If locPosition.InputData.ElementTyp = cInputData.enElementTyp.Rohr Or _
                    locPosition.InputData.ElementTyp = cInputData.enElementTyp.SchachtKasten_Rund Or _
                    locPosition.InputData.ElementTyp = cInputData.enElementTyp.SchachtKasten_Rechteckig Then
                    ' Pipe and shaft types get no formwork adhesion at all.
                    .Schalungshaftung = 0
                Else
                    .Schalungshaftung = Calculate_Schalungshaftung(.Schalungsflaeche, .Gewicht, lv_InputData.Schalungshaftung)
                End If

                If lv_InputData.AnkerVerwendung = cInputData.enAnkerVerwendung.Aufstellanker Then
                    ' With Aufstellanker the lifting load is halved; e.g. weight 12 plus adhesion
                    ' 4 gives 8 instead of 16.
                    locLast_WerkAbheben = (.Gewicht + .Schalungshaftung) / 2.0F
                Else
                    locLast_WerkAbheben = .Gewicht + .Schalungshaftung
                End If

                ' The transport case ignores adhesion; e.g. weight 12 with Stossfaktor_Werk 1.5
                ' gives 18.
                locLast_WerkTransport = .Gewicht * lv_InputData.Stossfaktor_Werk
            End If

            If lv_InputData.LastfallGruppe_Baustelle Then
                'Lastfall
                '  Baustellenlasten
                '  Montagezustand
                locLast_Baustelle = .Gewicht * lv_InputData.Stossfaktor_Baustelle
            End If

            ' E.g. lifting 16, transport 18 and site 15 give a Gesamtlast of 18; a group that is
            ' switched off contributes 0 and so never wins.
            locLast = Math.Max(locLast_WerkAbheben, locLast_WerkTransport)
            locLast = Math.Max(locLast, locLast_Baustelle)

            ' The factor 1 / cos(angle) is stored but not applied to Gesamtlast here; the
            ' anchor-load step multiplies it in. E.g. 45 degrees gives about 1.414 and 60 degrees
            ' gives 2. Rope or chain uses it for every anchor count except 1, a Traverse only with
            ' 4 anchors, and every other suspension type gets 1.
            If lv_InputData.GehaengeTyp = cInputData.enGehaengeTyp.SeilKette Then
                If Not lv_InputData.AnkerAnzahl = 1 Then
                    .Seilneigungsfaktor = 1.0F / Math.Cos(lv_InputData.Seilneigungswinkel * (Math.PI / 180.0F))
                Else
                    .Seilneigungsfaktor = 1.0F
                End If
            Else
                If lv_InputData.GehaengeTyp = cInputData.enGehaengeTyp.Traverse Then
                    If lv_InputData.AnkerAnzahl = 4 Then
                        .Seilneigungsfaktor = 1.0F / Math.Cos(lv_InputData.Seilneigungswinkel * (Math.PI / 180.0F))
                    Else
                        .Seilneigungsfaktor = 1.0F
                    End If
                Else
                    .Seilneigungsfaktor = 1.0F
                End If
            End If

            .Gesamtlast_WerkAbheben = locLast_WerkAbheben
            .Gesamtlast_WerkTransport = locLast_WerkTransport
            .Gesamtlast_Baustelle = locLast_Baustelle
            .Gesamtlast = locLast
        End With
    End Sub

#End Region

#Region " Anker, Hilfsmittel, Beschläge "

#Region " Ankerlasten "
    ''' <summary>
    ''' Picks the total load for the requested group: 0 takes the larger of the two Werk totals, 1
    ''' takes the Baustelle total, and any other value keeps the overall Gesamtlast. It then fills
    ''' Results.AnkerLasten for 2 or 4 anchors and copies that list into the matching per-group
    ''' list.
    ''' </summary>
    Protected Overrides Sub CalculateAnkerLasten_LastfallBedingt(ByRef locPosition As cDataElement, lastfallGruppe As Integer)
        With locPosition.Results
            Dim lv_InputData As cInputData = locPosition.InputData
            Dim Gesamtlast As Single = .Gesamtlast
            If lastfallGruppe = 0 Then '0=werk
                Gesamtlast = Math.Max(.Gesamtlast_WerkAbheben, .Gesamtlast_WerkTransport)
            Else
                If lastfallGruppe = 1 Then '1=baustelle
                    Gesamtlast = .Gesamtlast_Baustelle
                End If
            End If

            Dim calcAnchorLoad As Boolean = False

            Select Case lv_InputData.AnkerAnzahl
                Case 2

                    ' Automatic placement, or manual placement with full symmetry, is treated as
                    ' an even split across the anchors; free manual placement uses the lever rule
                    ' below.
                    If lv_InputData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.automatisch Or _
                            (lv_InputData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.manuell AndAlso _
                             lv_InputData.AnkerSymetrie = cInputData.enAnkerSymetrie.Voll) Then
                        'Automatisch: Last gleichverteilt auf alle Anker

                        calcAnchorLoad = True

                        Dim AnchorLoad As Single = 0
                        .AnzahlTragAnker = 2
                        ' Division and multiplication evaluate left to right, so this is
                        ' (Gesamtlast / 2) x factor; e.g. 12 with factor 1.414 gives about 8.49
                        ' per anchor.
                        AnchorLoad = Gesamtlast / .AnzahlTragAnker * .Seilneigungsfaktor
                        .AnkerLasten.Clear()
                        For i As Integer = 0 To lv_InputData.AnkerAnzahl - 1
                            .AnkerLasten.Add(AnchorLoad)
                        Next
                    Else
                        ' With freely placed anchors the load follows each anchor's horizontal
                        ' distance from the centre of gravity.
                        calcAnchorLoad = True

                        .AnzahlTragAnker = 2

                        'Planung(Balken, 2 Anker, manuell , frei)

                        'Koordinaten der Anker und der Schwerpunkt aus Plan auslesen und radialen Abstand der Anker zum Schwerpunkt berechnen (sh. Skizze)
                        Dim radialeAnkerAbstaende(1) As Single   '=> Abstand in mm horizontal
                        Dim radialeHakenHoehe As Single          '=> Hakenhöhe (in z-Richtung) in mm 

                        ' Alphaz=sin(Alpha)
                        ' sin(Alpha)=Az /zr
                        ' cos(Alpha)=Hz /zr
                        ' Hakenhöhe Hz = zr * cos(Alpha)
                        ' Radialer Anker Abstand Az = L * cos(Alphaz)

                        'Definition von radialer Achse von Anker, sh. Skizze

                        radialeAnkerAbstaende(0) = .Schwerpunkt.X - lv_InputData.AnkerLage(0).dX 'Anker_1 
                        ' Both distances are positive when anchor 0 lies left and anchor 1 right
                        ' of the centre of gravity, the order the placement routines produce.
                        radialeAnkerAbstaende(1) = lv_InputData.AnkerLage(1).dX - .Schwerpunkt.X 'Anker_2 

                        Dim radialeAnkerAbstand As Single = radialeAnkerAbstaende(0) + radialeAnkerAbstaende(1)

                        ' The hook height serves as the vertical leg for deriving the rope angle
                        ' of the nearer anchor.
                        radialeHakenHoehe = Calculate_HakenHoehe(locPosition)

                        Dim seilneigung(1) As Single
                        Dim seilneigungsfaktor(1) As Single

                        If lv_InputData.GehaengeTyp = cInputData.enGehaengeTyp.SeilKette Then
                            ' The anchor farther from the centre of gravity keeps the input angle
                            ' and stored factor, while the nearer one gets atan(distance / hook
                            ' height). E.g. hook height 200 and a near distance of 100 give 26.57
                            ' degrees and a factor of about 1.118.
                            If radialeAnkerAbstaende(0) > radialeAnkerAbstaende(1) Then
                                'aus .Seilneigungswinkel darf tan(a) nicht berechnet werden
                                seilneigung(0) = lv_InputData.Seilneigungswinkel
                                seilneigung(1) = Math.Atan(radialeAnkerAbstaende(1) / radialeHakenHoehe) * (180.0F / System.Math.PI)

                                seilneigungsfaktor(0) = .Seilneigungsfaktor
                                seilneigungsfaktor(1) = (1 / Math.Cos(seilneigung(1) * (Math.PI / 180.0F)))
                            Else
                                'aus .Seilneigungswinkel darf tan(a) nicht berechnet werden
                                seilneigung(0) = Math.Atan(radialeAnkerAbstaende(0) / radialeHakenHoehe) * (180.0F / Math.PI)
                                seilneigung(1) = lv_InputData.Seilneigungswinkel

                                seilneigungsfaktor(0) = (1 / Math.Cos(seilneigung(0) * (Math.PI / 180.0F)))
                                seilneigungsfaktor(1) = .Seilneigungsfaktor
                            End If
                        Else
                            'ein Kabel: Faktor für Seilneigungswinkel=1 ; zwei Kabel: Faktor wird berücksichtigt 
                            seilneigungsfaktor(0) = 1
                            ' Any suspension other than rope or chain leaves both anchors without
                            ' an inclination factor in this manual case.
                            seilneigungsfaktor(1) = 1
                        End If

                        Dim radialAnkerKraft(1) As Single  '<- Kraft radial, d.h. senkrecht zur Schnittkante (2 Anker)

                        ' Lever rule: each anchor carries the share given by the other anchor's
                        ' distance. E.g. distances 100 and 300 with a total of 12 give 12 x 300 /
                        ' 400 = 9 for anchor 0 and 3 for anchor 1, before factors.
                        radialAnkerKraft(0) = Gesamtlast * radialeAnkerAbstaende(1) / radialeAnkerAbstand * seilneigungsfaktor(0)
                        radialAnkerKraft(1) = Gesamtlast * radialeAnkerAbstaende(0) / radialeAnkerAbstand * seilneigungsfaktor(1)

                        .AnkerLasten.Clear()
                        .AnkerLasten.Add(radialAnkerKraft(0))
                        .AnkerLasten.Add(radialAnkerKraft(1))

                    End If

                Case 4

                    ' With four anchors on rope or chain, all four count as bearing only when a
                    ' balancing rocker is present. Otherwise only two are taken as bearing, and
                    ' CalculateAnchorPower_4Anchors_User supplies the loads.
                    If lv_InputData.GehaengeTyp = cInputData.enGehaengeTyp.SeilKette Then
                        If lv_InputData.AusgleichsWippe Then
                            calcAnchorLoad = True
                        Else
                            calcAnchorLoad = False
                        End If
                    Else
                        calcAnchorLoad = True
                    End If

                    If lv_InputData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.automatisch Or _
                        (lv_InputData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.manuell AndAlso _
                         lv_InputData.AnkerSymetrie = cInputData.enAnkerSymetrie.Voll) Then
                        'Automatisch: Last gleichverteilt auf alle Anker
                        Dim AnchorLoad As Single = 0

                        If calcAnchorLoad Then
                            .AnzahlTragAnker = 4
                            If lv_InputData.GehaengeTyp = cInputData.enGehaengeTyp.Traverse Then
                                ' A Traverse splits the load into equal quarters, and each quarter
                                ' is scaled by the stored factor.
                                AnchorLoad = Gesamtlast / .AnzahlTragAnker
                                .AnkerLasten.Clear()
                                For i As Integer = 0 To lv_InputData.AnkerAnzahl - 1
                                    .AnkerLasten.Add(AnchorLoad * .Seilneigungsfaktor)
                                Next
                            Else
                                Dim value1 As Single
                                Dim value2 As Single
                                Dim value3 As Single
                                Dim value4 As Single
                                Dim value5 As Single

                                ' The outer anchor distance divided by tan(input angle) gives the
                                ' implied hook height, and the inner anchor's angle follows from
                                ' atan(inner distance / that height). E.g. 200 at 45 degrees gives
                                ' a height of 200, and an inner distance of 100 gives 26.57
                                ' degrees and a factor of about 1.118.
                                value1 = locPosition.Results.Schwerpunkt.X - lv_InputData.AnkerLage(0).dX
                                value2 = value1 / Math.Tan(lv_InputData.Seilneigungswinkel * (Math.PI / 180.0F))
                                value3 = locPosition.Results.Schwerpunkt.X - lv_InputData.AnkerLage(1).dX
                                value4 = Math.Atan(value3 / value2)
                                value4 *= (180.0F / System.Math.PI)

                                'Seilneigungsfaktor Anker 2/3
                                value5 = 1.0F / System.Math.Cos(value4 * (System.Math.PI / 180.0F))
                                AnchorLoad = Gesamtlast / .AnzahlTragAnker
                                .AnkerLasten.Clear()
                                For i As Integer = 0 To lv_InputData.AnkerAnzahl - 1
                                    ' The outer anchors 0 and 3 use the stored factor, and the
                                    ' inner anchors 1 and 2 use the derived one.
                                    If i = 0 Or i = 3 Then
                                        .AnkerLasten.Add(AnchorLoad * .Seilneigungsfaktor)
                                    Else
                                        .AnkerLasten.Add(AnchorLoad * value5)
                                    End If
                                Next
                            End If
                        Else
                            ' Without a rocker only two anchors are counted as bearing, and the
                            ' called function rewrites AnkerLasten with four values based on the
                            ' governing pairs.
                            .AnzahlTragAnker = 2
                            CalculateAnchorPower_4Anchors_User(locPosition)
                        End If
                    Else
                        Dim AnchorLoad As Single = 0

                        If calcAnchorLoad Then
                            .AnzahlTragAnker = 4
                            Dim radialAnkerKraft_Outer As Single = 0
                            Dim radialAnkerKraft_Inner As Single = 0

                            'Variablen für Berechnung Seilneigungsfaktor
                            Dim radialeAnkerAbstand_x(3) As Single   '=> Abstand in mm horizontal

                            ' Anchors 0 and 1 are measured leftwards and anchors 2 and 3
                            ' rightwards from the centre of gravity, so all four are positive for
                            ' the usual ordering.
                            radialeAnkerAbstand_x(0) = .Schwerpunkt.X - lv_InputData.AnkerLage(0).dX 'Anker_1 
                            radialeAnkerAbstand_x(1) = .Schwerpunkt.X - lv_InputData.AnkerLage(1).dX 'Anker_2
                            radialeAnkerAbstand_x(2) = lv_InputData.AnkerLage(2).dX - .Schwerpunkt.X 'Anker_3 
                            radialeAnkerAbstand_x(3) = lv_InputData.AnkerLage(3).dX - .Schwerpunkt.X 'Anker_4

                            ' Each side of the centre of gravity is reduced to one averaged lever
                            ' arm, and the lever rule is then applied between the two sides. E.g.
                            ' distances 200, 100, 100 and 200 give averages of 150 and 150, so
                            ' each side carries 6 of 12 and each anchor 3, before factors.
                            Dim radialeAnkerAbstand_Outer_Mittelwert As Single = (radialeAnkerAbstand_x(0) + radialeAnkerAbstand_x(1)) / 2.0F
                            Dim radialeAnkerAbstand_Inner_Mittelwert As Single = (radialeAnkerAbstand_x(2) + radialeAnkerAbstand_x(3)) / 2.0F

                            Dim radialeAnkerAbstand As Single = radialeAnkerAbstand_Outer_Mittelwert + radialeAnkerAbstand_Inner_Mittelwert

                            radialAnkerKraft_Outer = Gesamtlast * radialeAnkerAbstand_Inner_Mittelwert / radialeAnkerAbstand
                            radialAnkerKraft_Inner = Gesamtlast * radialeAnkerAbstand_Outer_Mittelwert / radialeAnkerAbstand

                            If lv_InputData.GehaengeTyp = cInputData.enGehaengeTyp.Traverse Then
                                .AnkerLasten.Clear()
                                For i As Integer = 0 To lv_InputData.AnkerAnzahl - 1
                                    If i = 0 Or i = 1 Then
                                        ' Each side's force is shared equally by its two anchors.
                                        AnchorLoad = radialAnkerKraft_Outer / 2.0F * .Seilneigungsfaktor
                                        .AnkerLasten.Add(AnchorLoad)
                                    Else
                                        AnchorLoad = radialAnkerKraft_Inner / 2.0F * .Seilneigungsfaktor
                                        .AnkerLasten.Add(AnchorLoad)
                                    End If
                                Next
                            Else
                                Dim value1 As Single = 0
                                Dim sym(3) As Boolean
                                ' Whichever end anchor (0 or 3) lies farther out keeps the input
                                ' angle and fixes the implied hook height; the other three anchors
                                ' get angles from atan(distance / height), so a nearer anchor gets
                                ' a smaller factor.
                                If radialeAnkerAbstand_x(0) >= radialeAnkerAbstand_x(3) Then
                                    sym(0) = True
                                    value1 = radialeAnkerAbstand_x(0) / Math.Tan(lv_InputData.Seilneigungswinkel * (Math.PI / 180)) '-> krafthebelarm
                                Else
                                    sym(3) = True
                                    value1 = radialeAnkerAbstand_x(3) / Math.Tan(lv_InputData.Seilneigungswinkel * (Math.PI / 180))
                                End If

                                Dim value2 As Single = 0
                                .AnkerLasten.Clear()
                                For i As Integer = 0 To lv_InputData.AnkerAnzahl - 1
                                    Dim value3 As Single
                                    If sym(i) Then
                                        value2 = 1 / Math.Cos(lv_InputData.Seilneigungswinkel * (Math.PI / 180)) '-> Seilneigungsfaktor
                                    Else
                                        ' E.g. a height of 200 and a distance of 100 give 26.57
                                        ' degrees and a factor of about 1.118.
                                        value3 = Math.Atan(radialeAnkerAbstand_x(i) / value1)
                                        value3 *= (180.0F / System.Math.PI)
                                        value2 = 1.0F / Math.Cos(value3 * (Math.PI / 180))
                                    End If
                                    If i = 0 Or i = 1 Then
                                        .AnkerLasten.Add((radialAnkerKraft_Outer / 2.0F * value2))
                                    Else
                                        .AnkerLasten.Add((radialAnkerKraft_Inner / 2.0F * value2))
                                    End If
                                Next
                            End If
                        Else
                            .AnzahlTragAnker = 2
                            CalculateAnchorPower_4Anchors_User(locPosition)
                        End If
                    End If
            End Select

            ' Only groups 0 and 1 keep a copy; for any other group the result stays only in
            ' AnkerLasten, and the next call overwrites it.
            If lastfallGruppe = 0 Then '0=werk
                .AnkerLasten_Werk.Clear()
                For Each load As Single In .AnkerLasten
                    .AnkerLasten_Werk.Add(load)
                Next
            Else
                If lastfallGruppe = 1 Then '1=baustelle
                    .AnkerLasten_Baustelle.Clear()
                    For Each load As Single In .AnkerLasten
                        .AnkerLasten_Baustelle.Add(load)
                    Next
                End If

            End If
        End With
    End Sub

    ''' <summary>
    ''' Main entry for this element type. It sets volume and weight from the scaled dimensions plus
    ''' point loads, stores the centre of gravity, runs the anchor checks, sets the formwork area,
    ''' and only then computes the element and anchor loads, which read those values.
    ''' </summary>
    Friend Overridable Sub Calculate(ByRef locPosition As cDataElement)
        With locPosition.Results

            Dim lInt_MM As Single = 100.0F
            'Get Input Data
            Dim lv_InputData As cInputData = locPosition.InputData
            Dim laenge As Single = lv_InputData.Geom_BalkenRechteck.BauteilLaenge / lInt_MM
            Dim breite As Single = lv_InputData.Geom_BalkenRechteck.BauteilBreite / lInt_MM
            Dim dicke As Single = lv_InputData.Geom_BalkenRechteck.BauteilDicke / lInt_MM

            ' E.g. 600 x 40 x 20 becomes 6 x 0.4 x 0.2 = 0.48.
            .Volumen = laenge * breite * dicke
            .Gewicht = .Volumen * lv_InputData.SpezGewicht

            'Punktlasten berücksichtigen
            For Each pointLoad As cPointLoad In lv_InputData.Geom_BalkenRechteck.Punktlasten
                ' Point loads add to the weight directly, without scaling, as
                ' CalculateCenterOfHeaviness also adds them.
                .Gewicht += pointLoad.Belastung
            Next

            'Schwerpunkt berechnen
            .Schwerpunkt = CalculateCenterOfHeaviness(locPosition)

            'Ankerpositionen und Koordinaten checken
            For Each anker As cAnchor In locPosition.InputData.AnkerLage
                anker.IsValid()
            Next

            ' E.g. length 6 times the larger of 0.4 and 0.2 gives 2.4; this area feeds the
            ' formwork adhesion in CalculateBauteilLasten.
            .Schalungsflaeche = laenge * Math.Max(breite, dicke)

            ' Must run before the anchor loads because it fills the Gesamtlast fields and the
            ' Seilneigungsfaktor they use.
            CalculateBauteilLasten(locPosition)
            CalculateAnkerLasten(locPosition)
        End With
    End Sub

    ''' <summary>
    ''' Shadows hides any base member of the same name. For four anchors with only two counted as
    ''' bearing, each left anchor (0 or 1) is paired with each right anchor (2 or 3), and every pair
    ''' carries the full load by the lever rule. Each anchor keeps its largest share over the
    ''' pairings. Returns 0 for other anchor counts, otherwise the largest resulting anchor load.
    ''' </summary>
    Protected Shadows Function CalculateAnchorPower_4Anchors_User(ByVal locPosition As cDataElement) As Single
        'Annahme: automatische Ankerpositionierung

        If locPosition.InputData.AnkerAnzahl <> 4 Then Return 0

        Dim lv_InputData As cInputData = locPosition.InputData
        With locPosition.Results
            ' Takes the largest of all three load-case totals regardless of which group the caller
            ' is processing; the caller then files the result under its own group.
            Dim Gesamtlast As Single = Math.Max(.Gesamtlast_WerkAbheben, .Gesamtlast_WerkTransport)
            Gesamtlast = Math.Max(Gesamtlast, .Gesamtlast_Baustelle)

            'Variablen für Berechnung Seilneigungsfaktor
            Dim gewicht(3) As Single                 '=> Anteile der Anker an Gesamtlast in Kg
            Dim radialAnkerKraft(3) As Single        '=> RadialeAnkerKraft
            Dim radialeAnkerAbstand_x(3) As Single   '=> Abstand in mm horizontal

            radialeAnkerAbstand_x(0) = .Schwerpunkt.X - lv_InputData.AnkerLage(0).dX
            radialeAnkerAbstand_x(1) = .Schwerpunkt.X - lv_InputData.AnkerLage(1).dX
            radialeAnkerAbstand_x(2) = lv_InputData.AnkerLage(2).dX - .Schwerpunkt.X
            radialeAnkerAbstand_x(3) = lv_InputData.AnkerLage(3).dX - .Schwerpunkt.X

            Dim radialeAnkerAbstand_IO As Single = radialeAnkerAbstand_x(0) + radialeAnkerAbstand_x(2)
            Dim radialeAnkerAbstand_IU As Single = radialeAnkerAbstand_x(0) + radialeAnkerAbstand_x(3)
            Dim radialeAnkerAbstand_OO As Single = radialeAnkerAbstand_x(1) + radialeAnkerAbstand_x(2)
            Dim radialeAnkerAbstand_OU As Single = radialeAnkerAbstand_x(1) + radialeAnkerAbstand_x(3)

            ' E.g. distances 200, 100, 100 and 200 with a total of 12: pair 0/2 gives anchor 0 a
            ' load of 4 and anchor 2 a load of 8, and pair 0/3 gives 6 and 6.
            radialAnkerKraft(0) = Gesamtlast * radialeAnkerAbstand_x(2) / radialeAnkerAbstand_IO
            radialAnkerKraft(2) = Gesamtlast * radialeAnkerAbstand_x(0) / radialeAnkerAbstand_IO
            ' The array starts at 0, so the first Max simply takes the share as long as it is not
            ' negative.
            gewicht(0) = Math.Max(gewicht(0), radialAnkerKraft(0))
            gewicht(2) = Math.Max(gewicht(2), radialAnkerKraft(2))

            radialAnkerKraft(0) = Gesamtlast * radialeAnkerAbstand_x(3) / radialeAnkerAbstand_IU
            radialAnkerKraft(3) = Gesamtlast * radialeAnkerAbstand_x(0) / radialeAnkerAbstand_IU
            gewicht(0) = Math.Max(gewicht(0), radialAnkerKraft(0))
            gewicht(3) = Math.Max(gewicht(3), radialAnkerKraft(3))

            radialAnkerKraft(1) = Gesamtlast * radialeAnkerAbstand_x(2) / radialeAnkerAbstand_OO
            radialAnkerKraft(2) = Gesamtlast * radialeAnkerAbstand_x(1) / radialeAnkerAbstand_OO
            gewicht(1) = Math.Max(gewicht(1), radialAnkerKraft(1))
            gewicht(2) = Math.Max(gewicht(2), radialAnkerKraft(2))

            ' Continuing the example, pair 1/2 gives 6 and 6 and pair 1/3 gives 8 and 4, so the
            ' final shares are 6, 8, 8 and 6.
            radialAnkerKraft(1) = Gesamtlast * radialeAnkerAbstand_x(3) / radialeAnkerAbstand_OU
            radialAnkerKraft(3) = Gesamtlast * radialeAnkerAbstand_x(1) / radialeAnkerAbstand_OU
            gewicht(1) = Math.Max(gewicht(1), radialAnkerKraft(1))
            gewicht(3) = Math.Max(gewicht(3), radialAnkerKraft(3))

            'Berechnung Seilneigungsfaktor
            Dim value1 As Single = 0
            Dim sym(3) As Boolean
            ' Same rule as the Seilkette branch of the caller: the farther end anchor keeps the
            ' input angle and sets the hook height that the other anchors' angles derive from.
            If radialeAnkerAbstand_x(0) >= radialeAnkerAbstand_x(3) Then
                sym(0) = True
                value1 = radialeAnkerAbstand_x(0) / Math.Tan(lv_InputData.Seilneigungswinkel * (Math.PI / 180))
            Else
                sym(3) = True
                value1 = radialeAnkerAbstand_x(3) / Math.Tan(lv_InputData.Seilneigungswinkel * (Math.PI / 180))
            End If
            Dim LastAnker As Single
            Dim value2 As Single
            Dim value3 As Single
            'Seilneigungsfaktor
            If locPosition.InputData.GehaengeTyp = cInputData.enGehaengeTyp.SeilKette Then
                For n As Integer = 0 To gewicht.GetLength(0) - 1
                    If sym(n) Then
                        value2 = 1 / Math.Cos(lv_InputData.Seilneigungswinkel * (Math.PI / 180))
                        gewicht(n) *= value2
                    Else
                        value3 = Math.Atan(radialeAnkerAbstand_x(n) / value1)
                        value3 *= (180.0F / System.Math.PI)
                        value2 = 1.0F / Math.Cos(value3 * (Math.PI / 180))
                        gewicht(n) *= value2
                    End If
                Next
            End If

            ' AnkerLasten is rebuilt with exactly four entries in anchor order.
            .AnkerLasten.Clear()
            For n As Integer = 0 To gewicht.GetLength(0) - 1
                .AnkerLasten.Add((gewicht(n)))
            Next

            ' E.g. the shares 6, 8, 8 and 6, before factors, return 8.
            LastAnker = Math.Max(Math.Max(gewicht(0), gewicht(1)), Math.Max(gewicht(2), gewicht(3)))

            Return LastAnker
        End With
    End Function
#End Region

#End Region
    ''' <summary>
    ''' Re-places manually set anchors for the three beam types; every other type returns without
    ''' changes. Full symmetry mirrors the anchors about the centre of gravity using the smaller
    ''' existing distance, while free placement keeps the positions as they are. In both cases
    ''' SaveAnchorPositions runs again, which refreshes Z for Binder elements.
    ''' </summary>
    Friend Sub UpdateAnchorPositions_UserMode(ByVal localPosition As cDataElement)
        With localPosition.InputData
            If Not (.ElementTyp = cInputData.enElementTyp.Balken_Rechteck) _
                And Not (.ElementTyp = cInputData.enElementTyp.Balken_Doppel_T_Traeger) _
                And Not (.ElementTyp = cInputData.enElementTyp.Balken_Binder) Then Exit Sub

            Dim cogPosition As cPoint3D = CalculateCenterOfHeaviness(localPosition)

            Dim locAnchorLocation() As System.Drawing.PointF = Nothing
            If .AnkerAnzahl = 2 Then

                Select Case .AnkerSymetrie
                    Case cInputData.enAnkerSymetrie.Voll
                        ' E.g. centre of gravity 300 with anchors at 120 and 450 gives distances
                        ' of 180 and 150, so both anchors move to 300 plus or minus 150.
                        Dim outerLength As Single = Math.Min(Math.Abs(cogPosition.X - .AnkerLage(0).dX), Math.Abs(cogPosition.X - .AnkerLage(1).dX))
                        locAnchorLocation = SetAnchorPositions_2Anchors_Auto(localPosition, outerLength)
                        SaveAnchorPositions(localPosition, locAnchorLocation)

                    Case cInputData.enAnkerSymetrie.Frei
                        ' Positions are copied unchanged; resaving them still recomputes Z for
                        ' Binder elements.
                        locAnchorLocation = New System.Drawing.PointF() {New System.Drawing.PointF(.AnkerLage(0).dX, .AnkerLage(0).dY), _
                                              New System.Drawing.PointF(.AnkerLage(1).dX, .AnkerLage(1).dY)}
                        SaveAnchorPositions(localPosition, locAnchorLocation)

                End Select
            Else
                If .AnkerAnzahl = 4 Then
                    Select Case .AnkerSymetrie
                        Case cInputData.enAnkerSymetrie.Voll
                            ' The inner pair (1 and 2) and the outer pair (0 and 3) are made
                            ' symmetric separately, each using the smaller of its two distances.
                            Dim outerLength_Near As Single = Math.Min(Math.Abs(cogPosition.X - .AnkerLage(1).dX), Math.Abs(cogPosition.X - .AnkerLage(2).dX))
                            Dim outerLength_Far As Single = Math.Min(Math.Abs(cogPosition.X - .AnkerLage(0).dX), Math.Abs(cogPosition.X - .AnkerLage(3).dX))
                            locAnchorLocation = SetAnchorPositions_4Anchors_User(localPosition, outerLength_Near, outerLength_Far)
                            SaveAnchorPositions(localPosition, locAnchorLocation)

                        Case cInputData.enAnkerSymetrie.Frei
                            locAnchorLocation = New System.Drawing.PointF() {New System.Drawing.PointF(.AnkerLage(0).dX, .AnkerLage(0).dY), _
                                                  New System.Drawing.PointF(.AnkerLage(1).dX, .AnkerLage(1).dY), _
                                                  New System.Drawing.PointF(.AnkerLage(2).dX, .AnkerLage(2).dY), _
                                                  New System.Drawing.PointF(.AnkerLage(3).dX, .AnkerLage(3).dY)}
                            SaveAnchorPositions(localPosition, locAnchorLocation)

                    End Select
                End If
            End If
        End With
    End Sub


    ''' <summary>
    ''' Sets volume and weight like Calculate but without point loads. It writes the plain geometric
    ''' centre in unscaled dimensions into the fields of the existing Results.Schwerpunkt object
    ''' rather than replacing it.
    ''' </summary>
    Private Sub Calculate_Balken_Rechteck_bcp(ByVal locPosition As cDataElement)

        With locPosition.Results

            Dim lInt_MM As Single = 100.0F
            'Get Input Data
            Dim lv_InputData As cInputData = locPosition.InputData
            Dim laenge As Single = 0.0F
            Dim breite As Single = 0.0F
            Dim dicke As Single = 0.0F

            laenge = lv_InputData.Geom_BalkenRechteck.BauteilLaenge
            breite = lv_InputData.Geom_BalkenRechteck.BauteilBreite
            dicke = lv_InputData.Geom_BalkenRechteck.BauteilDicke

            ' Each dimension is divided by 100 before multiplying, so the volume matches the one
            ' in Calculate; e.g. 600, 40 and 20 give 0.48.
            .Volumen = laenge / lInt_MM * breite / lInt_MM * dicke / lInt_MM
            .Gewicht = .Volumen * lv_InputData.SpezGewicht

            'Schwerpunkt berechnen
            .Schwerpunkt.X = laenge / 2.0F
            .Schwerpunkt.Y = breite / 2.0F
            .Schwerpunkt.Z = dicke / 2.0F

        End With

    End Sub


End Class
