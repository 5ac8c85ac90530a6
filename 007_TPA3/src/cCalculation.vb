' Computes the results for one element position. It checks the input, hands the position to a
' calculator object chosen by element type, then queries the anchor database for fitting anchors
' and their reinforcement and stores them in the position's results. Searches run once per active
' Lastfall group (AktiveLastfallGruppe) and, for some anchor types, a second time (SearchRunIndex
' 1). When both groups are active, only anchors found in both survive. Around each query, two
' database tables are overwritten with values interpolated for the element thickness and then
' restored. Afterwards, anchors too long for the element are dropped and the selected marking is
' reconciled.
Imports TPA3.cInputData

''' <summary>
''' One instance serves one position held in myPosition, but the anchor search reads its inputs from
''' frmMain.DataBox.LocalPosition. The shared fields below are shared by every instance, so two
''' instances searching at once would overwrite each other's run state.
''' </summary>
Public Class cCalculation
    Inherits cCalculationBase

    ''' <summary>
    ''' The position used by the parameterless entry points: Calculate(), IsInputErrorFree,
    ''' UpdateAnchorPositions_UserMode() and CalculateAnchorPositions_AutoMode(). It is set once by
    ''' the constructor.
    ''' </summary>
    Public myPosition As cDataElement = Nothing
    ''' <summary>
    ''' Before each search, its GetQuery call fills the two stored-procedure commands. Its
    ''' FirstSearchIsEmpty flag is toggled around the retry in SelectAnchors_ByLoadingCase_Backup.
    ''' </summary>
    Private mySQL As cSQL
    ''' <summary>
    ''' A single connection to the working database, shared by both commands and adapters. The
    ''' search routines open it and close it in their Finally blocks, so it is never left open
    ''' between runs.
    ''' </summary>
    Private conn As System.Data.OleDb.OleDbConnection
    ''' <summary>
    ''' An empty CommandText on either command means "no query for this case". The search routines
    ''' check for this after GetQuery and then store Nothing instead of filling.
    ''' </summary>
    Private cmdAnkerdetails As System.Data.OleDb.OleDbCommand
    Private cmdBewehrung As System.Data.OleDb.OleDbCommand
    ''' <summary>
    ''' Adapters are bound to their commands once in the constructor, so later changes to a
    ''' command's text and parameters are picked up by the next Fill without rebuilding the adapter.
    ''' </summary>
    Private daAnkerdetails As System.Data.OleDb.OleDbDataAdapter
    Private daBewehrung As System.Data.OleDb.OleDbDataAdapter
    ''' <summary>
    ''' First-run search results, one pair (anchor details plus reinforcement) per Lastfall group:
    ''' Werk for AktiveLastfallGruppe 0 and Baustelle for 1. Each pair is row-aligned, so row i of
    ''' the details table and row i of the reinforcement table describe the same anchor.
    ''' </summary>
    Private dsWerk_Bewehrung As System.Data.DataSet
    Private dsWerk_Ankerdetails As System.Data.DataSet
    Private dsBaustelle_Bewehrung As System.Data.DataSet
    Private dsBaustelle_Ankerdetails As System.Data.DataSet
    ''' <summary>
    ''' Second-run results, filled only when SearchRunIndex is 1. They are used only when the
    ''' matching first-run set ends up Nothing or empty.
    ''' </summary>
    Private dsWerk_Bewehrung_2ndSearch As System.Data.DataSet
    Private dsWerk_Ankerdetails_2ndSearch As System.Data.DataSet
    Private dsBaustelle_Bewehrung_2ndSearch As System.Data.DataSet
    Private dsBaustelle_Ankerdetails_2ndSearch As System.Data.DataSet
    ''' <summary>
    ''' Working copy of one interpolation table. SetInterpolation modifies it and writes it back to
    ''' the database. RollbackInterpolation reads its column layout for the first table.
    ''' </summary>
    Private dsInterpolation_Temp As System.Data.DataSet
    ''' <summary>
    ''' Untouched copy of the same table, with every row forced to Modified. Passing it to the
    ''' adapter's Update therefore writes the original values back over every row.
    ''' </summary>
    Private dsInterpolation_Backup As System.Data.DataSet

    ''' <summary>
    ''' One calculator per element type, created with the instance and reused for every calculation.
    ''' Calculate, Calculate_bcp and the anchor-position routines dispatch to them by ElementTyp.
    ''' </summary>
    Private _Calc_PlatteStd As cCalculation_PlatteStandard = New cCalculation_PlatteStandard
    Private _Calc_PlattePi As cCalculation_PlattePi = New cCalculation_PlattePi
    Private _Calc_PlatteKassettendecke As cCalculation_PlatteKassettendecke = New cCalculation_PlatteKassettendecke
    Private _Calc_WandStd As cCalculation_WandStandard = New cCalculation_WandStandard
    Private _Calc_WandSandwich As cCalculation_WandSandwich = New cCalculation_WandSandwich
    Private _Calc_BalkenRechteck As cCalculation_BalkenRechteck = New cCalculation_BalkenRechteck
    Private _Calc_BalkenDoppelTtraeger As cCalculation_BalkenDoppelTtraeger = New cCalculation_BalkenDoppelTtraeger
    Private _Calc_BalkenBinder As cCalculation_BalkenBinder = New cCalculation_BalkenBinder
    Private _Calc_Stuetze As cCalculation_Stuetze = New cCalculation_Stuetze
    Private _Calc_Rohr As cCalculation_Rohr = New cCalculation_Rohr
    Private _Calc_SchachtRechteckig As cCalculation_SchachtRechteckig = New cCalculation_SchachtRechteckig
    Private _Calc_SchachtRund As cCalculation_SchachtRund = New cCalculation_SchachtRund

    ''' <summary>
    ''' The working database. Interpolation writes into it temporarily, and the anchor queries read
    ''' from it.
    ''' </summary>
    Friend Shared tpa3ConnectionString As String = _
                "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=|DataDirectory|\tpa3.mdb"
    ''' <summary>
    ''' A pristine copy of the database. ClearInterpolation reads the interpolation tables from it
    ''' to restore the working database after a failed search.
    ''' </summary>
    Friend Shared tpa3ConnectionString_org As String = _
                "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=|DataDirectory|\tpa3_org.mdb"
    ''' <summary>
    ''' 0 for the first search run and 1 for the second. Within this class it only decides which
    ''' dataset fields SelectAnchors_ByLoadingCase fills. SelectAnchors resets it to 0 before every
    ''' first run.
    ''' </summary>
    Public Shared SearchRunIndex As Integer = 0
    ''' <summary>
    ''' SelectAnchors sets this to True at its start. It is set back to False only when the final
    ''' result comes from a second-run dataset, because no first-run set survived.
    ''' </summary>
    Public Shared IsAnchorHeightValidated_KKT6000 As Boolean = False
    ''' <summary>
    ''' Selects the Lastfall group being searched: 0 stores into the dsWerk_ fields and 1 into the
    ''' dsBaustelle_ fields. It must be set before every call to a SelectAnchors_ByLoadingCase
    ''' routine.
    ''' </summary>
    Public Shared AktiveLastfallGruppe As Integer = 0

    ''' <summary>
    ''' Raised at the end of Calculate() on every path, whether the calculation succeeded, failed or
    ''' was skipped for input errors.
    ''' </summary>
    Public Event InvalidateResultsPanel()
    ''' <summary>
    ''' Raised by Calculate(locPosition) with the freshly rebuilt notice list, before anchors are
    ''' selected.
    ''' </summary>
    Public Event ShowAppNotices(ByVal notices As List(Of cNotice))

#Region "public routines"
    ''' <summary>
    ''' Results are cleared first, so a failed or skipped calculation never leaves stale results.
    ''' When input errors exist or Calculate(myPosition) returns False, the selected anchor marking
    ''' is blanked as well.
    ''' </summary>
    Public Sub Calculate()
        ClearResults()
        ' IsInputErrorFree refills InputErrors as a side effect, so the count check reads the list
        ' it just produced. Both conditions must hold before any calculation starts.
        If IsInputErrorFree() AndAlso InputErrors.Count = 0 Then

            ' A False return means the position's geometry for its element type is missing or the
            ' type is not handled. The results are cleared again so that nothing the calculator
            ' partly wrote remains.
            If Not Calculate(myPosition) Then
                ClearResults()
                myPosition.InputData.SelectedAnchorMarking = ""
            End If

        Else
            ClearResults()
            myPosition.InputData.SelectedAnchorMarking = ""
        End If

        RaiseEvent InvalidateResultsPanel()
    End Sub

    ''' <summary>
    ''' Clears the results of myPosition only, not those of a position passed to
    ''' Calculate(locPosition).
    ''' </summary>
    Private Sub ClearResults()
        myPosition.Results.Clear()
    End Sub

    ''' <summary>
    ''' Removes, from the selected anchor tables, every anchor whose length plus head height would
    ''' not fit inside the element thickness. The details and reinforcement tables are changed
    ''' together. It runs after SelectAnchors and before SetCurrentAnchor, so the marking is chosen
    ''' from the anchors that remain. When nothing is left, both datasets become Nothing. A position
    ''' with no selected anchors is left untouched.
    ''' </summary>
    Public Shared Sub CheckAnchorLength(ByRef locPosition As cDataElement)
        Dim value As Double
        Dim BauteilDicke As Double
        Dim Hoehe As Double

        ' When SelectAnchors found nothing, the details dataset is Nothing. Leaving here keeps the
        ' reinforcement dataset as it was.
        If locPosition.Results.dsSelAnchors_Ankerdetails Is Nothing Then Exit Sub

        Dim _element As cInputData.enElementTyp = locPosition.InputData.ElementTyp

        'checking for each found anchor, whether its length fits into the given wall / panel / beam / column (keine Durchspiesung des Bauteils)
        Dim i As Integer = 0
        ' Picks the relevant thickness for the element type and arrangement. A combination not
        ' listed leaves BauteilDicke at 0. The test below then compares 2 against a positive sum,
        ' so every anchor is removed; for example 0*10+2 = 2 < 120+10+25.
        Select Case _element
            Case cInputData.enElementTyp.Balken_Binder
                ' For this beam type, the smaller of the two end heights is used, so the anchor
                ' must fit at the thinner end. For example, heights 60 and 45 give 45.
                BauteilDicke = Math.Min(locPosition.InputData.Geom_BalkenBinder.BinderHoeheEnde, locPosition.InputData.Geom_BalkenBinder.BinderHoeheStart)
            Case cInputData.enElementTyp.Balken_Doppel_T_Traeger
                BauteilDicke = locPosition.InputData.Geom_BalkenDoppelTtraeger.BauteilDicke
            Case cInputData.enElementTyp.Balken_Rechteck
                BauteilDicke = locPosition.InputData.Geom_BalkenRechteck.BauteilDicke
            Case cInputData.enElementTyp.Platte_Kassettendecke
                BauteilDicke = locPosition.InputData.Geom_PlatteKasettendecke.BauteilDicke
            Case cInputData.enElementTyp.Platte_Pi
                BauteilDicke = locPosition.InputData.Geom_PlattePi.BauteilDicke
            Case cInputData.enElementTyp.Platte_Standard
                BauteilDicke = locPosition.InputData.Geom_PlatteStd.BauteilDicke
            Case cInputData.enElementTyp.Rohr
                ' Both pipe arrangements use the wall thickness, half the difference of the
                ' diameters. For example, 100 outside and 80 inside gives 10. Any other
                ' arrangement leaves the thickness at 0.
                Select Case locPosition.InputData.AnkerAnordnungsPrinzip
                    Case cInputData.enAnkerAnordnungsPrinzip.Rohr_ImKaempfer
                        BauteilDicke = (locPosition.InputData.Geom_Rohr.DurchmesserAussen - locPosition.InputData.Geom_Rohr.DurchmesserInnen) / 2 'Wandstaerke
                    Case cInputData.enAnkerAnordnungsPrinzip.Rohr_ImScheitel
                        BauteilDicke = (locPosition.InputData.Geom_Rohr.DurchmesserAussen - locPosition.InputData.Geom_Rohr.DurchmesserInnen) / 2 'Wandstaerke
                End Select
            Case cInputData.enElementTyp.SchachtKasten_Rechteckig
                ' In the base ("Sohle") arrangements the lid thickness (DeckelDicke) is used. The
                ' two wall arrangements use BauteilDicke or WandDicke respectively.
                Select Case locPosition.InputData.AnkerAnordnungsPrinzip
                    Case cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleAussen
                        BauteilDicke = locPosition.InputData.Geom_SchachtRechteckig.DeckelDicke
                    Case cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen
                        BauteilDicke = locPosition.InputData.Geom_SchachtRechteckig.DeckelDicke
                    Case cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenStirnseitig
                        BauteilDicke = locPosition.InputData.Geom_SchachtRechteckig.BauteilDicke
                    Case cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig
                        BauteilDicke = locPosition.InputData.Geom_SchachtRechteckig.WandDicke
                End Select
            Case cInputData.enElementTyp.SchachtKasten_Rund
                Select Case locPosition.InputData.AnkerAnordnungsPrinzip
                    Case cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleAussen
                        BauteilDicke = locPosition.InputData.Geom_SchachtRund.DeckelDicke
                    Case cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen
                        BauteilDicke = locPosition.InputData.Geom_SchachtRund.DeckelDicke
                    Case cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenStirnseitig
                        BauteilDicke = locPosition.InputData.Geom_SchachtRund.BauteilDicke
                    Case cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig
                        ' For the round shaft's wall arrangement, the wall is half the diameter
                        ' difference, as for the pipe.
                        BauteilDicke = (locPosition.InputData.Geom_SchachtRund.DurchmesserAussen - locPosition.InputData.Geom_SchachtRund.DurchmesserInnen) / 2
                End Select
            Case cInputData.enElementTyp.Stuetze
                Select Case locPosition.InputData.AnkerAnordnungsPrinzip
                    Case cInputData.enAnkerAnordnungsPrinzip.Stuetze_ImKopf
                        BauteilDicke = locPosition.InputData.Geom_Stuetze.BauteilDicke
                    Case cInputData.enAnkerAnordnungsPrinzip.Stuetze_QuerDurch
                        ' For a cross-through column, the anchor runs across the larger side, so
                        ' the larger of width and length is taken. For example, 30 and 40 gives
                        ' 40.
                        BauteilDicke = Math.Max(locPosition.InputData.Geom_Stuetze.BauteilBreite, locPosition.InputData.Geom_Stuetze.BauteilLaenge)
                End Select
            Case cInputData.enElementTyp.Wand_Sandwich
                ' Only the first layer (index 0) of the sandwich wall defines the thickness here.
                BauteilDicke = locPosition.InputData.Geom_WandSandwich.WandSchichten(0).BauteilBreite
            Case cInputData.enElementTyp.Wand_Standard
                BauteilDicke = locPosition.InputData.Geom_WandStd.Wand.BauteilBreite
        End Select

        ' The row count is re-read on every pass because rows are removed inside the loop. The
        ' index is stepped back after a removal so the row that moved into slot i is checked too.
        While (i < locPosition.Results.dsSelAnchors_Ankerdetails.Tables("SelectedAnchors").Rows.Count)
            Try
                ' The prefix before the first underscore of the anchor type's enum name selects
                ' which columns hold length and head height. Value and Hoehe are not reset per
                ' row, so a prefix matched by no Case reuses the previous row's numbers (0 on the
                ' first row).
                Select Case locPosition.InputData.Ankertyp.ToString.Split("_")(0)
                    Case "Obvotra"
                        ' The "d_mm" column serves as the length for this prefix. CInt rounds to a
                        ' whole number before the comparison.
                        value = CInt(locPosition.Results.dsSelAnchors_Ankerdetails.Tables("SelectedAnchors").Rows(i).Item("d_mm"))
                        ' When "k_mm" is absent or cannot be converted, the head height falls back
                        ' by load group. Lastgruppe_t below 10 gives 10, and 10 or more gives 15;
                        ' for example, 7.5 gives 10 and 12 gives 15.
                        Try
                            Hoehe = CInt(locPosition.Results.dsSelAnchors_Ankerdetails.Tables("SelectedAnchors").Rows(i).Item("k_mm"))
                        Catch ex As Exception
                            If CDbl(locPosition.Results.dsSelAnchors_Ankerdetails.Tables("SelectedAnchors").Rows(i).Item("Lastgruppe_t")) < 10 Then
                                Hoehe = 10
                            Else
                                Hoehe = 15
                            End If
                        End Try
                    Case "HD"
                        ' Each HD anchor type keeps its length in its own column. A type not
                        ' listed keeps the previous value, and the head height is always 10.
                        Select Case locPosition.InputData.Ankertyp
                            Case cInputData.enAnkertyp.HD_HD_Anker_6360_
                                value = CInt(locPosition.Results.dsSelAnchors_Ankerdetails.Tables("SelectedAnchors").Rows(i).Item("Abmessungen_HD-Anker_l_mm"))
                            Case cInputData.enAnkertyp.HD_HD_Anker_6360k_
                                value = CInt(locPosition.Results.dsSelAnchors_Ankerdetails.Tables("SelectedAnchors").Rows(i).Item("Abmessungen_HD-Kurzanker_l_mm"))
                            Case cInputData.enAnkertyp.HD_HD_Hebehulse_6376
                                value = CInt(locPosition.Results.dsSelAnchors_Ankerdetails.Tables("SelectedAnchors").Rows(i).Item("Abmessungen_HD-Hebehulse_l_mm"))
                            Case cInputData.enAnkertyp.HD_HD_Plattenanker_6370
                                value = CInt(locPosition.Results.dsSelAnchors_Ankerdetails.Tables("SelectedAnchors").Rows(i).Item("Abmessungen_HD-Plattenanker_l_mm"))
                            Case cInputData.enAnkertyp.HD_HD_Stabanker_6361
                                value = CInt(locPosition.Results.dsSelAnchors_Ankerdetails.Tables("SelectedAnchors").Rows(i).Item("Abmessungen_HD-Stabanker_l_mm"))
                        End Select
                        Hoehe = 10
                    Case "LANLADEX"
                        value = CInt(locPosition.Results.dsSelAnchors_Ankerdetails.Tables("SelectedAnchors").Rows(i).Item("l_mm"))
                        Hoehe = CInt(locPosition.Results.dsSelAnchors_Ankerdetails.Tables("SelectedAnchors").Rows(i).Item("k_mm"))
                    Case "Hulsen"
                        value = CInt(locPosition.Results.dsSelAnchors_Ankerdetails.Tables("SelectedAnchors").Rows(i).Item("l_mm"))
                        Hoehe = 10
                End Select

                ' Worked example: a thickness of 16 gives 16*10+2 = 162. An anchor with length 120
                ' and head 20 needs 120+20+25 = 165, so 162 < 165 and the anchor is removed. With
                ' a thickness of 18, 182 ≥ 165 and it stays.
                If BauteilDicke * 10 + 2 < value + Hoehe + 25 Then 'if anchor is too long for the element
                    ' Removal by the same index in both tables relies on the details and
                    ' reinforcement tables being row-aligned, which the search routines maintain
                    ' by deleting rows pairwise.
                    locPosition.Results.dsSelAnchors_Ankerdetails.Tables("SelectedAnchors").Rows.RemoveAt(i)
                    locPosition.Results.dsSelAnchors_Bewehrung.Tables("SelectedAnchors").Rows.RemoveAt(i)
                    ' After the step back, the increment below leaves i unchanged, so the row that
                    ' shifted up is tested next. Any exception for a row, such as a missing column
                    ' or a non-numeric cell, is swallowed and that row is kept.
                    i -= 1
                End If

            Catch ex As Exception
            End Try

            i += 1
        End While

        ' Empty tables are replaced by Nothing so that SetCurrentAnchor and later consumers treat
        ' "no fitting anchor" the same as "no search result".
        If locPosition.Results.dsSelAnchors_Ankerdetails.Tables("SelectedAnchors").Rows.Count = 0 Then
            locPosition.Results.dsSelAnchors_Ankerdetails = Nothing
            locPosition.Results.dsSelAnchors_Bewehrung = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Kalkulation aller Informationen für die Ergebnisansicht
    ''' </summary>
    ''' <param name="locPosition">Position für die die Kalkulation durchgeführt werden soll</param>
    ''' <returns>TRUE = Kalkulation erfolgreich -- FALSE = Element Typ nicht unterstützt</returns>
    ''' <remarks></remarks>
    Public Function Calculate(ByRef locPosition As cDataElement) As Boolean
        ' Returns False before touching results when the geometry object for the element type is
        ' Nothing or the type has no Case. It returns True after the anchor results are filled,
        ' even when no anchor was found.
        Dim _element As cInputData.enElementTyp = locPosition.InputData.ElementTyp
        Select Case _element
            Case cInputData.enElementTyp.Platte_Standard
                If locPosition.InputData.Geom_PlatteStd Is Nothing Then Return False
                _Calc_PlatteStd.Calculate(locPosition)

            Case cInputData.enElementTyp.Platte_Pi
                If locPosition.InputData.Geom_PlattePi Is Nothing Then Return False
                _Calc_PlattePi.Calculate(locPosition)

            Case cInputData.enElementTyp.Platte_Kassettendecke
                If locPosition.InputData.Geom_PlatteKasettendecke Is Nothing Then Return False
                _Calc_PlatteKassettendecke.Calculate(locPosition)

            Case cInputData.enElementTyp.Wand_Standard
                If locPosition.InputData.Geom_WandStd Is Nothing Then Return False
                _Calc_WandStd.Calculate(locPosition)

            Case cInputData.enElementTyp.Wand_Sandwich
                If locPosition.InputData.Geom_WandSandwich Is Nothing Then Return False
                _Calc_WandSandwich.Calculate(locPosition)

            Case cInputData.enElementTyp.Balken_Rechteck
                If locPosition.InputData.Geom_BalkenRechteck Is Nothing Then Return False
                _Calc_BalkenRechteck.Calculate(locPosition)

            Case cInputData.enElementTyp.Balken_Doppel_T_Traeger
                If locPosition.InputData.Geom_BalkenDoppelTtraeger Is Nothing Then Return False
                _Calc_BalkenDoppelTtraeger.Calculate(locPosition)

            Case cInputData.enElementTyp.Balken_Binder
                If locPosition.InputData.Geom_BalkenBinder Is Nothing Then Return False
                _Calc_BalkenBinder.Calculate(locPosition)

            Case cInputData.enElementTyp.Stuetze
                If locPosition.InputData.Geom_Stuetze Is Nothing Then Return False
                _Calc_Stuetze.Calculate(locPosition)

            Case cInputData.enElementTyp.Rohr
                If locPosition.InputData.Geom_Rohr Is Nothing Then Return False
                _Calc_Rohr.Calculate(locPosition)

            Case cInputData.enElementTyp.SchachtKasten_Rund
                If locPosition.InputData.Geom_SchachtRund Is Nothing Then Return False
                _Calc_SchachtRund.Calculate(locPosition)

            Case cInputData.enElementTyp.SchachtKasten_Rechteckig
                If locPosition.InputData.Geom_SchachtRechteckig Is Nothing Then Return False
                _Calc_SchachtRechteckig.Calculate(locPosition)

            Case Else
                Return False

        End Select

        ' The notice list is rebuilt from scratch on every successful calculation, so notices from
        ' an earlier position do not linger.
        Call AppNotices.Clear()
        ' The three beam geometries are read through the cGeometrie_PlatteStandard type only to
        ' get BauteilLaenge. Other element types leave this Nothing and add no length notice.
        Dim geomBalken As cGeometrie_PlatteStandard = Nothing
        If _element = cInputData.enElementTyp.Balken_Rechteck Then geomBalken = locPosition.InputData.Geom_BalkenRechteck
        If _element = cInputData.enElementTyp.Balken_Binder Then geomBalken = locPosition.InputData.Geom_BalkenBinder
        If _element = cInputData.enElementTyp.Balken_Doppel_T_Traeger Then geomBalken = locPosition.InputData.Geom_BalkenDoppelTtraeger

        If geomBalken IsNot Nothing Then
            ' A length of 2000 triggers nothing; only values strictly above it add the notice. For
            ' example, 2000 gives no notice and 2001 gives one.
            If geomBalken.BauteilLaenge > 2000 Then
                'BalkenLänge > 20 m => Hinweis
                Dim txtNotice As String = ""
                txtNotice = My.Resources.cCalculationBase_BalkenUber20m_2Kraene
                AppNotices.Add(New cNotice(locPosition.InputData.ElementTyp, cNotice.enNoticeType.Notice, txtNotice))

            End If
        End If

        ' The event carries the list object itself, which is also stored in the results below, so
        ' handlers and results share the same instance.
        RaiseEvent ShowAppNotices(AppNotices)

        ' The order matters: SelectAnchors fills the two anchor datasets, CheckAnchorLength
        ' filters them by element thickness, and SetCurrentAnchor picks a marking from what is
        ' left. Only then is the listing updated and the results marked valid.
        With locPosition.Results
            .AppNotices = AppNotices
            .HakenHoehe = Calculate_HakenHoehe(locPosition)
            ' SelectAnchors reads its inputs and load results from frmMain.DataBox.LocalPosition,
            ' not from locPosition. The two must refer to the same position for the anchors to
            ' match this calculation.
            Call SelectAnchors(.dsSelAnchors_Ankerdetails, .dsSelAnchors_Bewehrung)
            Call CheckAnchorLength(locPosition)
            ' The marking is matched against the first column whose last dot-separated segment
            ' starts with "Artikelbezeichnung".
            Call SetCurrentAnchor(locPosition, "Artikelbezeichnung")

            .Listing.Update()
            .IsValid = True
        End With

        Return True
    End Function

    ''' <summary>
    ''' Follows the same dispatch and anchor steps as Calculate(locPosition) but builds no notices
    ''' and returns nothing. A missing geometry exits early, while an element type without a Case
    ''' still runs the anchor selection below.
    ''' </summary>
    Public Sub Calculate_bcp(ByRef locPosition As cDataElement)
        Dim _element As cInputData.enElementTyp = locPosition.InputData.ElementTyp
        Select Case _element
            Case cInputData.enElementTyp.Platte_Standard
                If locPosition.InputData.Geom_PlatteStd Is Nothing Then Exit Sub
                _Calc_PlatteStd.Calculate(locPosition)

            Case cInputData.enElementTyp.Platte_Pi
                If locPosition.InputData.Geom_PlattePi Is Nothing Then Exit Sub
                _Calc_PlattePi.Calculate(locPosition)

            Case cInputData.enElementTyp.Platte_Kassettendecke
                If locPosition.InputData.Geom_PlatteKasettendecke Is Nothing Then Exit Sub
                _Calc_PlatteKassettendecke.Calculate(locPosition)

            Case cInputData.enElementTyp.Wand_Standard
                If locPosition.InputData.Geom_WandStd Is Nothing Then Exit Sub
                _Calc_WandStd.Calculate(locPosition)

            Case cInputData.enElementTyp.Wand_Sandwich
                If locPosition.InputData.Geom_WandSandwich Is Nothing Then Exit Sub
                _Calc_WandSandwich.Calculate(locPosition)

            Case cInputData.enElementTyp.Balken_Rechteck
                If locPosition.InputData.Geom_BalkenRechteck Is Nothing Then Exit Sub
                _Calc_BalkenRechteck.Calculate(locPosition)

            Case cInputData.enElementTyp.Balken_Doppel_T_Traeger
                If locPosition.InputData.Geom_BalkenDoppelTtraeger Is Nothing Then Exit Sub
                _Calc_BalkenDoppelTtraeger.Calculate(locPosition)

            Case cInputData.enElementTyp.Balken_Binder
                If locPosition.InputData.Geom_BalkenBinder Is Nothing Then Exit Sub
                _Calc_BalkenBinder.Calculate(locPosition)

            Case cInputData.enElementTyp.Stuetze
                If locPosition.InputData.Geom_Stuetze Is Nothing Then Exit Sub
                _Calc_Stuetze.Calculate(locPosition)

            Case cInputData.enElementTyp.Rohr
                If locPosition.InputData.Geom_Rohr Is Nothing Then Exit Sub
                _Calc_Rohr.Calculate(locPosition)

            Case cInputData.enElementTyp.SchachtKasten_Rund
                If locPosition.InputData.Geom_SchachtRund Is Nothing Then Exit Sub
                _Calc_SchachtRund.Calculate(locPosition)

            Case cInputData.enElementTyp.SchachtKasten_Rechteckig
                If locPosition.InputData.Geom_SchachtRechteckig Is Nothing Then Exit Sub
                _Calc_SchachtRechteckig.Calculate(locPosition)

        End Select

        ' Same result sequence as in Calculate: anchors are selected, then filtered by length,
        ' then the marking is reconciled, the listing is updated and the results are marked valid.
        With locPosition.Results
            .HakenHoehe = Calculate_HakenHoehe(locPosition)
            Call SelectAnchors(.dsSelAnchors_Ankerdetails, .dsSelAnchors_Bewehrung)
            Call CheckAnchorLength(locPosition)
            Call SetCurrentAnchor(locPosition, "Artikelbezeichnung")
            .Listing.Update()
            .IsValid = True
        End With
    End Sub

    ''' <summary>
    ''' Check all input data for validity
    ''' </summary>
    ''' <returns>FALSE = Input not valid; TRUE = Input valid</returns>
    ''' <remarks></remarks>
    Private Function IsInputErrorFree() As Boolean
        ' Collects every input problem instead of stopping at the first one, so several faulty
        ' loads add several entries. Missing geometry or an unhandled element type returns False
        ' with no entry added. The caller also checks InputErrors.Count, which covers that case
        ' only through the False return.
        Dim bResult As Boolean = True
        ' InputErrors is refilled on each call, so errors from an earlier check do not accumulate.
        InputErrors.Clear()

        'Validate geom, anchorlocation and loads
        Dim geom As Object = Nothing
        Dim PointLoads As cPointLoadList = Nothing
        Dim LineLoads As cLinearLoadList = Nothing
        Dim openings As cOpeningsList = Nothing
        ' Each element type contributes its own subset: plates and walls may bring openings, and
        ' only the three plate types bring line loads. A list left Nothing is simply not checked
        ' below.
        Select Case myPosition.InputData.ElementTyp
            Case cInputData.enElementTyp.Platte_Standard
                If myPosition.InputData.Geom_PlatteStd Is Nothing Then Return False
                geom = myPosition.InputData.Geom_PlatteStd
                PointLoads = myPosition.InputData.Geom_PlatteStd.Punktlasten
                LineLoads = myPosition.InputData.Geom_PlatteStd.Linienlasten
                openings = myPosition.InputData.Geom_PlatteStd.Aussparungen
            Case cInputData.enElementTyp.Platte_Pi
                If myPosition.InputData.Geom_PlattePi Is Nothing Then Return False
                geom = myPosition.InputData.Geom_PlattePi
                PointLoads = myPosition.InputData.Geom_PlattePi.Punktlasten
                LineLoads = myPosition.InputData.Geom_PlattePi.Linienlasten
            Case cInputData.enElementTyp.Platte_Kassettendecke
                If myPosition.InputData.Geom_PlatteKasettendecke Is Nothing Then Return False
                geom = myPosition.InputData.Geom_PlatteKasettendecke
                PointLoads = myPosition.InputData.Geom_PlatteKasettendecke.Punktlasten
                LineLoads = myPosition.InputData.Geom_PlatteKasettendecke.Linienlasten
            Case cInputData.enElementTyp.Wand_Standard
                If myPosition.InputData.Geom_WandStd Is Nothing Then Return False
                geom = myPosition.InputData.Geom_WandStd
                PointLoads = myPosition.InputData.Geom_WandStd.Wand.Punktlasten
                openings = myPosition.InputData.Geom_WandStd.Wand.Aussparungen
            Case cInputData.enElementTyp.Wand_Sandwich
                If myPosition.InputData.Geom_WandSandwich Is Nothing Then Return False
                ' Only the layers with index 0 and 2 are validated. Any other selected index (for
                ' example 1) leaves geometry, loads and openings Nothing, so only anchor positions
                ' and anchor loads are checked for that layer.
                Dim index As Integer = myPosition.InputData.Geom_WandSandwich.WandSchichten.SelectedIndex
                If index = 0 Then
                    geom = myPosition.InputData.Geom_WandSandwich.WandSchichten(0)
                    PointLoads = myPosition.InputData.Geom_WandSandwich.WandSchichten(0).Punktlasten
                    openings = myPosition.InputData.Geom_WandSandwich.WandSchichten(0).Aussparungen
                ElseIf index = 2 Then
                    geom = myPosition.InputData.Geom_WandSandwich.WandSchichten(2)
                    PointLoads = myPosition.InputData.Geom_WandSandwich.WandSchichten(2).Punktlasten
                    openings = myPosition.InputData.Geom_WandSandwich.WandSchichten(2).Aussparungen
                Else
                End If

            Case cInputData.enElementTyp.Balken_Rechteck
                If myPosition.InputData.Geom_BalkenRechteck Is Nothing Then Return False
                geom = myPosition.InputData.Geom_BalkenRechteck
                PointLoads = myPosition.InputData.Geom_BalkenRechteck.Punktlasten
            Case cInputData.enElementTyp.Balken_Doppel_T_Traeger
                If myPosition.InputData.Geom_BalkenDoppelTtraeger Is Nothing Then Return False
                geom = myPosition.InputData.Geom_BalkenDoppelTtraeger
                PointLoads = myPosition.InputData.Geom_BalkenDoppelTtraeger.Punktlasten
            Case cInputData.enElementTyp.Balken_Binder
                If myPosition.InputData.Geom_BalkenBinder Is Nothing Then Return False
                geom = myPosition.InputData.Geom_BalkenBinder
                PointLoads = myPosition.InputData.Geom_BalkenBinder.Punktlasten
            Case cInputData.enElementTyp.Stuetze
                If myPosition.InputData.Geom_Stuetze Is Nothing Then Return False
                geom = myPosition.InputData.Geom_Stuetze
                PointLoads = myPosition.InputData.Geom_Stuetze.Punktlasten
            Case cInputData.enElementTyp.Rohr
                If myPosition.InputData.Geom_Rohr Is Nothing Then Return False
                geom = myPosition.InputData.Geom_Rohr
                PointLoads = myPosition.InputData.Geom_Rohr.Punktlasten
            Case cInputData.enElementTyp.SchachtKasten_Rund
                If myPosition.InputData.Geom_SchachtRund Is Nothing Then Return False
                geom = myPosition.InputData.Geom_SchachtRund
                PointLoads = myPosition.InputData.Geom_SchachtRund.Punktlasten
            Case cInputData.enElementTyp.SchachtKasten_Rechteckig
                If myPosition.InputData.Geom_SchachtRechteckig Is Nothing Then Return False
                geom = myPosition.InputData.Geom_SchachtRechteckig
                PointLoads = myPosition.InputData.Geom_SchachtRechteckig.Punktlasten
            Case Else
                Return False
        End Select


        ' Validate's result is stored back on each opening as well as recorded here, so the
        ' opening keeps its own valid flag for later use.
        If openings IsNot Nothing Then
            For Each opening As cOpening In openings
                opening.IsValid = opening.Validate
                If opening.IsValid = False Then
                    InputErrors.Add(enInputError.Oeffnung_FalscheLage)
                    bResult = False
                End If
            Next
        End If

        ' Each anchor with IsValid False adds one Anker_FalscheLage entry.
        If myPosition.InputData.AnkerLage IsNot Nothing Then
            For Each anchorPos As cAnchor In myPosition.InputData.AnkerLage
                If Not anchorPos.IsValid Then
                    InputErrors.Add(enInputError.Anker_FalscheLage)
                    bResult = False
                End If
            Next
        End If
        ' A negative computed anchor load is also reported as a wrong anchor position. This reads
        ' the results of the previous calculation, which Calculate() has just cleared.
        For iAnchor As Integer = 0 To myPosition.Results.AnkerLasten.Count - 1
            If myPosition.Results.AnkerLasten.Item(iAnchor) < 0 Then
                InputErrors.Add(enInputError.Anker_FalscheLage)
                bResult = False
            End If
        Next iAnchor

        ' Each point load is validated at its own stored coordinates.
        If PointLoads IsNot Nothing Then
            For Each pointLoad As cPointLoad In PointLoads
                If Not pointLoad.IsValid(New PointF(pointLoad._dX, pointLoad._dY)) Then
                    InputErrors.Add(enInputError.Punktlast_FalscheLage)
                    bResult = False
                End If

                'if panel is a "Plattenstatik" there is additional validation of PointLoad position vs Openings
                If myPosition.InputData.ElementTyp = cInputData.enElementTyp.Platte_Standard Then
                    ' On a standard plate, a point load is also rejected when it lies inside any
                    ' opening. One load inside two openings adds two entries.
                    For Each opening As cOpening In DirectCast(geom, cGeometrie_PlatteStandard).Aussparungen
                        ' The rectangle is built from the opening's position (_dX, _dY) with
                        ' _Laenge as width and _Breite as height.
                        If meldeFen.cGeometrie2D.IsPointFittingInRectangle(New PointF(pointLoad.dX, pointLoad.dY), New RectangleF(opening._dX, opening._dY, opening._Laenge, opening._Breite), True) Then
                            InputErrors.Add(enInputError.Punktlast_FalscheLage)
                            bResult = False
                            'Else OK
                        End If
                    Next
                End If
            Next
        End If

        ' Each line load is checked by its start and end points.
        If LineLoads IsNot Nothing Then
            For Each lineLoad As cLinearLoad In LineLoads
                If Not lineLoad.IsValid(New PointF(lineLoad.StartPt_dX, lineLoad.StartPt_dY), New PointF(lineLoad.EndPt_dX, lineLoad.EndPt_dY)) Then
                    InputErrors.Add(enInputError.Linienlast_FalscheLage)
                    bResult = False
                End If
            Next
        End If

        ' True only when no opening, anchor, anchor load, point load or line load failed.
        Return bResult
    End Function

#End Region

#Region "private routines"
    ''' <summary>
    ''' Setzt den aktuell gewählten Anker anhand der gewählten Ankerkennzeichnung
    ''' </summary>
    ''' <param name="locPosition">Positionsdaten</param>
    ''' <param name="colName">Spaltenname nach dem Gesucht werden soll</param>
    ''' <remarks></remarks>
    Private Sub SetCurrentAnchor(ByRef locPosition As cDataElement, colName As String)
        ' Keeps the current marking if it still matches one of the selected anchors. Otherwise it
        ' falls back to the first row's designation, or to "" when there are no anchors. The match
        ' is by prefix in either direction, so small suffix differences still count as the same
        ' anchor.
        With locPosition.Results
            ' A Nothing dataset, as CheckAnchorLength leaves it when all anchors were removed,
            ' always clears the marking.
            If (.dsSelAnchors_Ankerdetails Is Nothing) Then
                locPosition.InputData.SelectedAnchorMarking = ""
            Else
                locPosition.InputData.SelectedAnchorMarking = locPosition.InputData.SelectedAnchorMarking
                'Suche ColName && Adaptierte Kennzeichnung finden und dann die Adaptierte Artikelnummer übernehmen
                Dim dt As DataTable = .dsSelAnchors_Ankerdetails.Tables("SelectedAnchors")
                Dim arColName() As String
                Dim usedColName As String = ""
                Dim colNameArtikel As String = ""
                Dim SelectedMarking As String = locPosition.InputData.SelectedAnchorMarking
                Dim ActualValue As String = ""
                ' Column names may carry a table prefix. Only the part after the last dot is
                ' compared, so "X.Artikelbezeichnung_walzblank" matches the colName
                ' "Artikelbezeichnung".
                For Each Col As System.Data.DataColumn In dt.Columns
                    arColName = Col.ColumnName.Split(".")
                    usedColName = arColName(arColName.GetLength(0) - 1)
                    If usedColName.StartsWith(colName) Then
                        colNameArtikel = Col.ColumnName
                        Exit For
                    End If
                Next
                Dim IsOk As Boolean = False
                ' An empty marking skips the search and IsOk stays False, so the first anchor
                ' becomes the selection.
                If SelectedMarking <> "" Then
                    For Each Row As DataRow In dt.Rows
                        ActualValue = Row.Item(colNameArtikel)
                        ' Example: a marking "AB 12" and a cell "AB 12-FV" match because the cell
                        ' starts with the marking. A marking "AB 12-FV" also matches the cell "AB
                        ' 12".
                        If SelectedMarking.StartsWith(ActualValue) Or ActualValue.StartsWith(SelectedMarking) Then
                            IsOk = True
                            Exit For
                        End If
                    Next
                End If
                ' When no row matched, the first row wins, and an empty table yields "".
                If Not IsOk Then
                    If dt.Rows.Count > 0 Then
                        locPosition.InputData.SelectedAnchorMarking = dt.Rows(0).Item(colNameArtikel)
                    Else
                        locPosition.InputData.SelectedAnchorMarking = ""
                    End If
                End If

            End If
        End With
    End Sub

    ''' <summary>
    ''' Fills datasets dsInterpolation_Temp and dsInterpolation_Backup with one specific table from the database.
    ''' </summary>
    ''' <param name="tableName">Name of the database table to be read</param>
    ''' <param name="conn">Connection used for fillings dataset</param>
    ''' <param name="cmd">Command object used for retrieving data from table</param>
    ''' <param name="da">Data adapter object used for filling the datasets</param>
    ''' <remarks></remarks>
    Private Sub SaveTablesInDataSets(tableName As String, conn As System.Data.OleDb.OleDbConnection, cmd As System.Data.OleDb.OleDbCommand, da As System.Data.OleDb.OleDbDataAdapter)
        ' Fills dsInterpolation_Temp and dsInterpolation_Backup with the same rows of one table.
        ' The connection, command and adapter must be linked as the caller builds them, because
        ' the adapter runs the command whose text is set here.
        Dim ex As Exception

        'prepare command object
        cmd.CommandText = "SELECT * FROM " & tableName

        'prepare dataset
        Try
            'fill dataset
            conn.Open()
            ' The table is read twice: once as the copy to be interpolated and once as the restore
            ' copy.
            da.Fill(dsInterpolation_Temp, "tempTable")
            da.Fill(dsInterpolation_Backup, "backupTable")
            conn.Close()
        Catch ex
            ' On a failed read, the method leaves before rows are marked. The Finally block still
            ' closes the connection.
            Exit Sub
        Finally
            conn.Close()
        End Try

        'force backupTable to be changed
        With dsInterpolation_Backup.Tables("backupTable")
            ' Rows read by Fill are Unchanged, and an adapter's Update skips Unchanged rows.
            ' Marking them Modified makes a later Update write every original row back.
            For Each row As DataRow In .Rows
                row.SetModified()
            Next row
        End With
    End Sub

    ''' <summary>
    ''' Handles all tasks for adjustments referring to an effective thickness of errected wall or rib
    ''' </summary>
    ''' <remarks>Set effective thickness of wall / rib to the enveloping corresponding result values</remarks>
    Private Sub SetInterpolation()
        ' Overwrites one interpolation table in the working database with values interpolated for
        ' the current thickness, so the following stored-procedure query sees them. It only acts
        ' for two anchor-type cases and selected element or arrangement combinations.
        ' RollbackInterpolation restores the rows from the backup copy afterwards. It needs
        ' GetQuery to have run first, because the thickness comes from the reinforcement command's
        ' "@bauteildicke" parameter.
        Dim sql As String
        Dim inputs As cInputData
        Dim results As cResults
        Dim interpolationConnection As System.Data.OleDb.OleDbConnection
        Dim interpolationCommand As System.Data.OleDb.OleDbCommand
        Dim interpolationAdapter As System.Data.OleDb.OleDbDataAdapter
        Dim currHeight As Single = 0
        Dim minHeight As Single = 0
        Dim maxHeight As Single = 0
        Dim tableName As String = ""
        Dim updateSQL As String = ""
        Dim whereSQL As String = ""
        Dim interpolatedString As String = ""
        Dim columnNumber As Integer = 0
        Dim strDecimalSeparator As String

        'check for zero-parameterlist
        If cmdBewehrung.Parameters.Count = 0 Then
            ' With no parameters, there is no thickness to interpolate for, so nothing is changed.
            ' The text built here is not used anywhere.
            sql = "No parameters for OleDbCommand found."
            sql &= vbNewLine & "Interpolation will be ommited."
            Exit Sub
        End If

        'setup internal variables
        inputs = frmMain.DataBox.LocalPosition.InputData
        results = frmMain.DataBox.LocalPosition.Results
        ' A fresh connection, command and adapter are used for each call, kept apart from the
        ' shared search connection.
        interpolationConnection = New System.Data.OleDb.OleDbConnection(tpa3ConnectionString)
        interpolationCommand = New System.Data.OleDb.OleDbCommand("", interpolationConnection)
        interpolationAdapter = New System.Data.OleDb.OleDbDataAdapter(interpolationCommand)
        dsInterpolation_Temp = New DataSet
        dsInterpolation_Backup = New DataSet
        ' The current culture's decimal separator is used both to cut the text produced by
        ' ToString and for Decimal.Parse, so truncation and parsing agree on one format.
        strDecimalSeparator = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator

        'Delimiters for interpolated values (since results from SQL-Database need rounding,
        'interpolated values get truncated if the value itself is no integer):
        Select Case inputs.Ankertyp
            ' Only the listed element or arrangement combinations proceed; every other one exits
            ' without touching the database.
            Case enAnkertyp.LANLADEX_Kugelkopfanker_6000_
                'load data into dataset for calculation
                If (inputs.ElementTyp = enElementTyp.Wand_Standard OrElse inputs.ElementTyp = enElementTyp.Balken_Rechteck) _
                OrElse (inputs.ElementTyp = enElementTyp.Platte_Standard) _
                OrElse (inputs.ElementTyp = enElementTyp.Rohr AndAlso inputs.AnkerAnordnungsPrinzip = enAnkerAnordnungsPrinzip.Rohr_ImScheitel) _
                OrElse (inputs.ElementTyp = enElementTyp.Stuetze AndAlso inputs.AnkerAnordnungsPrinzip = enAnkerAnordnungsPrinzip.Stuetze_QuerDurch) _
                OrElse (((inputs.ElementTyp = enElementTyp.SchachtKasten_Rund OrElse inputs.ElementTyp = enElementTyp.SchachtKasten_Rechteckig) AndAlso inputs.AnkerAnordnungsPrinzip <> enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenStirnseitig)) Then
                Else
                    Exit Sub
                End If
                ' Columns are addressed by their position from the end of the table, not by name,
                ' so this table's last columns must keep their order.
                tableName = "deha_6000_tab12"
                SaveTablesInDataSets(tableName, interpolationConnection, interpolationCommand, interpolationAdapter)
                ' The columns at offsets 9 to 6 from the end form the target set, and the columns
                ' at offsets 5 to 2 form the set they are interpolated towards. Offset 9 is the
                ' lower thickness and offset 5 the upper one. Their names later map the update
                ' parameters.
                columnNumber = dsInterpolation_Temp.Tables("tempTable").Columns.Count
                Dim heightMinPara As String = dsInterpolation_Temp.Tables("tempTable").Columns(columnNumber - 9).ColumnName
                Dim minValPara As String = dsInterpolation_Temp.Tables("tempTable").Columns(columnNumber - 8).ColumnName
                Dim heightMaxPara As String = dsInterpolation_Temp.Tables("tempTable").Columns(columnNumber - 7).ColumnName
                Dim maxValPara As String = dsInterpolation_Temp.Tables("tempTable").Columns(columnNumber - 6).ColumnName
                Dim heightMinAbzPara As String = dsInterpolation_Temp.Tables("tempTable").Columns(columnNumber - 5).ColumnName
                Dim minValAbzPara As String = dsInterpolation_Temp.Tables("tempTable").Columns(columnNumber - 4).ColumnName
                Dim heightMaxAbzPara As String = dsInterpolation_Temp.Tables("tempTable").Columns(columnNumber - 3).ColumnName
                Dim maxValAbzPara As String = dsInterpolation_Temp.Tables("tempTable").Columns(columnNumber - 2).ColumnName

                'interpolation
                currHeight = cmdBewehrung.Parameters("@bauteildicke").Value
                ' Each row covers a thickness band from the column at offset 9 to the column at
                ' offset 5 from the end. Rows below the current thickness are left untouched and
                ' therefore are not written back.
                Dim interpolatedValue As Single = 0.0
                interpolatedString = ""
                Dim minValue As Single = 0.0
                Dim maxValue As Single = 0.0
                With dsInterpolation_Temp.Tables("tempTable")
                    For Each row As DataRow In .Rows
                        ' Worked example: a row with band 12 to 20 and a current thickness of 14.
                        ' A value pair of 30 and 50 gives 30 + (14-12)/8*20 = 35, which is written
                        ' into the lower column, and the band's lower bound becomes 14.
                        minHeight = CSng(row(heightMinPara))
                        maxHeight = CSng(row(heightMinAbzPara))
                        If (currHeight >= minHeight) AndAlso (currHeight <= maxHeight) Then
                            minValue = 0.0
                            maxValue = 0.0
                            minValue = CSng(row(minValPara))
                            maxValue = CSng(row(minValAbzPara))
                            interpolatedValue = Interpolate(currHeight, minHeight, maxHeight, minValue, maxValue)
                            If Math.Floor(interpolatedValue) <> interpolatedValue Then
                                interpolatedString = interpolatedValue.ToString
                                ' Non-integers are truncated to one decimal, not rounded. For
                                ' example, 35.27 becomes "35.27", is cut after the separator plus
                                ' one character to "35.2", and is stored as 35.2; 35.29 also gives
                                ' 35.2.
                                interpolatedString = interpolatedString.Substring(0, interpolatedString.IndexOf(strDecimalSeparator) + 2)
                                row(minValPara) = Decimal.Parse(interpolatedString)
                            Else
                                row(minValPara) = interpolatedValue
                            End If
                            minValue = CSng(row(heightMaxPara))
                            maxValue = CSng(row(heightMaxAbzPara))
                            interpolatedValue = Interpolate(currHeight, minHeight, maxHeight, minValue, maxValue)
                            If Math.Floor(interpolatedValue) <> interpolatedValue Then
                                interpolatedString = interpolatedValue.ToString
                                interpolatedString = interpolatedString.Substring(0, interpolatedString.IndexOf(strDecimalSeparator) + 2)
                                row(heightMaxPara) = Decimal.Parse(interpolatedString)
                            Else
                                row(heightMaxPara) = interpolatedValue
                            End If
                            minValue = CSng(row(maxValPara))
                            maxValue = CSng(row(maxValAbzPara))
                            interpolatedValue = Interpolate(currHeight, minHeight, maxHeight, minValue, maxValue)
                            If Math.Floor(interpolatedValue) <> interpolatedValue Then
                                interpolatedString = interpolatedValue.ToString
                                interpolatedString = interpolatedString.Substring(0, interpolatedString.IndexOf(strDecimalSeparator) + 2)
                                row(maxValPara) = Decimal.Parse(interpolatedString)
                            Else
                                row(maxValPara) = interpolatedValue
                            End If
                            'interpolation for Plattendicke
                            row(heightMinPara) = currHeight
                        ElseIf currHeight > maxHeight Then
                            ' Above the band, the upper-set values are copied into the lower set
                            ' (truncated as before), and the lower bound is set to the band's
                            ' upper thickness. For example, a current thickness of 25 in band 12
                            ' to 20 gives 20.
                            interpolatedValue = CSng(row(minValAbzPara))
                            If Math.Floor(interpolatedValue) <> interpolatedValue Then
                                interpolatedString = interpolatedValue.ToString
                                interpolatedString = interpolatedString.Substring(0, interpolatedString.IndexOf(strDecimalSeparator) + 2)
                                row(minValPara) = Decimal.Parse(interpolatedString)
                            Else
                                row(minValPara) = interpolatedValue
                            End If
                            interpolatedValue = CSng(row(heightMaxAbzPara))
                            If Math.Floor(interpolatedValue) <> interpolatedValue Then
                                interpolatedString = interpolatedValue.ToString
                                interpolatedString = interpolatedString.Substring(0, interpolatedString.IndexOf(strDecimalSeparator) + 2)
                                row(heightMaxPara) = Decimal.Parse(interpolatedString)
                            Else
                                row(heightMaxPara) = interpolatedValue
                            End If
                            interpolatedValue = CSng(row(maxValAbzPara))
                            If Math.Floor(interpolatedValue) <> interpolatedValue Then
                                interpolatedString = interpolatedValue.ToString
                                interpolatedString = interpolatedString.Substring(0, interpolatedString.IndexOf(strDecimalSeparator) + 2)
                                row(maxValPara) = Decimal.Parse(interpolatedString)
                            Else
                                row(maxValPara) = interpolatedValue
                            End If
                            row(heightMinPara) = maxHeight
                        End If
                    Next
                End With

                'write DataSet with modifications back to database table(s)
                'build SQL statement for UPDATE-query
                updateSQL = "UPDATE " & tableName
                ' The update targets rows by ID. The @ID parameter reads the original row version,
                ' so the ID used in WHERE is the one loaded from the database.
                whereSQL = " WHERE " & tableName & ".ID = "

                'execute UPDATE-queries
                Dim updateInterpolationCommand = New System.Data.OleDb.OleDbCommand
                ' The update command shares the connection the adapter read through.
                updateInterpolationCommand.Connection = interpolationConnection
                interpolationAdapter.UpdateCommand = updateInterpolationCommand

                ' OleDb binds parameters by position, not by name. The four values plus ID must be
                ' added in the same order as the placeholders appear in the SET and WHERE text
                ' below. Each parameter takes its value from the named source column of the row
                ' being updated.
                updateInterpolationCommand.Parameters.Add("@Tragf_B15", System.Data.OleDb.OleDbType.Double, 32, minValPara).Value = 0
                updateInterpolationCommand.Parameters.Add("@Tragf_B25", System.Data.OleDb.OleDbType.Double, 32, heightMaxPara).Value = 0
                updateInterpolationCommand.Parameters.Add("@Tragf_B35", System.Data.OleDb.OleDbType.Double, 32, maxValPara).Value = 0
                updateInterpolationCommand.Parameters.Add("@MinDicke", System.Data.OleDb.OleDbType.Double, 32, heightMinPara).Value = 0

                Dim IDParam As System.Data.OleDb.OleDbParameter
                IDParam = updateInterpolationCommand.Parameters.Add("@ID", System.Data.OleDb.OleDbType.[Integer], 8, "ID")
                IDParam.SourceVersion = DataRowVersion.Original

                Try
                    interpolationConnection.Open()
                    Dim SQL_Set As String = " SET " & tableName & ".[" & minValPara & "] = "
                    Dim SQL_Temp As String = ", " & tableName & ".[" & heightMaxPara & "] = "
                    Dim SQL_Führungsspiel As String = ", " & tableName & ".[" & maxValPara & "] = "
                    Dim SQL_equal As String = ", " & tableName & ".[" & heightMinPara & "] = "

                    ' Example text for this table: "UPDATE t SET t.[a] = @Tragf_B15, t.[b] =
                    ' @Tragf_B25, t.[c] = @Tragf_B35, t.[d] = @MinDicke WHERE t.ID = @ID". Here a
                    ' to d are the column names read above.
                    updateInterpolationCommand.CommandText = updateSQL & SQL_Set & "@Tragf_B15" & SQL_Temp & "@Tragf_B25" & SQL_Führungsspiel & "@Tragf_B35" & SQL_equal & "@MinDicke" & whereSQL & "@ID"
                    ' Only rows whose values were assigned in the loop are Modified and sent. Rows
                    ' below the band remain Unchanged and are not written.
                    interpolationAdapter.Update(dsInterpolation_Temp, "tempTable")
                    interpolationConnection.Close()
                Catch ex As Exception
                    ' A failure here is shown in a message box and the search continues on the
                    ' unmodified table.
                    MessageBox.Show(ex.Message, "DEBUG: SetInterpolation (DEHA_Kugelkopfanker_6000_)")
                Finally
                    interpolationConnection.Close()
                End Try

            ' Applies only to the standard wall. Other element types exit without changes.
            Case cInputData.enAnkertyp.HD_HD_Anker_6360k_
                If (inputs.ElementTyp = cInputData.enElementTyp.Wand_Standard) Then
                Else
                    Exit Sub
                End If

                'load data into dataset for calculation
                tableName = "hd_6360kurz_tab10"
                ' Repeats the two reads of SaveTablesInDataSets inline. A failed read is swallowed
                ' here and execution continues to the column lookup.
                interpolationCommand.CommandText = "SELECT * FROM " & tableName
                Try
                    'fill dataset
                    interpolationConnection.Open()
                    interpolationAdapter.Fill(dsInterpolation_Temp, "tempTable")
                    interpolationAdapter.Fill(dsInterpolation_Backup, "backupTable")
                    interpolationConnection.Close()
                Catch ex As Exception
                Finally
                    interpolationConnection.Close()
                End Try
                'force backupTable to be changed
                With dsInterpolation_Backup.Tables("backupTable")
                    ' All backup rows become Modified so that RollbackInterpolation rewrites every
                    ' row with its original values.
                    For Each row As DataRow In .Rows
                        row.SetModified()
                    Next row
                End With

                'setup parameter lists
                columnNumber = dsInterpolation_Temp.Tables("tempTable").Columns.Count
                ' For this table, the offset 4 and offset 8 columns bound the thickness band. The
                ' offset 3, 2 and 1 columns are interpolated towards the offset 7, 6 and 5 columns
                ' respectively.
                Dim minValA As String = dsInterpolation_Temp.Tables("tempTable").Columns(columnNumber - 4).ColumnName
                Dim minValB As String = dsInterpolation_Temp.Tables("tempTable").Columns(columnNumber - 3).ColumnName
                Dim maxValA As String = dsInterpolation_Temp.Tables("tempTable").Columns(columnNumber - 2).ColumnName
                Dim maxValB As String = dsInterpolation_Temp.Tables("tempTable").Columns(columnNumber - 1).ColumnName
                Dim minHeadA As String = dsInterpolation_Temp.Tables("tempTable").Columns(columnNumber - 8).ColumnName
                Dim minHeadB As String = dsInterpolation_Temp.Tables("tempTable").Columns(columnNumber - 7).ColumnName
                Dim maxHeadA As String = dsInterpolation_Temp.Tables("tempTable").Columns(columnNumber - 6).ColumnName
                Dim maxHeadB As String = dsInterpolation_Temp.Tables("tempTable").Columns(columnNumber - 5).ColumnName

                'interpolation
                currHeight = cmdBewehrung.Parameters("@bauteildicke").Value
                ' Same scheme as the first case with different columns: in-band rows get
                ' interpolated, truncated values, and rows above the band get the upper values
                ' copied over.
                Dim interpolatedValue As Single = 0.0
                interpolatedString = ""
                Dim minValue As Single = 0.0
                Dim maxValue As Single = 0.0
                With dsInterpolation_Temp.Tables("tempTable")
                    For Each row As DataRow In .Rows
                        'setup parameters
                        minHeight = CSng(row(minValA))
                        ' Example: a band from 15 to 25 and a current thickness of 20. A pair of 8
                        ' and 12 gives 8 + 5/10*4 = 10, an integer, so it is stored unchanged
                        ' without truncation.
                        maxHeight = CSng(row(minHeadA))

                        If (currHeight >= minHeight) AndAlso (currHeight <= maxHeight) Then
                            minValue = 0.0
                            maxValue = 0.0
                            minValue = CSng(row(minValB))
                            maxValue = CSng(row(minHeadB))
                            interpolatedValue = Interpolate(currHeight, minHeight, maxHeight, minValue, maxValue)
                            If Math.Floor(interpolatedValue) <> interpolatedValue Then
                                interpolatedString = interpolatedValue.ToString
                                interpolatedString = interpolatedString.Substring(0, interpolatedString.IndexOf(strDecimalSeparator) + 2)
                                row(minValB) = Decimal.Parse(interpolatedString)
                            Else
                                row(minValB) = interpolatedValue
                            End If
                            minValue = CSng(row(maxValA))
                            maxValue = CSng(row(maxHeadA))
                            interpolatedValue = Interpolate(currHeight, minHeight, maxHeight, minValue, maxValue)
                            If Math.Floor(interpolatedValue) <> interpolatedValue Then
                                interpolatedString = interpolatedValue.ToString
                                interpolatedString = interpolatedString.Substring(0, interpolatedString.IndexOf(strDecimalSeparator) + 2)
                                row(maxValA) = Decimal.Parse(interpolatedString)
                            Else
                                row(maxValA) = interpolatedValue
                            End If
                            minValue = CSng(row(maxValB))
                            maxValue = CSng(row(maxHeadB))
                            interpolatedValue = Interpolate(currHeight, minHeight, maxHeight, minValue, maxValue)
                            If Math.Floor(interpolatedValue) <> interpolatedValue Then
                                interpolatedString = interpolatedValue.ToString
                                interpolatedString = interpolatedString.Substring(0, interpolatedString.IndexOf(strDecimalSeparator) + 2)
                                row(maxValB) = Decimal.Parse(interpolatedString)
                            Else
                                row(maxValB) = interpolatedValue
                            End If
                            'interpolation for Plattendicke
                            row(minValA) = currHeight
                        ElseIf currHeight > maxHeight Then
                            ' Above the band, the offset 7, 6 and 5 values are copied into offsets
                            ' 3, 2 and 1, and the band's lower column is set to the upper
                            ' thickness.
                            interpolatedValue = CSng(row(minHeadB))
                            If Math.Floor(interpolatedValue) <> interpolatedValue Then
                                interpolatedString = interpolatedValue.ToString
                                interpolatedString = interpolatedString.Substring(0, interpolatedString.IndexOf(strDecimalSeparator) + 2)
                                row(minValB) = Decimal.Parse(interpolatedString)
                            Else
                                row(minValB) = interpolatedValue
                            End If
                            interpolatedValue = CSng(row(maxHeadA))
                            If Math.Floor(interpolatedValue) <> interpolatedValue Then
                                interpolatedString = interpolatedValue.ToString
                                interpolatedString = interpolatedString.Substring(0, interpolatedString.IndexOf(strDecimalSeparator) + 2)
                                row(maxValA) = Decimal.Parse(interpolatedString)
                            Else
                                row(maxValA) = interpolatedValue
                            End If
                            interpolatedValue = CSng(row(maxHeadB))
                            If Math.Floor(interpolatedValue) <> interpolatedValue Then
                                interpolatedString = interpolatedValue.ToString
                                interpolatedString = interpolatedString.Substring(0, interpolatedString.IndexOf(strDecimalSeparator) + 2)
                                row(maxValB) = Decimal.Parse(interpolatedString)
                            Else
                                row(maxValB) = interpolatedValue
                            End If
                            ' The same band column that bounds the row's lower thickness now holds
                            ' the upper thickness, as in the first case.
                            row(minValA) = maxHeight
                        End If
                    Next
                End With

                'write DataSet with modifications back to database table(s)
                'build SQL statement for UPDATE-query
                updateSQL = "UPDATE " & tableName
                whereSQL = " WHERE " & tableName & ".ID = "

                'execute UPDATE-queries
                Dim updateInterpolationCommand = New System.Data.OleDb.OleDbCommand
                updateInterpolationCommand.Connection = interpolationConnection
                interpolationAdapter.UpdateCommand = updateInterpolationCommand

                ' The parameters keep the same names as in the first case but map this table's
                ' four target columns. Their positional order still matches the SET list below.
                updateInterpolationCommand.Parameters.Add("@Tragf_B15", System.Data.OleDb.OleDbType.Double, 32, minValB).Value = 0
                updateInterpolationCommand.Parameters.Add("@Tragf_B25", System.Data.OleDb.OleDbType.Double, 32, maxValA).Value = 0
                updateInterpolationCommand.Parameters.Add("@Tragf_B35", System.Data.OleDb.OleDbType.Double, 32, maxValB).Value = 0
                updateInterpolationCommand.Parameters.Add("@MinDicke", System.Data.OleDb.OleDbType.Double, 32, minValA).Value = 0

                Dim IDParam As System.Data.OleDb.OleDbParameter
                IDParam = updateInterpolationCommand.Parameters.Add("@ID", System.Data.OleDb.OleDbType.[Integer], 8, "ID")
                IDParam.SourceVersion = DataRowVersion.Original

                Try
                    interpolationConnection.Open()
                    Dim SQL_Set As String = " SET " & tableName & ".[" & minValB & "] = "
                    Dim SQL_Temp As String = ", " & tableName & ".[" & maxValA & "] = "
                    Dim SQL_Führungsspiel As String = ", " & tableName & ".[" & maxValB & "] = "
                    Dim SQL_equal As String = ", " & tableName & ".[" & minValA & "] = "

                    updateInterpolationCommand.CommandText = updateSQL & SQL_Set & "@Tragf_B15" & SQL_Temp & "@Tragf_B25" & SQL_Führungsspiel & "@Tragf_B35" & SQL_equal & "@MinDicke" & whereSQL & "@ID"

                    ' Errors during this update are swallowed silently, unlike the first case,
                    ' which shows them.
                    interpolationAdapter.Update(dsInterpolation_Temp, "tempTable")
                    interpolationConnection.Close()

                Catch ex As Exception
                Finally
                    interpolationConnection.Close()
                End Try
        End Select
    End Sub

    ''' <summary>
    ''' Restores both interpolation tables in the working database from the pristine copy, whatever
    ''' the current inputs are. The search routines call it from their Catch blocks when a search
    ''' throws. Every row read from the copy is forced to Modified, so the update rewrites all rows
    ''' by ID.
    ''' </summary>
    Public Shared Sub ClearInterpolation()
        Dim executionConnection As System.Data.OleDb.OleDbConnection = New System.Data.OleDb.OleDbConnection(tpa3ConnectionString)
        Dim executionCommand As System.Data.OleDb.OleDbCommand = New System.Data.OleDb.OleDbCommand("", executionConnection)
        Dim interpolationAdapter As System.Data.OleDb.OleDbDataAdapter = New System.Data.OleDb.OleDbDataAdapter(executionCommand)
        Dim Parametername22 As String = ""
        Dim Parametername23 As String = ""
        Dim Parametername24 As String = ""
        Dim Parametername25 As String = ""
        Dim Parametername20 As String = ""
        Dim indexOfLastColumn As Integer = 0
        Dim dsInterpolationCleared As New DataSet
        Dim tableName As String = ""
        Dim nameOfMinHeightParameter As String = ""
        Dim interpolationAnkerASPParameter As String = ""
        Dim interpolationAnkerTempParameter As String = ""
        Dim interpolationAnkerTempParameter1 As String = ""
        Dim updateSQL As String
        Dim whereSQL As String

        'Setup Update SQL String
        Dim updateInterpolationCommand = New OleDb.OleDbCommand
        updateInterpolationCommand.Connection = executionConnection
        interpolationAdapter.UpdateCommand = updateInterpolationCommand

        'instantiate Original database for retrieving original data
        '(to be used for rolling back interpolation changes)
        'create a connection object (DB Connection), 
        Dim interpolationOriginalConnection = New System.Data.OleDb.OleDbConnection(tpa3ConnectionString_org)
        'a command object (DB Command),
        Dim interpolationOriginalCommand = New System.Data.OleDb.OleDbCommand("", interpolationOriginalConnection)
        'and a dataadapter object (DB Connection) for datasets
        Dim interpolationOriginalAdapter = New System.Data.OleDb.OleDbDataAdapter(interpolationOriginalCommand)

        'Fetch the original Interpolation parameters
        Try
            ' Both tables are read over one open connection into one dataset, each under its own
            ' table name.
            interpolationOriginalConnection.Open()

            tableName = "deha_6000_tab12"
            interpolationOriginalCommand.CommandText = "SELECT * FROM " & tableName
            interpolationOriginalAdapter.Fill(dsInterpolationCleared, tableName)

            'force table to be changed
            With dsInterpolationCleared.Tables.Item(tableName)
                ' Marking every row Modified makes the following update send all rows, not just
                ' changed ones.
                For Each row As DataRow In .Rows
                    row.SetModified()
                Next
            End With

            tableName = "hd_6360kurz_tab10"
            interpolationOriginalCommand.CommandText = "SELECT * FROM " & tableName
            interpolationOriginalAdapter.Fill(dsInterpolationCleared, tableName)

            'force table to be changed
            With dsInterpolationCleared.Tables.Item(tableName)
                For Each row As DataRow In .Rows
                    row.SetModified()
                Next
            End With

            interpolationOriginalConnection.Close()

        Catch ex As Exception
            ' If the pristine copy cannot be read, nothing is written back, and the working tables
            ' keep whatever values they hold.
            Exit Sub    'simply discard interpolation side effect
        Finally
            interpolationOriginalConnection.Close()
        End Try

        'setup parameter lists including basic UPDATE- and WHERE-SQL sections
        tableName = "deha_6000_tab12"
        indexOfLastColumn = dsInterpolationCleared.Tables(tableName).Columns.Count

        ' These offsets and the update parameter mapping are the same ones SetInterpolation uses
        ' for this table, so exactly the columns it changed are restored.
        nameOfMinHeightParameter = dsInterpolationCleared.Tables(tableName).Columns(indexOfLastColumn - 9).ColumnName
        interpolationAnkerASPParameter = dsInterpolationCleared.Tables(tableName).Columns(indexOfLastColumn - 8).ColumnName
        interpolationAnkerTempParameter = dsInterpolationCleared.Tables(tableName).Columns(indexOfLastColumn - 7).ColumnName
        interpolationAnkerTempParameter1 = dsInterpolationCleared.Tables(tableName).Columns(indexOfLastColumn - 6).ColumnName

        updateSQL = "UPDATE " & tableName
        whereSQL = " WHERE " & tableName & ".ID = "

        ' The one update command is reused for both tables, so its parameter list is cleared and
        ' rebuilt for each table.
        updateInterpolationCommand.Parameters.Clear()
        updateInterpolationCommand.Parameters.Add("@Tragf_B15", System.Data.OleDb.OleDbType.Double, 32, interpolationAnkerASPParameter).Value = 0
        updateInterpolationCommand.Parameters.Add("@Tragf_B25", System.Data.OleDb.OleDbType.Double, 32, interpolationAnkerTempParameter).Value = 0
        updateInterpolationCommand.Parameters.Add("@Tragf_B35", System.Data.OleDb.OleDbType.Double, 32, interpolationAnkerTempParameter1).Value = 0
        updateInterpolationCommand.Parameters.Add("@MinDicke", System.Data.OleDb.OleDbType.Double, 32, nameOfMinHeightParameter).Value = 0

        Dim IDParam As System.Data.OleDb.OleDbParameter
        IDParam = updateInterpolationCommand.Parameters.Add("@ID", System.Data.OleDb.OleDbType.[Integer], 8, "ID")
        ' The ID is taken from the row's original version, which equals the loaded ID because the
        ' rows were never edited.
        IDParam.SourceVersion = DataRowVersion.Original

        'Push original Interpolation parameters back into original table
        Try
            executionConnection.Open()
            Dim SQL_Set As String = " SET " & tableName & ".[" & interpolationAnkerASPParameter & "] = "
            Dim SQL_Temp As String = ", " & tableName & ".[" & interpolationAnkerTempParameter & "] = "
            Dim SQL_Führungsspiel As String = ", " & tableName & ".[" & interpolationAnkerTempParameter1 & "] = "
            Dim SQL_equal As String = ", " & tableName & ".[" & nameOfMinHeightParameter & "] = "
            updateInterpolationCommand.CommandText = updateSQL & SQL_Set & "@Tragf_B15" & SQL_Temp & "@Tragf_B25" & SQL_Führungsspiel & "@Tragf_B35" & SQL_equal & "@MinDicke" & whereSQL & "@ID"
            ' Write failures are swallowed, and the second table is still attempted.
            interpolationAdapter.Update(dsInterpolationCleared, tableName)
            executionConnection.Close()
        Catch ex As Exception
            'discard side effects by interpolation
        Finally
            executionConnection.Close()
        End Try

        tableName = "hd_6360kurz_tab10"
        indexOfLastColumn = dsInterpolationCleared.Tables(tableName).Columns.Count

        ' For this table the four restored columns are the last four, matching the target columns
        ' of SetInterpolation's second case.
        nameOfMinHeightParameter = dsInterpolationCleared.Tables(tableName).Columns(indexOfLastColumn - 4).ColumnName
        interpolationAnkerASPParameter = dsInterpolationCleared.Tables(tableName).Columns(indexOfLastColumn - 3).ColumnName
        interpolationAnkerTempParameter = dsInterpolationCleared.Tables(tableName).Columns(indexOfLastColumn - 2).ColumnName
        interpolationAnkerTempParameter1 = dsInterpolationCleared.Tables(tableName).Columns(indexOfLastColumn - 1).ColumnName

        updateSQL = "UPDATE " & tableName
        whereSQL = " WHERE " & tableName & ".ID = "

        updateInterpolationCommand.Parameters.Clear()
        updateInterpolationCommand.Parameters.Add("@Tragf_B15", System.Data.OleDb.OleDbType.Double, 32, interpolationAnkerASPParameter).Value = 0
        updateInterpolationCommand.Parameters.Add("@Tragf_B25", System.Data.OleDb.OleDbType.Double, 32, interpolationAnkerTempParameter).Value = 0
        updateInterpolationCommand.Parameters.Add("@Tragf_B35", System.Data.OleDb.OleDbType.Double, 32, interpolationAnkerTempParameter1).Value = 0
        updateInterpolationCommand.Parameters.Add("@MinDicke", System.Data.OleDb.OleDbType.Double, 32, nameOfMinHeightParameter).Value = 0

        Dim IDParam1 As System.Data.OleDb.OleDbParameter
        IDParam1 = updateInterpolationCommand.Parameters.Add("@ID", System.Data.OleDb.OleDbType.[Integer], 8, "ID")
        IDParam1.SourceVersion = DataRowVersion.Original

        'Push original Interpolation parameters back into original table
        Try
            executionConnection.Open()

            Dim SQL_Set As String = " SET " & tableName & ".[" & interpolationAnkerASPParameter & "] = "
            Dim SQL_Temp As String = ", " & tableName & ".[" & interpolationAnkerTempParameter & "] = "
            Dim SQL_Führungsspiel As String = ", " & tableName & ".[" & interpolationAnkerTempParameter1 & "] = "
            Dim SQL_equal As String = ", " & tableName & ".[" & nameOfMinHeightParameter & "] = "
            updateInterpolationCommand.CommandText = updateSQL & SQL_Set & "@Tragf_B15" & SQL_Temp & "@Tragf_B25" & SQL_Führungsspiel & "@Tragf_B35" & SQL_equal & "@MinDicke" & whereSQL & "@ID"
            interpolationAdapter.Update(dsInterpolationCleared, tableName)
            executionConnection.Close()
        Catch ex As Exception
            'discard side effects by interpolation
        Finally
            executionConnection.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Sync'd to the actual InputData object, the original parameter data in the application database are reset
    ''' </summary>
    ''' <remarks>call to clear interpolation side effects in least InputData object</remarks>
    Private Sub RollbackInterpolation()
        ' Writes the untouched backup rows back over the interpolated rows for the same anchor
        ' type and element filters that SetInterpolation applied. It must follow a
        ' SetInterpolation call for the same inputs, because it reads the column layout from
        ' dsInterpolation_Temp or dsInterpolation_Backup. Any exception it throws inside a search
        ' routine's Try leads to ClearInterpolation.
        Dim inputs As cInputData
        Dim results As cResults
        Dim executionConnection As System.Data.OleDb.OleDbConnection
        Dim executionCommand As System.Data.OleDb.OleDbCommand
        Dim interpolationAdapter As System.Data.OleDb.OleDbDataAdapter
        Dim tableName As String = ""
        Dim updateSQL As String = ""
        Dim whereSQL As String = ""
        Dim columnNumber As Integer = 0

        'setup internal variables
        inputs = frmMain.DataBox.LocalPosition.InputData
        results = frmMain.DataBox.LocalPosition.Results
        executionConnection = New System.Data.OleDb.OleDbConnection(tpa3ConnectionString)
        executionCommand = New System.Data.OleDb.OleDbCommand("", executionConnection)
        interpolationAdapter = New System.Data.OleDb.OleDbDataAdapter(executionCommand)

        ' The filters mirror those in SetInterpolation case by case, so a rollback runs exactly
        ' when an interpolation ran for the same inputs.
        Select Case inputs.Ankertyp
            Case enAnkertyp.LANLADEX_Kugelkopfanker_6000_
                Select Case inputs.ElementTyp
                    Case enElementTyp.Wand_Standard, enElementTyp.Balken_Rechteck, enElementTyp.Platte_Standard, _
                         enElementTyp.Stuetze, enElementTyp.Rohr, enElementTyp.SchachtKasten_Rund, enElementTyp.SchachtKasten_Rechteckig
                        ' Rohr, Stuetze and the shafts pass only with the same arrangement
                        ' conditions SetInterpolation checks. For example, a pipe with any
                        ' arrangement other than Rohr_ImScheitel exits here.
                        Select Case inputs.ElementTyp
                            Case enElementTyp.Rohr
                                If inputs.AnkerAnordnungsPrinzip <> enAnkerAnordnungsPrinzip.Rohr_ImScheitel Then Exit Sub
                            Case enElementTyp.Stuetze
                                If inputs.AnkerAnordnungsPrinzip <> enAnkerAnordnungsPrinzip.Stuetze_QuerDurch Then Exit Sub
                            Case enElementTyp.SchachtKasten_Rund, enElementTyp.SchachtKasten_Rechteckig
                                If inputs.AnkerAnordnungsPrinzip = enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenStirnseitig Then Exit Sub
                        End Select

                        tableName = "deha_6000_tab12"
                        'setup parameter lists
                        columnNumber = dsInterpolation_Temp.Tables("tempTable").Columns.Count
                        ' The column names are taken from the working copy. Both copies come from
                        ' the same table, so their columns agree.
                        Dim heightMinPara As String = dsInterpolation_Temp.Tables("tempTable").Columns(columnNumber - 9).ColumnName
                        Dim minValPara As String = dsInterpolation_Temp.Tables("tempTable").Columns(columnNumber - 8).ColumnName
                        Dim heightMaxPara As String = dsInterpolation_Temp.Tables("tempTable").Columns(columnNumber - 7).ColumnName
                        Dim maxValPara As String = dsInterpolation_Temp.Tables("tempTable").Columns(columnNumber - 6).ColumnName


                        'write DataSet with modifications back to database table(s)
                        'build SQL statement for UPDATE-query
                        updateSQL = "UPDATE " & tableName
                        whereSQL = " WHERE " & tableName & ".ID = "
                        'execute UPDATE-queries
                        Dim updateInterpolationCommand = New System.Data.OleDb.OleDbCommand
                        updateInterpolationCommand.Connection = executionConnection
                        interpolationAdapter.UpdateCommand = updateInterpolationCommand

                        updateInterpolationCommand.Parameters.Add("@Tragf_B15", System.Data.OleDb.OleDbType.Double, 32, minValPara).Value = 0
                        updateInterpolationCommand.Parameters.Add("@Tragf_B25", System.Data.OleDb.OleDbType.Double, 32, heightMaxPara).Value = 0
                        updateInterpolationCommand.Parameters.Add("@Tragf_B35", System.Data.OleDb.OleDbType.Double, 32, maxValPara).Value = 0
                        updateInterpolationCommand.Parameters.Add("@MinDicke", System.Data.OleDb.OleDbType.Double, 32, heightMinPara).Value = 0

                        Dim IDParam As System.Data.OleDb.OleDbParameter
                        IDParam = updateInterpolationCommand.Parameters.Add("@ID", System.Data.OleDb.OleDbType.[Integer], 8, "ID")
                        IDParam.SourceVersion = DataRowVersion.Original

                        Try
                            executionConnection.Open()
                            Dim SQL_Set As String = " SET " & tableName & ".[" & minValPara & "] = "
                            Dim SQL_Temp As String = ", " & tableName & ".[" & heightMaxPara & "] = "
                            Dim SQL_Führungsspiel As String = ", " & tableName & ".[" & maxValPara & "] = "
                            Dim SQL_equal As String = ", " & tableName & ".[" & heightMinPara & "] = "

                            updateInterpolationCommand.CommandText = updateSQL & SQL_Set & "@Tragf_B15" & SQL_Temp & "@Tragf_B25" & SQL_Führungsspiel & "@Tragf_B35" & SQL_equal & "@MinDicke" & whereSQL & "@ID"
                            ' The backup's rows are all Modified, so every row is rewritten with
                            ' the values read before interpolation.
                            interpolationAdapter.Update(dsInterpolation_Backup, "backupTable")
                            executionConnection.Close()
                        Catch ex As Exception
                        Finally
                            executionConnection.Close()
                        End Try
                End Select
            Case cInputData.enAnkertyp.HD_HD_Anker_6360k_
                If (inputs.ElementTyp = cInputData.enElementTyp.Wand_Standard) Then

                    'setup parameter lists
                    tableName = "hd_6360kurz_tab10"

                    ' For this table, the names come from the backup copy. They are the last four
                    ' columns, which SetInterpolation's second case changed.
                    columnNumber = dsInterpolation_Backup.Tables("backupTable").Columns.Count
                    Dim minValA As String = dsInterpolation_Backup.Tables("backupTable").Columns(columnNumber - 4).ColumnName
                    Dim minValB As String = dsInterpolation_Backup.Tables("backupTable").Columns(columnNumber - 3).ColumnName
                    Dim maxValA As String = dsInterpolation_Backup.Tables("backupTable").Columns(columnNumber - 2).ColumnName
                    Dim maxValB As String = dsInterpolation_Backup.Tables("backupTable").Columns(columnNumber - 1).ColumnName

                    'write DataSet with modifications back to database table(s)
                    'build SQL statement for UPDATE-query
                    updateSQL = "UPDATE " & tableName
                    whereSQL = " WHERE " & tableName & ".ID = "
                    'execute UPDATE-queries
                    Dim updateInterpolationCommand = New System.Data.OleDb.OleDbCommand
                    updateInterpolationCommand.Connection = executionConnection
                    interpolationAdapter.UpdateCommand = updateInterpolationCommand

                    updateInterpolationCommand.Parameters.Add("@Tragf_B15", System.Data.OleDb.OleDbType.Double, 32, minValB).Value = 0
                    updateInterpolationCommand.Parameters.Add("@Tragf_B25", System.Data.OleDb.OleDbType.Double, 32, maxValA).Value = 0
                    updateInterpolationCommand.Parameters.Add("@Tragf_B35", System.Data.OleDb.OleDbType.Double, 32, maxValB).Value = 0
                    updateInterpolationCommand.Parameters.Add("@MinDicke", System.Data.OleDb.OleDbType.Double, 32, minValA).Value = 0

                    Dim IDParam As System.Data.OleDb.OleDbParameter
                    IDParam = updateInterpolationCommand.Parameters.Add("@ID", System.Data.OleDb.OleDbType.[Integer], 8, "ID")
                    IDParam.SourceVersion = DataRowVersion.Original

                    Try
                        executionConnection.Open()
                        Dim SQL_Set As String = " SET " & tableName & ".[" & minValB & "] = "
                        Dim SQL_Temp As String = ", " & tableName & ".[" & maxValA & "] = "
                        Dim SQL_Führungsspiel As String = ", " & tableName & ".[" & maxValB & "] = "
                        Dim SQL_equal As String = ", " & tableName & ".[" & minValA & "] = "

                        updateInterpolationCommand.CommandText = updateSQL & SQL_Set & "@Tragf_B15" & SQL_Temp & "@Tragf_B25" & SQL_Führungsspiel & "@Tragf_B35" & SQL_equal & "@MinDicke" & whereSQL & "@ID"

                        ' Restore failures are swallowed; the tables then keep their interpolated
                        ' values until ClearInterpolation runs.
                        interpolationAdapter.Update(dsInterpolation_Backup, "backupTable")
                        executionConnection.Close()

                    Catch ex As Exception
                    Finally
                        executionConnection.Close()
                    End Try
                End If
        End Select
        ' Dropping both copies after a completed rollback means each search starts from fresh
        ' reads. The early exits above leave them in place.
        dsInterpolation_Temp = Nothing
        dsInterpolation_Backup = Nothing
    End Sub
    ''' <summary>
    ''' Returns the interpolation result depending on relative formulations in xls-Interpolation table
    ''' </summary>
    ''' <param name="currHeight">Referring to concrete element's height</param>
    ''' <param name="minHeight">Lower bound of relative formulation</param>
    ''' <param name="maxHeight">Top bound of relative formulation</param>
    ''' <param name="minValue">Lower bound result to be interpolated</param>
    ''' <param name="maxValue">Top bound result to be interpolated</param>
    ''' <returns>Interpolated result</returns>
    ''' <remarks></remarks>
    Private Function Interpolate(ByVal currHeight As Single, ByVal minHeight As Single, ByVal maxHeight As Single, ByVal minValue As Single, ByVal maxValue As Single) As Single
        ' The result lies between minValue and maxValue, also when maxValue is smaller.
        ' Example: height 15 between 10 and 20, with values 4 and 6, gives 4 + 5 / 10 * 2 = 5.
        Dim dH As Single
        Dim dT As Single

        ' The band width is taken as an absolute value. The current thickness is not clamped, so a
        ' value outside the band extrapolates. For example, band 10 to 20 with values 4 and 6 at
        ' thickness 25 gives 7.
        dH = System.Math.Abs(maxHeight - minHeight)
        ' Bands narrower than 0.1 return the lower value to avoid dividing by almost zero. For
        ' example, band 20 to 20.05 always gives minValue.
        If dH < 0.1 Then
            Return minValue
        Else
            dT = maxValue - minValue
            Return (minValue + (currHeight - minHeight) / dH * dT)
        End If
    End Function

    ''' <summary>
    ''' Combines anchor searches for the Werk and Baustelle groups using
    ''' SelectAnchors_ByLoadingCase_Backup. When both groups are active, it keeps only designations
    ''' found in both groups, taking the rows from the group with the larger first anchor load.
    ''' Inputs and loads come from frmMain.DataBox.LocalPosition. Results come from the dsWerk_ and
    ''' dsBaustelle_ fields that each run fills, not from the ByRef arguments passed into the runs.
    ''' </summary>
    Public Sub SelectAnchors_Backup(ByRef dsAnkerdetails As DataSet, ByRef dsBewehrung As DataSet)
        Dim inputs As cInputData = frmMain.DataBox.LocalPosition.InputData
        Dim results As cResults = frmMain.DataBox.LocalPosition.Results
        With inputs
            ' With both groups active, the Werk group (0) is searched first and then the Baustelle
            ' group (1). Each run stores into its own fields.
            If .LastfallGruppe_Werk AndAlso .LastfallGruppe_Baustelle Then
                '1.) "SelectAnchors" ...first run for "Lastgruppe_1" like SelectAnchors previously
                AktiveLastfallGruppe = 0
                SelectAnchors_ByLoadingCase_Backup(dsAnkerdetails, dsBewehrung)
                '2.) "SelectAnchors" second run for "Lastgruppe_2"
                AktiveLastfallGruppe = 1
                SelectAnchors_ByLoadingCase_Backup(dsAnkerdetails, dsBewehrung)

                '3.) Rules for no results, erfüllt die beiden Sets nicht
                If dsWerk_Ankerdetails Is Nothing Or dsBaustelle_Ankerdetails Is Nothing Then
                    ' If either group found nothing, the combination is empty and the caller's
                    ' datasets stay as they were.
                    dsWerk_Ankerdetails = Nothing
                    dsBaustelle_Ankerdetails = Nothing
                    Exit Sub
                End If
                If _
                    dsWerk_Ankerdetails.Tables("SelectedAnchors").Rows.Count = 0 Or _
                    dsBaustelle_Ankerdetails.Tables("SelectedAnchors").Rows.Count = 0 Then

                    dsWerk_Ankerdetails = Nothing
                    dsBaustelle_Ankerdetails = Nothing
                    Exit Sub
                End If

                '4.) "NextSearch" Get the first column out of data by order
                Dim tblWork As System.Data.DataTable
                Dim tblCheck As System.Data.DataTable
                Dim tblResult As System.Data.DataTable = New System.Data.DataTable
                Dim tblResultBew As System.Data.DataTable = New System.Data.DataTable
                Dim arColName() As String
                Dim usedColName As String = ""
                Dim colNameArtikel As String = ""
                Dim Cloned As Boolean = False
                Dim ClonedColNames As New List(Of String)

                ' The group with the larger first anchor load supplies the rows, and the other
                ' group only filters them. A tie goes to Baustelle; for example, 12 versus 12
                ' makes Baustelle the working table.
                If results.AnkerLasten_Werk(0) > results.AnkerLasten_Baustelle(0) Then
                    tblWork = dsWerk_Ankerdetails.Tables("SelectedAnchors")
                    tblCheck = dsBaustelle_Ankerdetails.Tables("SelectedAnchors")
                    tblResult = dsWerk_Ankerdetails.Tables("SelectedAnchors").Clone()
                Else
                    tblWork = dsBaustelle_Ankerdetails.Tables("SelectedAnchors")
                    tblCheck = dsWerk_Ankerdetails.Tables("SelectedAnchors")
                    tblResult = dsBaustelle_Ankerdetails.Tables("SelectedAnchors").Clone()
                End If

                'Namespalte holen
                For Each Col As DataColumn In tblWork.Columns
                    ' The designation column is found by the last dot segment of its name, so
                    ' table-prefixed names match as well.
                    arColName = Col.ColumnName.Trim().Split(".")
                    usedColName = arColName(arColName.GetLength(0) - 1)
                    If usedColName.StartsWith("Artikelbezeichnung") Then
                        colNameArtikel = Col.ColumnName
                        Exit For
                    End If
                Next

                'WORK kopieren in Result
                For iSEL As Integer = 0 To tblWork.Rows.Count - 1
                    ' Every matching pair adds a row, so a working row whose designation appears
                    ' twice in the check table is added twice.
                    For iCheck As Integer = 0 To tblCheck.Rows.Count - 1
                        If tblWork.Rows(iSEL).Item(colNameArtikel).ToString.Equals(tblCheck.Rows(iCheck).Item(colNameArtikel).ToString) Then
                            Dim rowResult = tblResult.NewRow()
                            For Each Col As DataColumn In tblWork.Columns
                                rowResult(Col.ColumnName) = tblWork.Rows(iSEL).Item(Col.ColumnName)
                            Next
                            tblResult.Rows.Add(rowResult)
                        End If
                    Next
                Next

                If tblResult.Rows.Count = 0 Then
                    dsWerk_Ankerdetails = Nothing
                    dsWerk_Bewehrung = Nothing
                    dsBaustelle_Ankerdetails = Nothing
                    dsBaustelle_Bewehrung = Nothing
                    Exit Sub
                End If


                ' The result table is cloned from the working table's schema, so its columns and
                ' types match the working group.
                dsAnkerdetails = New System.Data.DataSet
                dsAnkerdetails.Tables.Add(tblResult)

                ' The reinforcement tables use the same choice of working group as the details
                ' above, keeping rows aligned with the combined details.
                If results.AnkerLasten_Werk(0) > results.AnkerLasten_Baustelle(0) Then
                    tblWork = dsWerk_Bewehrung.Tables("SelectedAnchors")
                    tblCheck = dsBaustelle_Bewehrung.Tables("SelectedAnchors")
                    tblResultBew = dsWerk_Bewehrung.Tables("SelectedAnchors").Clone()
                Else
                    tblWork = dsBaustelle_Bewehrung.Tables("SelectedAnchors")
                    tblCheck = dsWerk_Bewehrung.Tables("SelectedAnchors")
                    tblResultBew = dsBaustelle_Bewehrung.Tables("SelectedAnchors").Clone()
                End If

                'Bewehrung Blatt prüfen auf gleiche Spalten

                For Each CheckCol As DataColumn In tblCheck.Columns
                    ' Columns that exist only in the check table are added to the result, so the
                    ' reinforcement result carries both groups' columns.
                    Cloned = False
                    For Each WorkCol As DataColumn In tblWork.Columns
                        If CheckCol.ColumnName = WorkCol.ColumnName Then
                            Cloned = True
                            Exit For
                        End If
                    Next

                    If Not Cloned Then
                        'Spalte hinzufügen
                        ClonedColNames.Add(CheckCol.ColumnName)
                        tblResultBew.Columns.Add(CheckCol.ColumnName, CheckCol.DataType)

                        ' The ordinal is taken from the check table. When Werk is the working
                        ' group, the column is shifted one place right; for example, check ordinal
                        ' 3 becomes 4. SetOrdinal throws if that position exceeds the result's
                        ' column count.
                        If results.AnkerLasten_Werk(0) > results.AnkerLasten_Baustelle(0) Then
                            tblResultBew.Columns(CheckCol.ColumnName).SetOrdinal(CheckCol.Ordinal + 1)
                        Else
                            tblResultBew.Columns(CheckCol.ColumnName).SetOrdinal(CheckCol.Ordinal)
                        End If
                    End If

                Next

                'Namespalte holen
                For Each Col As DataColumn In tblWork.Columns
                    arColName = Col.ColumnName.Trim().Split(".")
                    usedColName = arColName(arColName.GetLength(0) - 1)
                    If usedColName.StartsWith("Artikelbezeichnung") Then
                        colNameArtikel = Col.ColumnName
                        Exit For
                    End If
                Next

                'WORK kopieren in Result
                For iSEL As Integer = 0 To tblWork.Rows.Count - 1
                    For iCheck As Integer = 0 To tblCheck.Rows.Count - 1
                        If tblWork.Rows(iSEL).Item(colNameArtikel).ToString.Equals(tblCheck.Rows(iCheck).Item(colNameArtikel).ToString) Then
                            Dim rowResult = tblResultBew.NewRow()
                            For Each Col As DataColumn In tblWork.Columns
                                rowResult(Col.ColumnName) = tblWork.Rows(iSEL).Item(Col.ColumnName)
                            Next

                            ' The added columns are filled from the matching check row. A value
                            ' that does not fit the column is skipped and leaves the cell empty.
                            For Each myColName As String In ClonedColNames
                                Try
                                    rowResult.Item(myColName) = tblCheck.Rows(iCheck).Item(myColName)
                                Catch ex As Exception
                                End Try

                            Next

                            tblResultBew.Rows.Add(rowResult)
                        End If
                    Next
                Next

                dsBewehrung = New System.Data.DataSet()
                dsBewehrung.Tables.Add(tblResultBew)

            ' With only Werk active, the Baustelle fields are cleared first so no earlier
            ' Baustelle result takes part. The Werk result is passed through unchanged.
            ElseIf .LastfallGruppe_Werk Then
                'only "Lastgruppe_1" is possible - like SelectAnchors previously
                dsBaustelle_Ankerdetails = Nothing
                dsBaustelle_Bewehrung = Nothing
                AktiveLastfallGruppe = 0
                SelectAnchors_ByLoadingCase_Backup(dsAnkerdetails, dsBewehrung)

                If dsWerk_Ankerdetails Is Nothing OrElse dsWerk_Ankerdetails.Tables("SelectedAnchors").Rows.Count = 0 Then
                    dsWerk_Ankerdetails = Nothing
                    dsWerk_Bewehrung = Nothing
                    Exit Sub
                End If
                ' The caller receives the field's dataset object itself, not a copy.
                dsAnkerdetails = dsWerk_Ankerdetails
                dsBewehrung = dsWerk_Bewehrung
            Else
                '"Baustellenlastfallgruppe" is possible
                dsWerk_Ankerdetails = Nothing
                dsWerk_Bewehrung = Nothing
                AktiveLastfallGruppe = 1
                SelectAnchors_ByLoadingCase_Backup(dsAnkerdetails, dsBewehrung)

                If dsBaustelle_Ankerdetails Is Nothing OrElse dsBaustelle_Ankerdetails.Tables("SelectedAnchors").Rows.Count = 0 Then
                    dsBaustelle_Ankerdetails = Nothing
                    dsBaustelle_Bewehrung = Nothing
                    Exit Sub
                End If

                dsAnkerdetails = dsBaustelle_Ankerdetails
                dsBewehrung = dsBaustelle_Bewehrung
            End If
        End With
    End Sub


    ''' <summary>
    ''' Called at the start of every SelectAnchors so that results of a previous position never
    ''' survive into a new search.
    ''' </summary>
    Private Sub ResetResultingDataSets()
        dsWerk_Ankerdetails = Nothing
        dsBaustelle_Ankerdetails = Nothing
        dsWerk_Bewehrung = Nothing
        dsBaustelle_Bewehrung = Nothing
        dsWerk_Ankerdetails_2ndSearch = Nothing
        dsBaustelle_Ankerdetails_2ndSearch = Nothing
        dsWerk_Bewehrung_2ndSearch = Nothing
        dsBaustelle_Bewehrung_2ndSearch = Nothing
    End Sub
    ''' <summary>
    ''' Handles the check of validity for concrete element's dimensions and inserting the most suitable anchors from db
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SelectAnchors(ByRef dsResultingDetails As DataSet, ByRef dsResultingReinforcement As DataSet)
        ' Fills the caller's two datasets with the anchors that fit. It runs one or two searches
        ' per active Lastfall group and prefers first-run results over second-run ones. With both
        ' groups active, the per-group tables are combined by CreateAnchorsResultTable_Details and
        ' _Reinforcement. The caller's datasets are left as they were when nothing usable is
        ' found.
        IsAnchorHeightValidated_KKT6000 = True

        Dim inputs As cInputData = frmMain.DataBox.LocalPosition.InputData
        Dim results As cResults = frmMain.DataBox.LocalPosition.Results

        ' Resetting the run index and all result fields makes every call independent of earlier
        ' searches.
        SearchRunIndex = 0
        ResetResultingDataSets()

        With inputs
            ' The order of the shared fields matters: each search reads AktiveLastfallGruppe and
            ' SearchRunIndex as they are set just before it. The second run happens only for the
            ' anchor types IsSecondSearchRequired lists.
            If .LastfallGruppe_Werk AndAlso .LastfallGruppe_Baustelle Then
                AktiveLastfallGruppe = 0
                SearchRunIndex = 0
                SelectAnchors_ByLoadingCase()
                If IsSecondSearchRequired() Then
                    SearchRunIndex = 1
                    SelectAnchors_ByLoadingCase()
                End If
                AktiveLastfallGruppe = 1
                SearchRunIndex = 0
                SelectAnchors_ByLoadingCase()
                If IsSecondSearchRequired() Then
                    SearchRunIndex = 1
                    SelectAnchors_ByLoadingCase()
                End If

                ' A first-run pair survives only if both groups returned non-empty details.
                ' Otherwise all four first-run fields are cleared so the second-run sets can take
                ' over.
                If dsWerk_Ankerdetails Is Nothing Or dsBaustelle_Ankerdetails Is Nothing Then
                    dsWerk_Ankerdetails = Nothing
                    dsBaustelle_Ankerdetails = Nothing
                    dsWerk_Bewehrung = Nothing
                    dsBaustelle_Bewehrung = Nothing
                Else
                    If _
                        dsWerk_Ankerdetails.Tables("SelectedAnchors").Rows.Count = 0 Or _
                        dsBaustelle_Ankerdetails.Tables("SelectedAnchors").Rows.Count = 0 Then

                        dsWerk_Ankerdetails = Nothing
                        dsBaustelle_Ankerdetails = Nothing
                        dsWerk_Bewehrung = Nothing
                        dsBaustelle_Bewehrung = Nothing
                    End If
                End If

                ' The second-run sets follow the same rule: both groups must have rows, or all
                ' four fields are dropped.
                If dsWerk_Ankerdetails_2ndSearch Is Nothing Or dsBaustelle_Ankerdetails_2ndSearch Is Nothing Then
                    dsWerk_Ankerdetails_2ndSearch = Nothing
                    dsBaustelle_Ankerdetails_2ndSearch = Nothing
                    dsWerk_Bewehrung_2ndSearch = Nothing
                    dsBaustelle_Bewehrung_2ndSearch = Nothing
                Else
                    If _
                        dsWerk_Ankerdetails_2ndSearch.Tables("SelectedAnchors").Rows.Count = 0 Or _
                        dsBaustelle_Ankerdetails_2ndSearch.Tables("SelectedAnchors").Rows.Count = 0 Then

                        dsWerk_Ankerdetails_2ndSearch = Nothing
                        dsBaustelle_Ankerdetails_2ndSearch = Nothing
                        dsWerk_Bewehrung_2ndSearch = Nothing
                        dsBaustelle_Bewehrung_2ndSearch = Nothing
                    End If
                End If

                'Falls Marking geändert, Bewehrung und Details aktualisieren bzw. kleinste Menge
                If dsWerk_Ankerdetails Is Nothing AndAlso dsWerk_Ankerdetails_2ndSearch Is Nothing Then
                    ' Nothing usable from either run leaves the caller's datasets unchanged.
                    Exit Sub
                End If


                ' First-run results win whenever they exist. For example, with two first-run rows
                ' and five second-run rows, the two first-run rows are combined.
                If dsWerk_Ankerdetails IsNot Nothing Then

                    'Hier muss für alle Ankerdetails und Bewehrungs-Tabellen gleiche abarbeitung
                    CreateAnchorsResultTable_Details(dsWerk_Ankerdetails, dsBaustelle_Ankerdetails, dsResultingDetails)
                    CreateAnchorsResultTable_Reinforcement(dsWerk_Bewehrung, dsBaustelle_Bewehrung, dsResultingReinforcement)

                ElseIf dsWerk_Ankerdetails_2ndSearch IsNot Nothing Then

                    'Hier muss für alle Ankerdetails und Bewehrungs-Tabellen gleiche abarbeitung
                    CreateAnchorsResultTable_Details(dsWerk_Ankerdetails_2ndSearch, dsBaustelle_Ankerdetails_2ndSearch, dsResultingDetails)
                    CreateAnchorsResultTable_Reinforcement(dsWerk_Bewehrung_2ndSearch, dsBaustelle_Bewehrung_2ndSearch, dsResultingReinforcement)
                    ' A result from the second run marks the height validation as not done, for
                    ' callers that read IsAnchorHeightValidated_KKT6000.
                    IsAnchorHeightValidated_KKT6000 = False

                End If

            ' With only Werk active, the surviving dataset is handed over directly without any
            ' combining.
            ElseIf .LastfallGruppe_Werk Then
                AktiveLastfallGruppe = 0
                SearchRunIndex = 0
                SelectAnchors_ByLoadingCase()
                If IsSecondSearchRequired() Then
                    SearchRunIndex = 1
                    SelectAnchors_ByLoadingCase()
                End If

                If dsWerk_Ankerdetails Is Nothing Then
                    dsWerk_Ankerdetails = Nothing
                    dsWerk_Bewehrung = Nothing
                Else
                    If dsWerk_Ankerdetails.Tables("SelectedAnchors").Rows.Count = 0 Then
                        dsWerk_Ankerdetails = Nothing
                        dsWerk_Bewehrung = Nothing
                    End If
                End If

                If dsWerk_Ankerdetails_2ndSearch Is Nothing Then
                    dsWerk_Ankerdetails_2ndSearch = Nothing
                    dsWerk_Bewehrung_2ndSearch = Nothing
                Else
                    If dsWerk_Ankerdetails_2ndSearch.Tables("SelectedAnchors").Rows.Count = 0 Then
                        dsWerk_Ankerdetails_2ndSearch = Nothing
                        dsWerk_Bewehrung_2ndSearch = Nothing
                    End If
                End If

                'Falls Marking geändert, Bewehrung und Details aktualisieren bzw. kleinste Menge
                If dsWerk_Ankerdetails Is Nothing AndAlso dsWerk_Ankerdetails_2ndSearch Is Nothing Then Exit Sub

                ' First-run Werk results take precedence over second-run ones, and the caller
                ' receives the field's dataset object itself.
                If dsWerk_Ankerdetails IsNot Nothing Then
                    dsResultingDetails = dsWerk_Ankerdetails
                    dsResultingReinforcement = dsWerk_Bewehrung

                ElseIf dsWerk_Ankerdetails_2ndSearch IsNot Nothing Then
                    dsResultingDetails = dsWerk_Ankerdetails_2ndSearch
                    dsResultingReinforcement = dsWerk_Bewehrung_2ndSearch
                    IsAnchorHeightValidated_KKT6000 = False
                End If


            Else
                ' The else branch handles the Baustelle group alone, because at least one group
                ' flag is assumed set.
                AktiveLastfallGruppe = 1
                SearchRunIndex = 0
                SelectAnchors_ByLoadingCase()
                If IsSecondSearchRequired() Then
                    SearchRunIndex = 1
                    SelectAnchors_ByLoadingCase()
                End If

                If dsBaustelle_Ankerdetails Is Nothing Then
                    dsBaustelle_Ankerdetails = Nothing
                    dsBaustelle_Bewehrung = Nothing
                Else
                    If dsBaustelle_Ankerdetails.Tables("SelectedAnchors").Rows.Count = 0 Then
                        dsBaustelle_Ankerdetails = Nothing
                        dsBaustelle_Bewehrung = Nothing
                    End If
                End If

                If dsBaustelle_Ankerdetails_2ndSearch Is Nothing Then
                    dsBaustelle_Ankerdetails_2ndSearch = Nothing
                    dsBaustelle_Bewehrung_2ndSearch = Nothing
                Else
                    If dsBaustelle_Ankerdetails_2ndSearch.Tables("SelectedAnchors").Rows.Count = 0 Then
                        dsBaustelle_Ankerdetails_2ndSearch = Nothing
                        dsBaustelle_Bewehrung_2ndSearch = Nothing
                    End If
                End If

                'Falls Marking geändert, Bewehrung und Details aktualisieren bzw. kleinste Menge
                If dsBaustelle_Ankerdetails Is Nothing AndAlso dsBaustelle_Ankerdetails_2ndSearch Is Nothing Then Exit Sub

                If dsBaustelle_Ankerdetails IsNot Nothing Then
                    dsResultingDetails = dsBaustelle_Ankerdetails
                    dsResultingReinforcement = dsBaustelle_Bewehrung

                ElseIf dsBaustelle_Ankerdetails_2ndSearch IsNot Nothing Then
                    dsResultingDetails = dsBaustelle_Ankerdetails_2ndSearch
                    dsResultingReinforcement = dsBaustelle_Bewehrung_2ndSearch
                    IsAnchorHeightValidated_KKT6000 = False

                End If

            End If
        End With
    End Sub

    ''' <summary>
    ''' Lists the anchor types for which SelectAnchors runs a second search. Two of them qualify
    ''' only for a standard wall or a rectangular beam, while four qualify for every element type.
    ''' </summary>
    Private Function IsSecondSearchRequired() As Boolean

        Dim inputs As cInputData = frmMain.DataBox.LocalPosition.InputData
        Dim results As cResults = frmMain.DataBox.LocalPosition.Results

        'Wand / Balken: Kugelkopfanker 6000 und Frimeda Spreizanker; sonst Frimeda Aufstellanker, HD-Anker und HD-Stabanker
        If inputs.Ankertyp = enAnkertyp.LANLADEX_Kugelkopfanker_6000_ Then

            ' Or evaluates both comparisons, which is harmless here because both only read
            ' ElementTyp.
            If inputs.ElementTyp = enElementTyp.Wand_Standard Or inputs.ElementTyp = enElementTyp.Balken_Rechteck Then
                Return True
            End If

        ElseIf inputs.Ankertyp = enAnkertyp.Obvotra_Spreizanker_TPA_FS Then
            If inputs.ElementTyp = enElementTyp.Wand_Standard Or inputs.ElementTyp = enElementTyp.Balken_Rechteck Then
                Return True
            End If

        ElseIf inputs.Ankertyp = enAnkertyp.Obvotra_Aufstellanker_TPA_FA Then
            ' The remaining listed types always require the second search, whatever the element
            ' type.
            Return True

        ElseIf inputs.Ankertyp = enAnkertyp.Obvotra_Aufstellanker_TPA_FE Then
            Return True

        ElseIf inputs.Ankertyp = enAnkertyp.HD_HD_Anker_6360_ Then
            Return True

        ElseIf inputs.Ankertyp = enAnkertyp.HD_HD_Stabanker_6361 Then
            Return True

        End If

        Return False
    End Function

    ''' <summary>
    ''' Builds the combined anchor-details table for both active groups. Rows come from the group
    ''' with the larger first anchor load and are kept only if their designation also appears in the
    ''' other group. The result is Nothing (and False) when nothing matches or when not both groups
    ''' are active.
    ''' </summary>
    Private Function CreateAnchorsResultTable_Details(ByVal dsWerk_Details As DataSet, ByVal dsBau_Details As DataSet, ByRef dsResultingDetails As DataSet) As Boolean
        Dim inputs As cInputData = frmMain.DataBox.LocalPosition.InputData
        Dim results As cResults = frmMain.DataBox.LocalPosition.Results

        With inputs

            If .LastfallGruppe_Werk AndAlso .LastfallGruppe_Baustelle Then

                '4.) "NextSearch" Get the first column out of data by order
                Dim tblWork As System.Data.DataTable
                Dim tblCheck As System.Data.DataTable
                Dim tblResult As New System.Data.DataTable
                Dim arColName() As String
                Dim usedColName As String = ""
                Dim colNameArtikel As String = ""
                Dim Cloned As Boolean = False
                Dim ClonedColNames As New List(Of String)

                ' A tie in the first anchor load makes the Baustelle table the working table, as
                ' in the backup routine.
                If results.AnkerLasten_Werk(0) > results.AnkerLasten_Baustelle(0) Then
                    tblWork = dsWerk_Details.Tables("SelectedAnchors")
                    tblCheck = dsBau_Details.Tables("SelectedAnchors")
                    tblResult = dsWerk_Details.Tables("SelectedAnchors").Clone()
                Else
                    tblWork = dsBau_Details.Tables("SelectedAnchors")
                    tblCheck = dsWerk_Details.Tables("SelectedAnchors")
                    tblResult = dsBau_Details.Tables("SelectedAnchors").Clone()
                End If

                'Namespalte holen
                For Each Col As DataColumn In tblWork.Columns
                    ' The first column whose last dot segment starts with "Artikelbezeichnung" is
                    ' used for matching. The same name must exist in the check table, because the
                    ' check rows are read by that name.
                    arColName = Col.ColumnName.Trim().Split(".")
                    usedColName = arColName(arColName.GetLength(0) - 1)
                    If usedColName.StartsWith("Artikelbezeichnung") Then
                        colNameArtikel = Col.ColumnName
                        Exit For
                    End If
                Next

                'WORK kopieren in Result
                For iSEL As Integer = 0 To tblWork.Rows.Count - 1
                    ' Example: working designations A and B with check designations B and C give
                    ' one result row, B, taken from the working table.
                    For iCheck As Integer = 0 To tblCheck.Rows.Count - 1
                        If tblWork.Rows(iSEL).Item(colNameArtikel).ToString.Equals(tblCheck.Rows(iCheck).Item(colNameArtikel).ToString) Then
                            Dim rowResult = tblResult.NewRow()
                            For Each Col As DataColumn In tblWork.Columns
                                rowResult(Col.ColumnName) = tblWork.Rows(iSEL).Item(Col.ColumnName)
                            Next
                            tblResult.Rows.Add(rowResult)
                        End If
                    Next
                Next

                ' An empty intersection yields Nothing, so the caller sees the same state as "no
                ' anchor found".
                If tblResult.Rows.Count = 0 Then
                    dsResultingDetails = Nothing
                    Return False
                Else
                    dsResultingDetails = New System.Data.DataSet
                    dsResultingDetails.Tables.Add(tblResult)
                    Return True
                End If

            Else
                ' With a single group the combination does not apply; SelectAnchors passes
                ' single-group results through directly instead.
                dsResultingDetails = Nothing
                Return False
            End If

        End With
    End Function

    ''' <summary>
    ''' Builds the combined reinforcement table on the same working or check choice and the same
    ''' designation match as the details. It also adds the columns that only the check table has and
    ''' fills them from the matching check row, so the result stays row-aligned with the combined
    ''' details.
    ''' </summary>
    Private Function CreateAnchorsResultTable_Reinforcement(ByVal dsWerk_Bew As DataSet, ByVal dsBau_Bew As DataSet, ByRef dsResultingReinforcement As DataSet) As Boolean
        Dim inputs As cInputData = frmMain.DataBox.LocalPosition.InputData
        Dim results As cResults = frmMain.DataBox.LocalPosition.Results

        With inputs

            If .LastfallGruppe_Werk AndAlso .LastfallGruppe_Baustelle Then

                '4.) "NextSearch" Get the first column out of data by order
                Dim tblWork As System.Data.DataTable
                Dim tblCheck As System.Data.DataTable
                Dim tblResult As New System.Data.DataTable
                Dim arColName() As String
                Dim usedColName As String = ""
                Dim colNameArtikel As String = ""
                Dim Cloned As Boolean = False
                Dim ClonedColNames As New List(Of String)

                If results.AnkerLasten_Werk(0) > results.AnkerLasten_Baustelle(0) Then
                    tblWork = dsWerk_Bew.Tables("SelectedAnchors")
                    tblCheck = dsBau_Bew.Tables("SelectedAnchors")
                    tblResult = dsWerk_Bew.Tables("SelectedAnchors").Clone()
                Else
                    tblWork = dsBau_Bew.Tables("SelectedAnchors")
                    tblCheck = dsWerk_Bew.Tables("SelectedAnchors")
                    tblResult = dsBau_Bew.Tables("SelectedAnchors").Clone()
                End If


                'Bewehrung Blatt prüfen auf gleiche Spalten
                For Each CheckCol As DataColumn In tblCheck.Columns
                    ' A column counts as shared only on an exact name match. Names differing in a
                    ' table prefix are treated as different columns and added.
                    Cloned = False
                    For Each WorkCol As DataColumn In tblWork.Columns
                        If CheckCol.ColumnName = WorkCol.ColumnName Then
                            Cloned = True
                            Exit For
                        End If
                    Next

                    If Not Cloned Then
                        'Spalte hinzufügen
                        ClonedColNames.Add(CheckCol.ColumnName)
                        tblResult.Columns.Add(CheckCol.ColumnName, CheckCol.DataType)

                        ' The placement follows the check table's ordinal, shifted by one when
                        ' Werk is the working group.
                        If results.AnkerLasten_Werk(0) > results.AnkerLasten_Baustelle(0) Then
                            tblResult.Columns(CheckCol.ColumnName).SetOrdinal(CheckCol.Ordinal + 1)
                        Else
                            tblResult.Columns(CheckCol.ColumnName).SetOrdinal(CheckCol.Ordinal)
                        End If
                    End If

                Next

                'Namespalte holen
                For Each Col As DataColumn In tblWork.Columns
                    arColName = Col.ColumnName.Trim().Split(".")
                    usedColName = arColName(arColName.GetLength(0) - 1)
                    If usedColName.StartsWith("Artikelbezeichnung") Then
                        colNameArtikel = Col.ColumnName
                        Exit For
                    End If
                Next

                'WORK kopieren in Result
                For iSEL As Integer = 0 To tblWork.Rows.Count - 1
                    For iCheck As Integer = 0 To tblCheck.Rows.Count - 1
                        ' The match uses the working table's designation column name, which must
                        ' also exist in the check table.
                        If tblWork.Rows(iSEL).Item(colNameArtikel).ToString.Equals(tblCheck.Rows(iCheck).Item(colNameArtikel).ToString) Then
                            Dim rowResult = tblResult.NewRow()
                            For Each Col As DataColumn In tblWork.Columns
                                rowResult(Col.ColumnName) = tblWork.Rows(iSEL).Item(Col.ColumnName)
                            Next

                            ' A value that cannot be assigned, for example because of a type
                            ' mismatch, is skipped and that cell stays empty.
                            For Each myColName As String In ClonedColNames
                                Try
                                    rowResult.Item(myColName) = tblCheck.Rows(iCheck).Item(myColName)
                                Catch ex As Exception
                                End Try

                            Next

                            tblResult.Rows.Add(rowResult)
                        End If
                    Next
                Next

                If tblResult.Rows.Count = 0 Then
                    dsResultingReinforcement = Nothing
                    Return False
                Else
                    dsResultingReinforcement = New System.Data.DataSet()
                    dsResultingReinforcement.Tables.Add(tblResult)
                    Return True
                End If

            Else
                dsResultingReinforcement = Nothing
                Return False
            End If

        End With
    End Function
    ''' <summary>
    ''' Runs one search for the group in AktiveLastfallGruppe and stores details and reinforcement
    ''' in that group's fields. It interpolates before the query and rolls back after it. If the
    ''' details come back empty for certain anchor types, it repeats once with
    ''' mySQL.FirstSearchIsEmpty set to True. The ByRef arguments are only forwarded to that retry;
    ''' results travel through the fields.
    ''' </summary>
    Private Sub SelectAnchors_ByLoadingCase_Backup(ByRef dsAnkerdetails As DataSet, ByRef dsBewehrung As DataSet)
        Dim dsDetails As New DataSet
        Dim dsBew As New DataSet
        ' GetQuery prepares both commands. Their CommandText and parameters drive everything
        ' below, including the thickness SetInterpolation reads.
        mySQL.GetQuery(cmdAnkerdetails, cmdBewehrung)

        'anchor height bound interpolation "neigung"
        SetInterpolation()

        Try
            conn.Open()
            ' The reinforcement is filled only when its command is set. The material columns are
            ' reduced and duplicates removed before any rows are stored.
            If cmdAnkerdetails.CommandText <> String.Empty Then
                daAnkerdetails.Fill(dsDetails, "SelectedAnchors")
                AdditionalCheck(dsDetails.Tables("SelectedAnchors"))
                If cmdBewehrung.CommandText <> String.Empty Then
                    daBewehrung.Fill(dsBew, "SelectedAnchors")
                    ClearDuplicatedAnchorMarkings(dsBew.Tables("SelectedAnchors"), "Artikelbezeichnung", dsDetails.Tables("SelectedAnchors"))
                End If

            End If

            ' The assignments made here are overwritten by the block further down whenever the
            ' details command is set. That block stores both datasets again after removing
            ' unavailable anchors.
            If cmdAnkerdetails.CommandText <> String.Empty Then
                If AktiveLastfallGruppe = 0 Then
                    dsWerk_Ankerdetails = dsDetails
                Else
                    dsBaustelle_Ankerdetails = dsDetails
                End If

                If cmdBewehrung.CommandText <> String.Empty Then
                    If AktiveLastfallGruppe = 0 Then
                        dsWerk_Bewehrung = dsBew
                    Else
                        dsBaustelle_Bewehrung = dsBew
                    End If
                Else
                    If AktiveLastfallGruppe = 0 Then
                        dsWerk_Ankerdetails = Nothing
                    Else
                        dsBaustelle_Ankerdetails = Nothing
                    End If
                    If AktiveLastfallGruppe = 0 Then
                        dsWerk_Bewehrung = Nothing
                    Else
                        dsBaustelle_Bewehrung = Nothing
                    End If
                End If
            Else
                If AktiveLastfallGruppe = 0 Then
                    dsWerk_Ankerdetails = Nothing
                Else
                    dsBaustelle_Ankerdetails = Nothing
                End If
                If AktiveLastfallGruppe = 0 Then
                    dsWerk_Bewehrung = Nothing
                Else
                    dsBaustelle_Bewehrung = Nothing
                End If

            End If


            ' Rows marked "-" are removed pairwise from both tables before the datasets are stored
            ' for the active group.
            If cmdAnkerdetails.CommandText <> String.Empty Then
                RemoveNotAvailableAnchors(dsDetails.Tables("SelectedAnchors"), dsBew.Tables("SelectedAnchors"))
                If AktiveLastfallGruppe = 0 Then
                    dsWerk_Ankerdetails = dsDetails
                    dsWerk_Bewehrung = dsBew
                Else
                    dsBaustelle_Ankerdetails = dsDetails
                    dsBaustelle_Bewehrung = dsBew
                End If
            End If

            conn.Close()

            ' With an empty result for one of the listed anchor or element cases, the search is
            ' repeated once with the flag set. The flag being True stops a further recursion, and
            ' it is reset afterwards.
            If dsDetails.Tables.Count > 0 Then
                With frmMain.DataBox.LocalPosition.InputData
                    If .Ankertyp = enAnkertyp.LANLADEX_Kugelkopfanker_6000_ Then
                        If .ElementTyp = enElementTyp.Wand_Standard Or .ElementTyp = enElementTyp.Balken_Rechteck Then
                            If dsDetails.Tables("SelectedAnchors").Rows.Count = 0 Then
                                'Ohne Artikelnummer gehts Rückwärts...!
                                If mySQL.FirstSearchIsEmpty = False Then
                                    mySQL.FirstSearchIsEmpty = True
                                    SelectAnchors_ByLoadingCase_Backup(dsAnkerdetails, dsBewehrung)
                                    mySQL.FirstSearchIsEmpty = False
                                End If
                            End If

                        End If
                    ElseIf .Ankertyp = enAnkertyp.Obvotra_Spreizanker_TPA_FS Then
                        If .ElementTyp = enElementTyp.Wand_Standard Or .ElementTyp = enElementTyp.Balken_Rechteck Then
                            If dsDetails.Tables("SelectedAnchors").Rows.Count = 0 Then
                                'Ohne Artikelnummer gehts Rückwärts...!
                                If mySQL.FirstSearchIsEmpty = False Then
                                    mySQL.FirstSearchIsEmpty = True
                                    SelectAnchors_ByLoadingCase_Backup(dsAnkerdetails, dsBewehrung)
                                    mySQL.FirstSearchIsEmpty = False
                                End If
                            End If
                        End If
                    ElseIf .Ankertyp = enAnkertyp.Obvotra_Aufstellanker_TPA_FA Then
                        If dsDetails.Tables("SelectedAnchors").Rows.Count = 0 Then
                            'Ohne Artikelnummer gehts Rückwärts...!
                            If mySQL.FirstSearchIsEmpty = False Then
                                mySQL.FirstSearchIsEmpty = True
                                SelectAnchors_ByLoadingCase_Backup(dsAnkerdetails, dsBewehrung)
                                mySQL.FirstSearchIsEmpty = False
                            End If
                        End If
                    ElseIf .Ankertyp = enAnkertyp.Obvotra_Aufstellanker_TPA_FE Then
                        If dsDetails.Tables("SelectedAnchors").Rows.Count = 0 Then
                            'Ohne Artikelnummer gehts Rückwärts...!
                            If mySQL.FirstSearchIsEmpty = False Then
                                mySQL.FirstSearchIsEmpty = True
                                SelectAnchors_ByLoadingCase_Backup(dsAnkerdetails, dsBewehrung)
                                mySQL.FirstSearchIsEmpty = False
                            End If
                        End If
                    ElseIf .Ankertyp = enAnkertyp.HD_HD_Anker_6360_ Then
                        If dsDetails.Tables("SelectedAnchors").Rows.Count = 0 Then
                            'Ohne Artikelnummer gehts Rückwärts...!
                            If mySQL.FirstSearchIsEmpty = False Then
                                mySQL.FirstSearchIsEmpty = True
                                SelectAnchors_ByLoadingCase_Backup(dsAnkerdetails, dsBewehrung)
                                mySQL.FirstSearchIsEmpty = False
                            End If
                        End If
                    ElseIf .Ankertyp = enAnkertyp.HD_HD_Stabanker_6361 Then
                        If dsDetails.Tables("SelectedAnchors").Rows.Count = 0 Then
                            'Ohne Artikelnummer gehts Rückwärts...!
                            If mySQL.FirstSearchIsEmpty = False Then
                                mySQL.FirstSearchIsEmpty = True
                                SelectAnchors_ByLoadingCase_Backup(dsAnkerdetails, dsBewehrung)

                                mySQL.FirstSearchIsEmpty = False
                            End If
                        End If
                    End If
                End With

            End If

            'anchor height bound interpolation "neigung"
            RollbackInterpolation()
        Catch ex As Exception
            ' Any exception during filling or rollback restores the interpolation tables from the
            ' pristine database. The Finally block still closes the shared connection.
            ClearInterpolation()
        Finally
            conn.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Runs one search for the group in AktiveLastfallGruppe and stores the pair in the first-run
    ''' or second-run fields chosen by SearchRunIndex. Both commands must have text, otherwise that
    ''' slot is set to Nothing. Interpolation is applied before the query and rolled back after it.
    ''' On any exception, ClearInterpolation restores the tables instead.
    ''' </summary>
    Private Sub SelectAnchors_ByLoadingCase()
        Dim dsDetails As New DataSet
        Dim dsBew As New DataSet
        ' GetQuery must run before SetInterpolation, because SetInterpolation reads the thickness
        ' from the reinforcement command's parameters.
        mySQL.GetQuery(cmdAnkerdetails, cmdBewehrung)

        'anchor height bound interpolation "neigung"
        SetInterpolation()

        Try
            conn.Open()
            ' Both queries are required; if either command is empty, the slot for this group and
            ' run is set to Nothing below.
            If cmdAnkerdetails.CommandText <> String.Empty AndAlso cmdBewehrung.CommandText <> String.Empty Then

                ' Fill creates the "SelectedAnchors" table on first use, and the other routines
                ' look the table up by that name.
                daAnkerdetails.Fill(dsDetails, "SelectedAnchors")
                ' Material columns are reduced before the marking checks. Once reduced, the first
                ' designation column found is the one for the chosen material.
                AdditionalCheck(dsDetails.Tables("SelectedAnchors"))
                daBewehrung.Fill(dsBew, "SelectedAnchors")
                ' Duplicates are removed by index from both tables at once, which relies on both
                ' queries returning the same anchors in the same row order.
                ClearDuplicatedAnchorMarkings(dsBew.Tables("SelectedAnchors"), "Artikelbezeichnung", dsDetails.Tables("SelectedAnchors"))

                'Now correct mismatching of data if DataTableBew doesnt offer the neccessary anchors
                RemoveNotAvailableAnchors(dsDetails.Tables("SelectedAnchors"), dsBew.Tables("SelectedAnchors"))

                ' The shared fields decide the destination. For example, group 1 with run 1 stores
                ' into the Baustelle second-run fields.
                If AktiveLastfallGruppe = 0 Then
                    If SearchRunIndex = 1 Then
                        dsWerk_Ankerdetails_2ndSearch = dsDetails
                        dsWerk_Bewehrung_2ndSearch = dsBew
                    Else
                        dsWerk_Ankerdetails = dsDetails
                        dsWerk_Bewehrung = dsBew
                    End If
                Else
                    If SearchRunIndex = 1 Then
                        dsBaustelle_Ankerdetails_2ndSearch = dsDetails
                        dsBaustelle_Bewehrung_2ndSearch = dsBew
                    Else
                        dsBaustelle_Ankerdetails = dsDetails
                        dsBaustelle_Bewehrung = dsBew
                    End If
                End If
            Else
                ' An empty command leaves a Nothing slot, which SelectAnchors treats like an empty
                ' result.
                If AktiveLastfallGruppe = 0 Then
                    If SearchRunIndex = 1 Then
                        dsWerk_Ankerdetails_2ndSearch = Nothing
                        dsWerk_Bewehrung_2ndSearch = Nothing
                    Else
                        dsWerk_Ankerdetails = Nothing
                        dsWerk_Bewehrung = Nothing
                    End If
                Else
                    If SearchRunIndex = 1 Then
                        dsBaustelle_Ankerdetails_2ndSearch = Nothing
                        dsBaustelle_Bewehrung_2ndSearch = Nothing
                    Else
                        dsBaustelle_Ankerdetails = Nothing
                        dsBaustelle_Bewehrung = Nothing
                    End If
                End If
            End If

            ' The connection is closed before the rollback, which opens its own connection to the
            ' same database.
            conn.Close()

            'anchor height bound interpolation "neigung"
            RollbackInterpolation()

        Catch ex As Exception
            ' ClearInterpolation restores both tables from the pristine copy, not only the one
            ' interpolated for the current inputs.
            ClearInterpolation()
        Finally
            conn.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Appends every material-specific column name that SetMatAusfuehrung may remove. The caller
    ''' passes a new list, because entries are added without clearing.
    ''' </summary>
    Private Sub LoadColumnNamesToCheck(ByRef liNamesToCheck As List(Of String))
        liNamesToCheck.Add("Artikelbezeichnung_walzblank")
        liNamesToCheck.Add("Artikelbezeichnung_feuerverzinkt")
        liNamesToCheck.Add("Artikelbezeichnung_Chrom-6_frei_zinkbeschichtet")
        liNamesToCheck.Add("Artikelbezeichnung_Edelstahl_A4")
        liNamesToCheck.Add("Artikelbezeichnung_geometisiert")
        liNamesToCheck.Add("Artikelbezeichnung_Dickschichtpassiviert")
        liNamesToCheck.Add("Artikelbezeichnung_Hulse_Edelstahl_A4")

        ' These order-number columns follow the same prefix rule, so each material keeps its own
        ' order-number column together with its designation column.
        liNamesToCheck.Add("WB_Bestell-Nr") 'als definiertes Kürzel für Walzblank
        liNamesToCheck.Add("FV_Bestell-Nr") 'als definiertes Kürzel für Feuerverzinkt
        liNamesToCheck.Add("CH_Bestell-Nr") 'als definiertes Kürzel für Chrom 6 frei zink (blau)
        liNamesToCheck.Add("A4_Bestell-Nr") 'als definiertes Kürzel für der A4 (rostfrei)
        liNamesToCheck.Add("GE_Bestell-Nr") 'als definiertes Kürzel für Geomet
        liNamesToCheck.Add("DP_Bestell-Nr") 'als definiertes Kürzel für Dickschichtpassiviert
    End Sub

    ''' <summary>
    ''' Spezielle Prüfung bzw. Reduzierung der Spalten der Tabelle (Materialausführung)
    ''' </summary>
    ''' <param name="tbl">Tabelle</param>
    ''' <remarks></remarks>
    Private Sub AdditionalCheck(ByRef tbl As DataTable)
        ' Currently the only check is the material reduction, applied to the details table before
        ' duplicates and "-" rows are handled.
        SetMatAusfuehrung(tbl)
    End Sub

    ''' <summary>
    ''' Entfernt die nicht vorhandenen Anker (Kennzeichnung "-") aus Ankerdetails und Bewehrung
    ''' </summary>
    ''' <param name="tblDetails">Ankerdettails Tabelle</param>
    ''' <param name="tblBewehrung">Bewehrung Tabelle</param>
    ''' <remarks></remarks>
    Private Sub RemoveNotAvailableAnchors(ByRef tblDetails As DataTable, ByRef tblBewehrung As DataTable)

        ' Deletes every row whose chosen designation cell is "-" from both tables at the same
        ' index. Deleted rows stay in the Rows collection until AcceptChanges, so row indexes
        ' remain valid during the loop. Both tables are then compacted together, keeping them
        ' row-aligned.
        Dim arColName() As String
        Dim usedColName As String = ""
        Dim ColName As System.Data.DataColumn
        Dim arMatName As String = ""

        ' Only the first column whose last dot segment starts with "Artikelbezeichnung" is
        ' examined; the loop ends after that column.
        For i As Integer = 0 To tblDetails.Columns.Count - 1
            ColName = tblDetails.Columns(i)
            arColName = ColName.ColumnName.Trim().Split(".")
            usedColName = arColName(arColName.GetLength(0) - 1)
            If usedColName.StartsWith("Artikelbezeichnung") Then
                For x As Integer = 0 To tblDetails.Rows.Count - 1
                    arMatName = CStr(tblDetails.Rows(x).Item(ColName.ColumnName))
                    ' For example, designations A, -, B delete row 1 in both tables, and after
                    ' AcceptChanges A and B remain at indexes 0 and 1.
                    If tblDetails.Rows(x).Item(ColName.ColumnName) = "-" Then
                        tblDetails.Rows(x).Delete()
                        tblBewehrung.Rows(x).Delete()
                    End If
                Next x
                ' AcceptChanges removes the rows marked as deleted, so later index-based access
                ' sees only the remaining anchors.
                tblDetails.AcceptChanges()
                tblBewehrung.AcceptChanges()
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' Removes the material-specific columns of all materials except the one selected in the
    ''' inputs, leaving one designation column and one order-number column. A material value matched
    ''' by no Case removes all listed columns. Columns named exactly "Artikelbezeichnung" never
    ''' match an entry in the list and always stay.
    ''' </summary>
    Private Sub SetMatAusfuehrung(ByRef tbl As DataTable)

        Dim arColName() As String
        Dim usedColName As String = ""
        Dim ColName As System.Data.DataColumn
        Dim Liste As New List(Of String)
        Dim RemoveList As New List(Of String)

        'Liste der zu prüfenden Spalten anlegen
        LoadColumnNamesToCheck(RemoveList)

        ' Taking the selected material's entries out of the list keeps those columns. For
        ' Edelstahl, both A4 designation columns survive.
        Select Case frmMain.DataBox.LocalPosition.InputData.MatAusfuehrung
            Case enMatAusfuehrung.Walzblank
                RemoveList.Remove("Artikelbezeichnung_walzblank")
                RemoveList.Remove("WB_Bestell-Nr")
            Case enMatAusfuehrung.Feuerverzinkt
                RemoveList.Remove("Artikelbezeichnung_feuerverzinkt")
                RemoveList.Remove("FV_Bestell-Nr")
            Case enMatAusfuehrung.Edelstahl
                RemoveList.Remove("Artikelbezeichnung_Edelstahl_A4")
                RemoveList.Remove("Artikelbezeichnung_Hulse_Edelstahl_A4")
                RemoveList.Remove("A4_Bestell-Nr")
            Case enMatAusfuehrung.Chrom_6_frei_zinkbeschichtet
                RemoveList.Remove("Artikelbezeichnung_Chrom-6_frei_zinkbeschichtet")
                RemoveList.Remove("CH_Bestell-Nr")
            Case enMatAusfuehrung.Geometisiert
                RemoveList.Remove("Artikelbezeichnung_geometisiert")
                RemoveList.Remove("GE_Bestell-Nr")
            Case enMatAusfuehrung.Dickschichtpassiviert
                RemoveList.Remove("Artikelbezeichnung_Dickschichtpassiviert")
                RemoveList.Remove("DP_Bestell-Nr")
        End Select

        ' Names are compared by their last dot segment with StartsWith. For example,
        ' "q.Artikelbezeichnung_feuerverzinkt" is removed when Walzblank is chosen.
        For i As Integer = 0 To tbl.Columns.Count - 1
            ColName = tbl.Columns(i)
            arColName = ColName.ColumnName.Trim().Split(".")
            usedColName = arColName(arColName.GetLength(0) - 1)
            For y As Integer = 0 To RemoveList.Count - 1
                ' The names are collected first and the columns removed afterwards, because
                ' removing a column during the index loop would shift the remaining indexes.
                If usedColName.StartsWith(RemoveList.Item(y)) Then
                    Liste.Add(ColName.ColumnName)
                    Exit For
                End If
            Next

        Next

        For i As Integer = 0 To Liste.Count - 1
            tbl.Columns.Remove(Liste.Item(i))
        Next
        tbl.AcceptChanges()

    End Sub

    ''' <summary>
    ''' Renames the first designation column with one of four listed endings to
    ''' "Artikelbezeichnung", then deletes every later row that repeats a value in columnName.
    ''' Deleted rows stay addressable by index until AcceptChanges at the end. Unlike the other
    ''' variants, "-" values are deduplicated too.
    ''' </summary>
    Private Sub DistinctRows_bcp(ByRef tbl As System.Data.DataTable, ByVal columnName As String)
        Dim ExistingMarkings As New List(Of String)
        Dim MarkingIsDouble As Boolean = False

        Dim countRows As Integer = tbl.Rows.Count

        Dim arColName() As String
        For Each Col As DataColumn In tbl.Columns
            arColName = Col.ColumnName.Split(".")
            ' The rename lets callers address the column by the plain name afterwards, whichever
            ' material variant the query produced.
            If arColName(arColName.GetLength(0) - 1) = "Artikelbezeichnung" Or arColName(arColName.GetLength(0) - 1) = "Artikelbezeichnung_walzblank" Or arColName(arColName.GetLength(0) - 1) = "Artikelbezeichnung_Chrom-6_frei_zinkbeschichtet" Or arColName(arColName.GetLength(0) - 1) = "Artikelbezeichnung_Dickschichtpassiviert" Then
                Col.ColumnName = "Artikelbezeichnung"
                Exit For
            End If
        Next
        ' For example, values A, B, A, B delete rows 2 and 3, and A and B at rows 0 and 1 remain.
        For i = 0 To countRows - 1
            For Each marking As String In ExistingMarkings
                If marking.Equals(tbl.Rows(i).Item(columnName)) Then
                    MarkingIsDouble = True
                    Exit For
                End If
            Next
            If MarkingIsDouble Then
                tbl.Rows(i).Delete()
            Else
                ExistingMarkings.Add(CStr(tbl.Rows(i).Item(columnName)))
            End If
            MarkingIsDouble = False
        Next

        tbl.AcceptChanges()

    End Sub
    ''' <summary>
    ''' Prüft die in der Tabelle vorkommenden Verschiedenen artikelnummer, und löscht sie
    ''' wieder wobei eine mit "-" kommt und dann als gültig erkannt wird
    ''' </summary>
    ''' <param name="tbl">Tabelle</param>
    ''' <param name="colName">Zu prüfende Spalte dieser Tabelle</param>
    ''' <remarks></remarks>
    Private Sub DistinctRows_bcp2(ByRef tbl As System.Data.DataTable, ByVal colName As String)
        ' Deletes repeated designations in a single table. Values equal to "-" are never treated
        ' as duplicates, so every "-" row stays.
        Dim ExistingMarkings As New List(Of String)
        Dim MarkingIsDouble As Boolean = False
        Dim countRows As Integer = tbl.Rows.Count
        Dim arColName() As String
        Dim lastColName As String = ""
        Dim WorkColName As String = ""
        ' Spaltenname an welcher Gearbeitet wird suchen

        For Each Col As DataColumn In tbl.Columns
            arColName = Col.ColumnName.Trim.Split(".")
            lastColName = arColName(arColName.GetLength(0) - 1)
            If lastColName.StartsWith(colName) Then
                WorkColName = Col.ColumnName
                Exit For
            End If
        Next

        For i = 0 To countRows - 1
            For Each marking As String In ExistingMarkings
                ' Skipping stored "-" entries means a later "-" is never matched and is recorded
                ' again, so a run -, - keeps both rows.
                If marking = "-" Then
                    Continue For
                End If
                If marking.Equals(tbl.Rows(i).Item(WorkColName)) Then
                    MarkingIsDouble = True
                    Exit For
                End If
            Next
            If MarkingIsDouble Then
                tbl.Rows(i).Delete()
            Else
                ExistingMarkings.Add(CStr(tbl.Rows(i).Item(WorkColName)))
            End If
            MarkingIsDouble = False
        Next
        tbl.AcceptChanges()
    End Sub
    '***************************************************************************
    ''' <summary>
    ''' Prüft die in der Tabelle vorkommenden Verschiedenen artikelnummer, und löscht sie
    ''' wieder wobei eine mit "-" kommt und dann als gültig erkannt wird
    ''' </summary>
    ''' <param name="tblBew">Tabelle Bewehrung</param>
    ''' <param name="colName">Zu prüfende Spalte dieser Tabelle Bewehrung</param>
    ''' <param name="tblDetails">Ankerdetails Tabelle</param>
    ''' <remarks></remarks>
    Private Sub ClearDuplicatedAnchorMarkings(ByRef tblBew As System.Data.DataTable, ByVal colName As String, tblDetails As DataTable)
        ' Deletes rows whose designation repeats an earlier one, from the reinforcement table and
        ' from the details table at the same index. Both tables must be row-aligned as the queries
        ' returned them. "-" rows are not deduplicated here; RemoveNotAvailableAnchors deletes
        ' them afterwards.
        Dim ExistingMarkings As New List(Of String)
        Dim MarkingIsDouble As Boolean = False
        Dim countRows As Integer = tblBew.Rows.Count
        Dim arColName() As String
        Dim lastColName As String = ""
        Dim WorkColName As String = ""
        ' Spaltenname an welcher Gearbeitet wird suchen


        For Each Col As DataColumn In tblBew.Columns
            ' The designation column is found by the last dot segment of its name starting with
            ' colName.
            arColName = Col.ColumnName.Trim.Split(".")
            lastColName = arColName(arColName.GetLength(0) - 1)
            If lastColName.StartsWith(colName) Then
                WorkColName = Col.ColumnName
                Exit For
            End If
        Next

        For i = 0 To countRows - 1
            For Each marking As String In ExistingMarkings
                ' Example: values A, -, A, - delete only row 2, and both "-" rows remain for the
                ' later "-" removal.
                If marking = "-" Then
                    Continue For ' bei nicht vorhandenen Ankerkennzeicnung Überspringen 
                End If

                If marking.Equals(tblBew.Rows(i).Item(WorkColName)) Then
                    MarkingIsDouble = True
                    Exit For
                End If
            Next
            If MarkingIsDouble Then
                ' The duplicate itself is deleted, in both tables, and the first row with that
                ' designation stays. For a run A, A, A rows 1 and 2 go and the first A stays.
                tblBew.Rows(i).Delete()
                tblDetails.Rows(i).Delete()
            Else
                ExistingMarkings.Add(CStr(tblBew.Rows(i).Item(WorkColName)))
            End If
            MarkingIsDouble = False
        Next
        ' Both tables are compacted together so that row indexes stay aligned for
        ' RemoveNotAvailableAnchors, which runs next.
        tblBew.AcceptChanges()
        tblDetails.AcceptChanges()
    End Sub

#End Region

#Region "special routines fpr AS-Platte"
    ''' <summary>
    ''' Aktualisiert alle Ankerpositionen, die durch den User verschoben wurden.
    ''' </summary>
    Public Function UpdateAnchorPositions_UserMode() As Boolean
        ' Forwards myPosition to the overload that dispatches by element type.
        UpdateAnchorPositions_UserMode(myPosition)
    End Function

    ''' <summary>
    ''' Aktualisiert alle Ankerpositionen, die durch den User verschoben wurden.
    ''' </summary>
    ''' <param name="locPosition">Position für die Berechnung</param>
    Public Sub UpdateAnchorPositions_UserMode(ByRef locPosition As cDataElement)
        ' Each element type's calculator updates the positions of user-moved anchors itself.
        ' Unknown types change nothing.
        Dim inputs As cInputData = locPosition.InputData

        Select Case inputs.ElementTyp
            Case cInputData.enElementTyp.Platte_Standard
                _Calc_PlatteStd.UpdateAnchorPositions_UserMode(locPosition)
            Case cInputData.enElementTyp.Platte_Pi
                _Calc_PlattePi.UpdateAnchorPositions_UserMode(locPosition)
            Case cInputData.enElementTyp.Platte_Kassettendecke
                _Calc_PlatteKassettendecke.UpdateAnchorPositions_UserMode(locPosition)
            Case cInputData.enElementTyp.Wand_Standard
                _Calc_WandStd.UpdateAnchorPositions_UserMode(locPosition)
            Case cInputData.enElementTyp.Wand_Sandwich
                _Calc_WandSandwich.UpdateAnchorPositions_UserMode(locPosition)
            Case cInputData.enElementTyp.Balken_Rechteck
                _Calc_BalkenRechteck.UpdateAnchorPositions_UserMode(locPosition)
            Case cInputData.enElementTyp.Balken_Doppel_T_Traeger
                _Calc_BalkenDoppelTtraeger.UpdateAnchorPositions_UserMode(locPosition)
            Case cInputData.enElementTyp.Balken_Binder
                _Calc_BalkenBinder.UpdateAnchorPositions_UserMode(locPosition)
            Case cInputData.enElementTyp.Stuetze
                _Calc_Stuetze.UpdateAnchorPositions_UserMode(locPosition)
            Case cInputData.enElementTyp.Rohr
                _Calc_Rohr.UpdateAnchorPositions_UserMode(locPosition)
            Case cInputData.enElementTyp.SchachtKasten_Rechteckig
                _Calc_SchachtRechteckig.UpdateAnchorPositions_UserMode(locPosition)
            Case cInputData.enElementTyp.SchachtKasten_Rund
                _Calc_SchachtRund.UpdateAnchorPositions_UserMode(locPosition)
        End Select
    End Sub

    ''' <summary>
    ''' Aktualisiert alle Ankerpositionen anhand der Anlagen und der geometrischen Gegebenheiten.
    ''' </summary>
    ''' <returns>True wenn alle Anker gueltig sind.</returns>
    Public Function CalculateAnchorPositions_AutoMode() As Boolean
        ' Runs the automatic arrangement for myPosition and passes on its validity result.
        Dim bValid As Boolean = True
        If CalculateAnchorPositions_AutoMode(myPosition) = False Then
            bValid = False
        End If

        Return (bValid)
    End Function

    ''' <summary>
    ''' Berechnet alle Ankerpositionen anhand der Anlagen und der geometrischen Gegebenheiten.
    ''' </summary>
    ''' <param name="locPosition">Position für die Berechnung</param>
    ''' <returns>True wenn alle Anker gueltig sind.</returns>
    Public Function CalculateAnchorPositions_AutoMode(ByRef locPosition As cDataElement) As Boolean
        ' Only the three plate types report a failed automatic arrangement. In that case, a
        ' message is shown, user-mode positions are computed, and the inputs switch to manual
        ' arrangement mode before False is returned. For all other element types, the calculator's
        ' result is not checked and True is returned.
        Dim bValid As Boolean = True

        Dim inputs As cInputData = locPosition.InputData
        Dim type As cInputData.enElementTyp = inputs.ElementTyp
        Dim strMessage As String = "Keine symetrische Lösung gefunden!" & vbCrLf & _
                                    "Manuelle Ankeranordnung aktiviert."

        ' An element type without a Case changes nothing and returns True.
        Select Case type
            Case cInputData.enElementTyp.Platte_Standard
                ' On failure the fallback order is: message first, then manual positions, then the
                ' mode switch. The mode change is stored on the inputs, so later calculations stay
                ' in manual mode.
                If _Calc_PlatteStd.CalculateAnchorPositions_AutoMode(locPosition) = False Then
                    MessageBox.Show(strMessage, "TPA 3", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    _Calc_PlatteStd.CalculateAnchorPositions_UserMode(locPosition)
                    inputs.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.manuell
                    bValid = False
                End If

            Case cInputData.enElementTyp.Platte_Pi
                If _Calc_PlattePi.CalculateAnchorPositions_AutoMode(locPosition) = False Then
                    MessageBox.Show(strMessage, "TPA 3", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    _Calc_PlattePi.CalculateAnchorPositions_UserMode(locPosition)
                    inputs.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.manuell
                    bValid = False
                End If

            Case cInputData.enElementTyp.Platte_Kassettendecke
                If _Calc_PlatteKassettendecke.CalculateAnchorPositions_AutoMode(locPosition) = False Then
                    MessageBox.Show(strMessage, "TPA 3", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    _Calc_PlatteKassettendecke.CalculateAnchorPositions_UserMode(locPosition)
                    inputs.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.manuell
                    bValid = False
                End If

            ' For walls, beams, columns, pipes and shafts, the automatic result is not evaluated,
            ' so bValid stays True.
            Case cInputData.enElementTyp.Wand_Standard
                _Calc_WandStd.CalculateAnchorPositions_AutoMode(locPosition)

            Case cInputData.enElementTyp.Wand_Sandwich
                _Calc_WandSandwich.CalculateAnchorPositions_AutoMode(locPosition)

            Case cInputData.enElementTyp.Balken_Rechteck
                _Calc_BalkenRechteck.CalculateAnchorPositions_AutoMode(locPosition)

            Case cInputData.enElementTyp.Balken_Doppel_T_Traeger
                _Calc_BalkenDoppelTtraeger.CalculateAnchorPositions_AutoMode(locPosition)

            Case cInputData.enElementTyp.Balken_Binder
                _Calc_BalkenBinder.CalculateAnchorPositions_AutoMode(locPosition)

            Case cInputData.enElementTyp.Stuetze
                _Calc_Stuetze.CalculateAnchorPositions_AutoMode(locPosition)

            Case cInputData.enElementTyp.Rohr
                _Calc_Rohr.CalculateAnchorPositions_AutoMode(locPosition)

            Case cInputData.enElementTyp.SchachtKasten_Rund
                _Calc_SchachtRund.CalculateAnchorPositions_AutoMode(locPosition)

            Case cInputData.enElementTyp.SchachtKasten_Rechteckig
                _Calc_SchachtRechteckig.CalculateAnchorPositions_AutoMode(locPosition)

        End Select


        Return (bValid)
    End Function
#End Region

    Public Sub New(ByVal localPosition As cDataElement)
        myPosition = localPosition
        mySQL = New cSQL
        ' The connection is created but not opened; the search routines open and close it around
        ' each query.
        conn = New OleDb.OleDbConnection(tpa3ConnectionString)
        cmdAnkerdetails = New System.Data.OleDb.OleDbCommand
        cmdAnkerdetails.Connection = conn
        ' Both commands are stored-procedure commands starting with empty text. That empty text is
        ' the "no query" state the search routines test until GetQuery fills it.
        cmdAnkerdetails.CommandType = System.Data.CommandType.StoredProcedure
        cmdAnkerdetails.CommandText = ""
        ' Each adapter is bound to its command once, so later Fill calls run whatever text and
        ' parameters GetQuery last put on the command.
        daAnkerdetails = New System.Data.OleDb.OleDbDataAdapter(cmdAnkerdetails)
        cmdBewehrung = New System.Data.OleDb.OleDbCommand
        cmdBewehrung.Connection = conn
        cmdBewehrung.CommandType = System.Data.CommandType.StoredProcedure
        cmdBewehrung.CommandText = ""
        daBewehrung = New System.Data.OleDb.OleDbDataAdapter(cmdBewehrung)
    End Sub

End Class
