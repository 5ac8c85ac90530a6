''' <summary>
''' Collects input errors and notices for a calculation, translates input-error names into resource
''' texts, and provides shared geometry and load routines for derived calculators.
''' Calculate_HakenHoehe finds the hook height above the anchor plane from the anchor positions, the
''' rope inclination, the rigging type and the element type. The anchor-load solvers call it first,
''' place the hook over the centre of gravity at that height, and solve for the rope forces along
''' unit vectors from each anchor to the hook. CalculateAnkerLasten decides which load-case groups
''' run and passes each one to the overridable CalculateAnkerLasten_LastfallBedingt, which is empty
''' here. All of these read locPosition.Results, so Schwerpunkt and the total loads must be filled
''' in before any of them is called.
''' </summary>
Public Class cCalculationBase


    ''' <summary>
    ''' Input errors gathered during a calculation; the InputErrors setter can replace this list
    ''' instance, so a caller may hold a list that is no longer the one in use.
    ''' </summary>
    Protected _liInputErrors As New List(Of enInputError)
    ''' <summary>
    ''' Notices for the application; like the error list, the AppNotices setter can swap this
    ''' instance.
    ''' </summary>
    Protected _liAppNotices As New List(Of cNotice)

    ''' <summary>
    ''' Expects the member name of an enInputError as text: for example,
    ''' enInputError.Anker_FalscheLage.ToString() gives "Anker_FalscheLage", which maps to its
    ''' resource text.
    ''' </summary>
    Shared Function GetUebersetzung_enInputError(ByVal inputError As String) As String

        Select Case inputError
            Case Is = "Kein"
                inputError = My.Resources.cResultsDisplay_KeinFehler
            Case Is = "Anker_FalscheLage"
                inputError = My.Resources.cResultsDisplay_Anker_FalscheLage
            Case Is = "Punktlast_FalscheLage"
                inputError = My.Resources.cResultsDisplay_Punktlast_FalscheLage
            Case Is = "Linienlast_FalscheLage"
                inputError = My.Resources.cResultsDisplay_Linienlast_FalscheLage
            Case Is = "Oeffnung_FalscheLage"
                inputError = My.Resources.cResultsDisplay_Oeffnung_FalscheLage

            ' An unmatched name is returned as it came in, so a new enInputError member shows its
            ' raw name until it gets a case here.
            Case Else
                inputError = inputError
        End Select

        GetUebersetzung_enInputError = inputError

    End Function

    Public Property InputErrors() As List(Of enInputError)
        Get
            Return _liInputErrors
        End Get
        Set(ByVal value As List(Of enInputError))
            _liInputErrors = value
        End Set
    End Property

    Public Property AppNotices As List(Of cNotice)
        Get
            Return _liAppNotices
        End Get
        Set(value As List(Of cNotice))
            _liAppNotices = value
        End Set
    End Property

    ''' <summary>
    ''' Needs locPosition.Results.Schwerpunkt to be set already, because the horizontal reach is
    ''' measured from it and the shaft cases compare against its Z. The rope inclination is read in
    ''' degrees and turned into radians before the tangent.
    ''' </summary>
    Protected Function Calculate_HakenHoehe(ByVal locPosition As cDataElement) As Single

        Dim inputData As cInputData
        Dim locSchwerpunkt As cPoint3D

        Dim x As Integer
        Dim hakenHoehe As Single
        Dim vertiefung As Single

        Dim seile_max_baustelleX As Single
        Dim seile_max_baustelleY As Single
        Dim seile_baustelle As Single
        Dim seile_baustelleX As Single
        Dim seile_baustelleY As Single
        Dim seile_winkel_baustelle As Double

        inputData = locPosition.InputData
        locSchwerpunkt = locPosition.Results.Schwerpunkt

        ' Stays 0 for any rigging type or element type that no branch below handles.
        hakenHoehe = 0


        'Höhe ab UK / OK Fertigteil berechnen
        Select Case inputData.GehaengeTyp

            ' For ropes or chains the hook sits over the centre of gravity, so the longest
            ' horizontal distance to any anchor sets the height. Example: centre at (0,0), anchors
            ' at (3,4) and (-1,0), so the longest reach is 5; at 45° the height is 5 / tan(45°) =
            ' 5.
            Case Is = cInputData.enGehaengeTyp.SeilKette

                'max. Länge des Abstands von den Seilen
                seile_max_baustelleX = 0
                seile_max_baustelleY = 0

                seile_baustelle = 0
                seile_baustelleX = 0
                seile_baustelleY = 0

                For x = 0 To inputData.AnkerLage.Count - 1

                    ' Only the plan offsets count here; anchor heights are not read.
                    seile_baustelleX = Math.Abs(locSchwerpunkt.X - inputData.AnkerLage(x).dX)
                    seile_baustelleY = Math.Abs(locSchwerpunkt.Y - inputData.AnkerLage(x).dY)

                    seile_baustelle = Math.Sqrt(Math.Pow(seile_baustelleX, 2) + Math.Pow(seile_baustelleY, 2))

                    ' The running maximum is kept in seile_max_baustelleX, and that is the value
                    ' used for the height.
                    If seile_baustelle > seile_max_baustelleX Then
                        seile_max_baustelleX = seile_baustelle
                    End If

                Next

                'Winkel zwischen Seilen und Senkrechte
                seile_winkel_baustelle = (inputData.Seilneigungswinkel * (Math.PI / 180))

                'Höhe...
                hakenHoehe = seile_max_baustelleX / Math.Tan(seile_winkel_baustelle)

                'Haken in Mitte:
                If inputData.ElementTyp = cInputData.enElementTyp.Stuetze Then
                    ' A column overrides the computed height with 0 whatever its anchor layout.
                    hakenHoehe = 0
                End If

            ' With a spreader beam the height comes from half the distance between two anchors,
            ' not from the distance to the centre of gravity.
            Case Is = cInputData.enGehaengeTyp.Traverse

                If inputData.ElementTyp = cInputData.enElementTyp.Platte_Standard _
                    Or inputData.ElementTyp = cInputData.enElementTyp.Platte_Pi _
                    Or inputData.ElementTyp = cInputData.enElementTyp.Platte_Kassettendecke _
                    Or inputData.ElementTyp = cInputData.enElementTyp.SchachtKasten_Rechteckig _
                    Or inputData.ElementTyp = cInputData.enElementTyp.SchachtKasten_Rund Then

                    ' Slabs and shafts need four anchors both in AnkerAnzahl and in the AnkerLage
                    ' list; any other count gives height 0.
                    If inputData.AnkerAnzahl <> 4 Or inputData.AnkerLage.Count <> 4 Then
                        hakenHoehe = 0
                    Else

                        Dim halfMaxTraverseLength As Single = 0

                        ' The anchor pair depends on the beam direction, so the order of AnkerLage
                        ' matters. X uses anchors 0 and 2 along Y; otherwise anchors 0 and 1 along
                        ' X. Example: anchors 0 and 1 at X = 0 and X = 4 give a half span of 2,
                        ' and at 60° the height is 2 / tan(60°) ≈ 1.155.
                        If inputData.TraverseRichtung = cInputData.enTraverseRichtung.X Then

                            halfMaxTraverseLength = (inputData.AnkerLage(2).dY - inputData.AnkerLage(0).dY) / 2

                        Else   'inputData.TaverseRichtung = cInputData.TraverseRichtung.Y

                            halfMaxTraverseLength = (inputData.AnkerLage(1).dX - inputData.AnkerLage(0).dX) / 2

                        End If
                        Dim winkel As Double = inputData.Seilneigungswinkel * (Math.PI / 180)

                        hakenHoehe = halfMaxTraverseLength / Math.Tan(winkel)

                    End If

                ElseIf inputData.ElementTyp = cInputData.enElementTyp.Wand_Standard _
                       Or inputData.ElementTyp = cInputData.enElementTyp.Wand_Sandwich _
                       Or inputData.ElementTyp = cInputData.enElementTyp.Balken_Rechteck _
                       Or inputData.ElementTyp = cInputData.enElementTyp.Balken_Doppel_T_Traeger _
                       Or inputData.ElementTyp = cInputData.enElementTyp.Balken_Binder _
                       Or inputData.ElementTyp = cInputData.enElementTyp.Stuetze _
                       Or inputData.ElementTyp = cInputData.enElementTyp.Rohr Then

                    ' Here only AnkerAnzahl is checked, and the span is always anchors 0 and 1
                    ' along X, so AnkerLage must hold at least two entries.
                    If inputData.AnkerAnzahl = 4 Then

                        Dim halfMaxTraverseLength As Single
                        halfMaxTraverseLength = (inputData.AnkerLage(1).dX - inputData.AnkerLage(0).dX) / 2

                        Dim winkel As Double
                        winkel = inputData.Seilneigungswinkel * (Math.PI / 180)

                        hakenHoehe = halfMaxTraverseLength / Math.Tan(winkel)

                    Else
                        ' Other anchor counts for these element types give height 0.
                        hakenHoehe = 0

                    End If


                End If

            ' A double spreader always gives height 0.
            Case Is = cInputData.enGehaengeTyp.DoppelTraverse

                hakenHoehe = 0

        End Select


        'Position des Haken zulässig?

        If inputData.ElementTyp = cInputData.enElementTyp.Balken_Binder Then 'Balken-Binder hat automatisch ein 4-kant-Seil dabei, da ist die Hakenposition egal / braucht nicht berechnet zu werden

        ElseIf inputData.ElementTyp = cInputData.enElementTyp.SchachtKasten_Rechteckig Then

            ' For shafts lifted from anchors inside the floor, the height is raised to at least
            ' Schwerpunkt.Z minus the lid thickness. Example: Z = 1.2 and DeckelDicke = 0.2 with a
            ' computed 0.8 give 1.0, while a computed 1.5 stays.
            If inputData.AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then

                vertiefung = inputData.Geom_SchachtRechteckig.DeckelDicke

                If hakenHoehe < (locSchwerpunkt.Z - vertiefung) Then
                    hakenHoehe = (locSchwerpunkt.Z - vertiefung)
                End If

            End If

        ElseIf inputData.ElementTyp = cInputData.enElementTyp.SchachtKasten_Rund Then

            ' Same lower bound as the rectangular shaft, with the lid thickness taken from the
            ' round-shaft geometry.
            If inputData.AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then

                vertiefung = inputData.Geom_SchachtRund.DeckelDicke

                If hakenHoehe < (locSchwerpunkt.Z - vertiefung) Then
                    hakenHoehe = (locSchwerpunkt.Z - vertiefung)
                End If

            End If

        End If

        Calculate_HakenHoehe = hakenHoehe

    End Function

    ''' <summary>
    ''' The kN modes multiply a rate per area by schalFlaeche (Value_2kN with 3.5 gives 7). The
    ''' factor modes multiply gewicht (Faktor_3 with 10 gives 30). So the area matters only in the
    ''' first group and the weight only in the second. A mode that none of the cases match leaves
    ''' haftlast at its default of 0.
    ''' </summary>
    Protected Function Calculate_Schalungshaftung(ByVal schalFlaeche As Single, ByVal gewicht As Single, ByVal schalHaftungsModus As cInputData.enSchalungshaftung) As Single

        Dim haftzahl As Single
        Dim haftlast As Single
        Dim schalflaeche_Tr As Single

        Dim result As Single

        schalflaeche_Tr = schalFlaeche

        Select Case schalHaftungsModus

            Case Is = cInputData.enSchalungshaftung.Value_1kN  '1 kN/m²
                haftzahl = 1

                haftlast = haftzahl * schalflaeche_Tr

            Case Is = cInputData.enSchalungshaftung.Value_2kN
                haftzahl = 2

                haftlast = haftzahl * schalflaeche_Tr

            Case Is = cInputData.enSchalungshaftung.Value_3kN
                haftzahl = 3

                haftlast = haftzahl * schalflaeche_Tr

            Case Is = cInputData.enSchalungshaftung.Faktor_2
                haftlast = 2 * gewicht

            Case Is = cInputData.enSchalungshaftung.Faktor_3
                haftlast = 3 * gewicht

            Case Is = cInputData.enSchalungshaftung.Faktor_4
                haftlast = 4 * gewicht

            Case Is = cInputData.enSchalungshaftung.Keine
                haftlast = 0

        End Select

        result = haftlast

        Calculate_Schalungshaftung = result

    End Function

    ''' <summary>
    ''' MIT FESTLEGUNG DER ANKERKRAFT IN ALLE DREI RICHTUNGEN
    '''   --> exakte Berechnung der Ankerkrafte als lineares Gleichungssystem mit drei Freiheitsgraden
    ''' </summary>
    ''' <param name="locPosition"></param>
    ''' <remarks></remarks>
    Protected Overridable Function CalculateAnchorPower_4Anchors_User(ByVal locPosition As cDataElement) As Single()

        ' Any anchor count other than four returns Nothing, so callers must check for it before
        ' indexing.
        If locPosition.InputData.AnkerAnzahl <> 4 Then
            Return Nothing
        End If

        Dim inputData As cInputData
        Dim results As cResults

        Dim AnkerLast(0 To 3) As Single ' each anker
        Dim SeilLast(0 To 2) As Single 'K, KQ, KL für Gesamt
        Dim HakenPos_relToSchwerp As cPoint3D ' relative position of Anchor to centre of gravity


        inputData = locPosition.InputData
        results = locPosition.Results

        ' The hook has the X and Y of the centre of gravity and the height from
        ' Calculate_HakenHoehe. Anchors are taken at Z = 0, so each rope runs from (anchor X,
        ' anchor Y, 0) up to this point.
        HakenPos_relToSchwerp = New cPoint3D(0, 0, 0)

        HakenPos_relToSchwerp.X = results.Schwerpunkt.X
        HakenPos_relToSchwerp.Y = results.Schwerpunkt.Y
        HakenPos_relToSchwerp.Z = Calculate_HakenHoehe(locPosition)

        '---------------------------

        Dim AnkerPos(0 To 3) As PointF
        ' The loops read AnkerLage by index up to AnkerAnzahl - 1, so the list needs at least four
        ' entries.
        For i As Integer = 0 To inputData.AnkerAnzahl - 1
            AnkerPos(i) = New PointF(inputData.AnkerLage(i).dX, inputData.AnkerLage(i).dY)
        Next
        Dim Gesamtlast As Single = results.Gesamtlast
        Dim Haken_AnkerDist(0 To 3) As Single
        For i As Integer = 0 To inputData.AnkerAnzahl - 1
            ' Rope length from anchor to hook. Example: an anchor at (3,4) under a hook above
            ' (0,0) at height 5 gives sqrt(9 + 16 + 25) ≈ 7.07.
            Haken_AnkerDist(i) = Math.Sqrt((HakenPos_relToSchwerp.X - AnkerPos(i).X) ^ 2 + (HakenPos_relToSchwerp.Y - AnkerPos(i).Y) ^ 2 + HakenPos_relToSchwerp.Z ^ 2)
        Next
        Dim SeilVec(0 To 3) As cPoint3D
        For i As Integer = 0 To inputData.AnkerAnzahl - 1
            SeilVec(i) = New cPoint3D(0, 0, 0)
            ' Dividing by the length makes each vector a unit direction from anchor to hook. A
            ' zero length (anchor right under a hook of height 0) makes these Single divisions
            ' give NaN instead of throwing.
            SeilVec(i).X = (HakenPos_relToSchwerp.X - AnkerPos(i).X) / Haken_AnkerDist(i)
            SeilVec(i).Y = (HakenPos_relToSchwerp.Y - AnkerPos(i).Y) / Haken_AnkerDist(i)
            SeilVec(i).Z = (HakenPos_relToSchwerp.Z - 0) / Haken_AnkerDist(i)
        Next

        'Determinant of inclination of Seile: NICHT zwei Seile in einer Ebene
        Dim Det_SeilVec(0 To 1) As Single
        ' The two sums are the positive and negative diagonals of the 3×3 determinant whose
        ' columns are rope vectors 0 to 2. Their difference is zero when the three ropes lie in
        ' one plane, and every force below is divided by it.
        Det_SeilVec(0) = SeilVec(0).X * SeilVec(1).Y * SeilVec(2).Z + SeilVec(1).X * SeilVec(2).Y * SeilVec(0).Z + SeilVec(2).X * SeilVec(0).Y * SeilVec(1).Z
        Det_SeilVec(1) = SeilVec(0).Z * SeilVec(1).Y * SeilVec(2).X + SeilVec(1).Z * SeilVec(2).Y * SeilVec(0).X + SeilVec(2).Z * SeilVec(0).Y * SeilVec(1).X
        Dim Det_SeilVec_All As Single = Det_SeilVec(0) - Det_SeilVec(1)

        'Determinant für die Gesamtlasten
        Dim Det_SeilLast(0 To 2) As Single
        ' Cramer's rule for forces in ropes 0 to 2 whose vector sum is (0, 0, Gesamtlast).
        ' Swapping column i for that right-hand side and expanding along it leaves Gesamtlast
        ' times the XY minor of the other two ropes.
        Det_SeilLast(0) = Gesamtlast * (SeilVec(1).X * SeilVec(2).Y - SeilVec(1).Y * SeilVec(2).X)
        Det_SeilLast(1) = Gesamtlast * (SeilVec(2).X * SeilVec(0).Y - SeilVec(2).Y * SeilVec(0).X)
        Det_SeilLast(2) = Gesamtlast * (SeilVec(0).X * SeilVec(1).Y - SeilVec(0).Y * SeilVec(1).X)

        'Seilkräfte
        SeilLast(0) = Det_SeilLast(0) / Det_SeilVec_All
        SeilLast(1) = Det_SeilLast(1) / Det_SeilVec_All
        SeilLast(2) = Det_SeilLast(2) / Det_SeilVec_All

        '-------------------- Berechnung 0,1,2

        'Berechnung der Ankerkräfte
        Dim Det_AnkerPos(0 To 2) As Single
        ' Each Det_AnkerPos(i) is the same determinant with column i replaced by the negated rope
        ' 3 vector. After division, FaktorAnkerVec(i) is how much the force in rope i changes per
        ' unit of force in rope 3 while equilibrium still holds.
        Dim Det_Diverse(0 To 2, 0 To 1) As Single
        Det_Diverse(0, 0) = -SeilVec(3).X * SeilVec(1).Y * SeilVec(2).Z - SeilVec(1).X * SeilVec(2).Y * SeilVec(3).Z - SeilVec(2).X * SeilVec(3).Y * SeilVec(1).Z
        Det_Diverse(0, 1) = SeilVec(3).Z * SeilVec(1).Y * SeilVec(2).X + SeilVec(1).Z * SeilVec(2).Y * SeilVec(3).X + SeilVec(2).Z * SeilVec(3).Y * SeilVec(1).X
        Det_AnkerPos(0) = Det_Diverse(0, 0) + Det_Diverse(0, 1)

        Det_Diverse(1, 0) = -SeilVec(0).X * SeilVec(3).Y * SeilVec(2).Z - SeilVec(3).X * SeilVec(2).Y * SeilVec(0).Z - SeilVec(2).X * SeilVec(0).Y * SeilVec(3).Z
        Det_Diverse(1, 1) = SeilVec(0).Z * SeilVec(3).Y * SeilVec(2).X + SeilVec(3).Z * SeilVec(2).Y * SeilVec(0).X + SeilVec(2).Z * SeilVec(0).Y * SeilVec(3).X
        Det_AnkerPos(1) = Det_Diverse(1, 0) + Det_Diverse(1, 1)

        Det_Diverse(2, 0) = -SeilVec(0).X * SeilVec(1).Y * SeilVec(3).Z - SeilVec(1).X * SeilVec(3).Y * SeilVec(0).Z - SeilVec(3).X * SeilVec(0).Y * SeilVec(1).Z
        Det_Diverse(2, 1) = SeilVec(0).Z * SeilVec(1).Y * SeilVec(3).X + SeilVec(1).Z * SeilVec(3).Y * SeilVec(0).X + SeilVec(3).Z * SeilVec(0).Y * SeilVec(1).X
        Det_AnkerPos(2) = Det_Diverse(2, 0) + Det_Diverse(2, 1)

        Dim FaktorAnkerVec(0 To 2) As Single
        FaktorAnkerVec(0) = Det_AnkerPos(0) / Det_SeilVec_All
        FaktorAnkerVec(1) = Det_AnkerPos(1) / Det_SeilVec_All
        FaktorAnkerVec(2) = Det_AnkerPos(2) / Det_SeilVec_All

        '------------------------------ Berechnung Anker 3

        Dim qResult(0 To 1) As Single
        ' AnkerLast(3) is a ratio of sums weighted by the rope lengths Haken_AnkerDist, rope 3 with
        ' its own length and the sign negative. Loads 0 to 2 are then SeilLast plus FaktorAnkerVec
        ' times AnkerLast(3), so all four loads follow from this single value.
        qResult(0) = (Haken_AnkerDist(0) * FaktorAnkerVec(0) * SeilLast(0) + Haken_AnkerDist(1) * FaktorAnkerVec(1) * SeilLast(1) + Haken_AnkerDist(2) * FaktorAnkerVec(2) * SeilLast(2))
        qResult(1) = (Haken_AnkerDist(0) * FaktorAnkerVec(0) * FaktorAnkerVec(0) + Haken_AnkerDist(1) * FaktorAnkerVec(1) * FaktorAnkerVec(1) + Haken_AnkerDist(2) * FaktorAnkerVec(2) * FaktorAnkerVec(2))

        ' Setting the derivative of Σ Lᵢ·Fᵢ² to zero, with Fᵢ = SeilLast(i) + t·FaktorAnkerVec(i)
        ' for ropes 0 to 2 and F₃ = t, gives exactly this t. So the statically undetermined fourth
        ' force is the value that minimises the sum of rope length times force squared.
        AnkerLast(3) = -qResult(0) / (qResult(1) + Haken_AnkerDist(3))
        AnkerLast(0) = SeilLast(0) + AnkerLast(3) * FaktorAnkerVec(0)
        AnkerLast(1) = SeilLast(1) + AnkerLast(3) * FaktorAnkerVec(1)
        AnkerLast(2) = SeilLast(2) + AnkerLast(3) * FaktorAnkerVec(2)

        ' Returns four rope forces in AnkerLage order. Negative values are passed through here,
        ' unlike in the three-anchor method.
        Return AnkerLast

    End Function


    ''' <summary>
    ''' MIT FESTLEGUNG DER ANKERKRAFT IN ALLE DREI RICHTUNGEN
    '''   --> exakte Berechnung der Ankerkrafte als lineares Gleichungssystem mit drei Freiheitsgraden
    '''   Lastübertragung nur auf 3 Anker
    '''   => Nur richtungsgerechte Verteilung der Kräfte an 3 Ankern
    ''' </summary>
    ''' <param name="locPosition"></param>
    ''' <remarks></remarks>
    Protected Overridable Function CalculateAnchorPower_3Anchors_User(ByVal locPosition As cDataElement, ByVal lastfallGruppe As Integer) As Single()

        ' Any anchor count other than three returns Nothing.
        If locPosition.InputData.AnkerAnzahl <> 3 Then
            Return Nothing
        End If

        Dim inputData As cInputData
        Dim results As cResults

        Dim AnkerLast(0 To 2) As Single
        Dim HakenPos_relToSchwerp As cPoint3D ' relative position of Anchor to centre of gravity

        inputData = locPosition.InputData
        results = locPosition.Results

        HakenPos_relToSchwerp = New cPoint3D(0, 0, 0)

        HakenPos_relToSchwerp.X = results.Schwerpunkt.X
        HakenPos_relToSchwerp.Y = results.Schwerpunkt.Y
        HakenPos_relToSchwerp.Z = Calculate_HakenHoehe(locPosition)

        '----------------------------

        Dim AnkerPos(0 To 2) As PointF
        For i As Integer = 0 To inputData.AnkerAnzahl - 1
            AnkerPos(i) = New PointF(inputData.AnkerLage(i).dX, inputData.AnkerLage(i).dY)
        Next

        Dim Gesamtlast As Single = results.Gesamtlast
        ' Group 0 takes the larger of the lifting and transport totals (for example 12 and 15 give
        ' 15), group 1 takes the site total, and any other value keeps results.Gesamtlast.
        If lastfallGruppe = 0 Then
            Gesamtlast = Math.Max(results.Gesamtlast_WerkAbheben, results.Gesamtlast_WerkTransport)
        ElseIf lastfallGruppe = 1 Then
            Gesamtlast = results.Gesamtlast_Baustelle
        End If

        Dim Haken_AnkerDist(0 To 2) As Single
        For i As Integer = 0 To inputData.AnkerAnzahl - 1

            Haken_AnkerDist(i) = Math.Sqrt((HakenPos_relToSchwerp.X - AnkerPos(i).X) ^ 2 + (HakenPos_relToSchwerp.Y - AnkerPos(i).Y) ^ 2 + HakenPos_relToSchwerp.Z ^ 2)
        Next

        Dim SeilVec(0 To 2) As cPoint3D
        For i As Integer = 0 To inputData.AnkerAnzahl - 1

            SeilVec(i) = New cPoint3D(0, 0, 0)
            SeilVec(i).X = (HakenPos_relToSchwerp.X - AnkerPos(i).X) / Haken_AnkerDist(i)
            SeilVec(i).Y = (HakenPos_relToSchwerp.Y - AnkerPos(i).Y) / Haken_AnkerDist(i)
            SeilVec(i).Z = (HakenPos_relToSchwerp.Z - 0) / Haken_AnkerDist(i)

        Next

        'Determinant of inclination of Seile: NICHT zwei Seile in einer Ebene
        Dim Det_SeilVec(0 To 1) As Single
        ' With three ropes the system is fully determined, so the Cramer quotients below are the
        ' rope forces directly.
        Det_SeilVec(0) = SeilVec(0).X * SeilVec(1).Y * SeilVec(2).Z + SeilVec(1).X * SeilVec(2).Y * SeilVec(0).Z + SeilVec(2).X * SeilVec(0).Y * SeilVec(1).Z
        Det_SeilVec(1) = SeilVec(0).Z * SeilVec(1).Y * SeilVec(2).X + SeilVec(1).Z * SeilVec(2).Y * SeilVec(0).X + SeilVec(2).Z * SeilVec(0).Y * SeilVec(1).X
        Dim Det_SeilVec_All As Single = Det_SeilVec(0) - Det_SeilVec(1)

        'Determinant für die Gesamtlasten
        Dim Det_SeilLast(0 To 2) As Single
        Det_SeilLast(0) = Gesamtlast * (SeilVec(1).X * SeilVec(2).Y - SeilVec(1).Y * SeilVec(2).X)
        Det_SeilLast(1) = Gesamtlast * (SeilVec(2).X * SeilVec(0).Y - SeilVec(2).Y * SeilVec(0).X)
        Det_SeilLast(2) = Gesamtlast * (SeilVec(0).X * SeilVec(1).Y - SeilVec(0).Y * SeilVec(1).X)

        'Berechnung der Ankerkräfte
        Dim AnchorRichtung_right As Boolean = True

        ' Once one rope would need a negative force, the loop stops and all three loads are reset
        ' to 0, so an all-zero array means at least one computed force was below zero.
        For i As Integer = 0 To inputData.AnkerAnzahl - 1
            AnkerLast(i) = Det_SeilLast(i) / Det_SeilVec_All
            If AnkerLast(i) < 0 Then
                AnchorRichtung_right = False
                Exit For
            End If

        Next

        If AnchorRichtung_right = False Then
            For i As Integer = 0 To inputData.AnkerAnzahl - 1
                AnkerLast(i) = 0
            Next
        End If

        Return AnkerLast

    End Function

    ''' <summary>
    ''' Same three-rope Cramer solution, but always with results.Gesamtlast and without resetting
    ''' negative forces. The anchor count is checked only after the inputs are read.
    ''' </summary>
    Private Function CalculateAnchorPower_3Anchors_User_bcp(ByVal locPosition As cDataElement) As Single()

        Dim inputData As cInputData
        Dim results As cResults

        Dim AnkerLast(0 To 2) As Single
        Dim HakenPos_relToSchwerp As PointF ' position of Anchor to center of gravity

        inputData = locPosition.InputData
        results = locPosition.Results

        If inputData.AnkerAnzahl <> 3 Then
            Return Nothing
        End If

        HakenPos_relToSchwerp = New PointF(results.Schwerpunkt.X, results.Schwerpunkt.Y)

        '----------------------------

        Dim AnkerPos(0 To 2) As PointF
        For i As Integer = 0 To inputData.AnkerAnzahl - 1

            AnkerPos(i) = New PointF(inputData.AnkerLage(i).dX, inputData.AnkerLage(i).dY)

        Next

        Dim Gesamtlast As Single = results.Gesamtlast
        Dim Haken_AnkerDist(0 To 2) As Single
        Dim hakenHoehe As Single

        hakenHoehe = Calculate_HakenHoehe(locPosition)

        For i As Integer = 0 To inputData.AnkerAnzahl - 1

            Haken_AnkerDist(i) = Math.Sqrt((HakenPos_relToSchwerp.X - AnkerPos(i).X) ^ 2 + (HakenPos_relToSchwerp.Y - AnkerPos(i).Y) ^ 2 + hakenHoehe ^ 2)

        Next

        Dim SeilVec(0 To 2) As cPoint3D
        For i As Integer = 0 To inputData.AnkerAnzahl - 1

            SeilVec(i) = New cPoint3D(0, 0, 0)
            SeilVec(i).X = (HakenPos_relToSchwerp.X - AnkerPos(i).X) / Haken_AnkerDist(i)
            SeilVec(i).Y = (HakenPos_relToSchwerp.Y - AnkerPos(i).Y) / Haken_AnkerDist(i)
            SeilVec(i).Z = (hakenHoehe) / Haken_AnkerDist(i)

        Next

        'Determinant of inclination of Seile: NICHT zwei Seile in einer Ebene
        Dim Det_SeilVec(0 To 1) As Single
        Det_SeilVec(0) = SeilVec(0).X * SeilVec(1).Y * SeilVec(2).Z + SeilVec(1).X * SeilVec(2).Y * SeilVec(0).Z + SeilVec(2).X * SeilVec(0).Y * SeilVec(1).Z
        Det_SeilVec(1) = SeilVec(0).Z * SeilVec(1).Y * SeilVec(2).X + SeilVec(1).Z * SeilVec(2).Y * SeilVec(0).X + SeilVec(2).Z * SeilVec(0).Y * SeilVec(1).X
        Dim Det_SeilVec_All As Single = Det_SeilVec(0) - Det_SeilVec(1)

        'Determinant für die Gesamtlasten
        Dim Det_SeilLast(0 To 2) As Single
        Det_SeilLast(0) = Gesamtlast * (SeilVec(1).X * SeilVec(2).Y - SeilVec(1).Y * SeilVec(2).X)
        Det_SeilLast(1) = Gesamtlast * (SeilVec(2).X * SeilVec(0).Y - SeilVec(2).Y * SeilVec(0).X)
        Det_SeilLast(2) = Gesamtlast * (SeilVec(0).X * SeilVec(1).Y - SeilVec(0).Y * SeilVec(1).X)

        'Berechnung der Ankerkräfte
        Dim AnchorRichtung_right As Boolean = True

        For i As Integer = 0 To inputData.AnkerAnzahl - 1
            AnkerLast(i) = Det_SeilLast(i) / Det_SeilVec_All
        Next

        Return AnkerLast

    End Function

    ''' <summary>
    ''' Group 0 is the plant case (lifting and transport) and group 1 the site case. When both flags
    ''' are set, group 0 runs first and then group 1. When neither is set, the Else branch still
    ''' runs group 1.
    ''' </summary>
    Protected Sub CalculateAnkerLasten(ByRef locPosition As cDataElement)

        Dim InputData As cInputData

        InputData = locPosition.InputData

        If InputData.LastfallGruppe_Werk = True AndAlso InputData.LastfallGruppe_Baustelle = True Then

            'Ankerlasten für Lastfallgruppe "Werk" (abheben + transport) berechnen
            'Nimmt die maximale Kraft aus beiden Lastfallgruppen
            Call CalculateAnkerLasten_LastfallBedingt(locPosition, 0)

            'Ankerlasten für Lastfallgruppe "Baustelle" (Ein-Dreh-Kreuz) berechnen
            Call CalculateAnkerLasten_LastfallBedingt(locPosition, 1)

        ElseIf InputData.LastfallGruppe_Werk = True Then

            'Ankerlasten für Lastfallgruppe "Werk" (abheben + transport) berechnen
            'Nimmt die maximale Kraft aus beiden Lastfallgruppen
            Call CalculateAnkerLasten_LastfallBedingt(locPosition, 0)

        Else

            'Ankerlasten für Lastfallgruppe "Baustelle" (Ein-Dreh-Kreuz) berechnen
            Call CalculateAnkerLasten_LastfallBedingt(locPosition, 1)

        End If


    End Sub

    ''' <summary>
    ''' Empty here, so calling CalculateAnkerLasten on this class computes nothing. The per-group
    ''' anchor loads come from an override, which gets the group number 0 or 1.
    ''' </summary>
    Protected Overridable Sub CalculateAnkerLasten_LastfallBedingt(ByRef locPosition As cDataElement, ByVal lastfallGruppe As Integer)

    End Sub

#Region " Enumerations "

    ''' <summary>
    ''' The member names must match the strings in GetUebersetzung_enInputError exactly, or the
    ''' error text is shown untranslated.
    ''' </summary>
    Public Enum enInputError
        Kein
        Anker_FalscheLage
        Punktlast_FalscheLage
        Linienlast_FalscheLage
        Oeffnung_FalscheLage
    End Enum

#End Region


End Class
