' Builds the localized, read-only result views for the current calculation. It fills a ListView
' with label/value rows for calculation results, for selected-anchor details or for a listing of a
' position's input data. It also sets DataGridView column headers for anchor and parts-list
' tables, and fills an error Label when inputs are invalid. UpdateResults is the entry point: it
' reads the shared ResultsViewMode and DetailsViewMode fields, records the outcome in ErrorCode
' and dispatches to the Update* routines, which take their data from frmMain.DataBox or from
' positions reached through it. Rows are built through the AddResultItem overloads, texts come
' from My.Resources via the GetUebersetzung_* helpers, and the public list-filling routines finish
' by stretching the ListView to the total row height.
Imports TPA3.frmMain
Imports SellaVia.StringSplitter

Public Class cResultsDisplay

    ''' <summary>
    ''' Images for the anchor-details view, looked up by the Ankertyp enum name in
    ''' UpdateAnchorDetails. Nothing in this class assigns it, so it must be set before
    ''' UpdateAnchorDetails reaches a matched anchor row, where it is indexed without a null check.
    ''' </summary>
    Public Shared imgList As ImageList


    ''' <summary>
    ''' Outcome codes stored by UpdateResults in ErrorCode: inputError when the calculation holds
    ''' input errors, noAnchorSelected when the local position has no anchor-details dataset, none
    ''' otherwise.
    ''' </summary>
    Public Enum enErrorCode
        none = 0
        inputError = 1
        noAnchorSelected = 2
    End Enum

    ''' <summary>
    ''' Top-level view selector read by UpdateResults and SetColumnHeaders. Its member names are
    ''' also matched as strings by GetUebersetzung_enResultsViewMode, so renaming a member changes
    ''' which resource text it receives.
    ''' </summary>
    Public Enum enResultsViewMode
        currentPosition = 0
        partsList = 1
        dataList = 2
    End Enum

    ''' <summary>
    ''' Sub-view selector. UpdateResults acts only on berechnungen, ankerdetails and the two
    ''' vergleich modes under currentPosition, and on the two datenliste modes under dataList.
    ''' Member names double as lookup keys in GetUebersetzung_enDetailsViewMode, and
    ''' steuckliste_positionen is referenced with this exact spelling there and in SetColumnHeaders.
    ''' </summary>
    Public Enum enDetailsViewMode
        alles = 0
        kein = 1
        berechnungen = 2
        ankerdetails = 3
        aussparungskoerper = 4

        vergleich_bewehrung = 5
        vergleich_ankerabmessungen = 6
        vergleich_aussparungskoerper = 7

        stueckliste_artikel = 8
        steuckliste_positionen = 9

        datenliste_aktuellePosition = 10
        datenliste_allePositionen = 11
    End Enum

#Region " Übersetzungen "

    ''' <summary>
    ''' Maps an enDetailsViewMode member name to its resource text by comparing it with each
    ''' member's ToString. The parameter is reused as the result, so an unmatched string comes back
    ''' unchanged. Example: "kein" returns My.Resources.cResultsDisplay_kein, while "foo" returns
    ''' "foo".
    ''' </summary>
    Public Shared Function GetUebersetzung_enDetailsViewMode(detailsViewMode As String) As String
        Select Case detailsViewMode

            Case enDetailsViewMode.alles.ToString
                detailsViewMode = My.Resources.cResultsDisplay_alles
            Case enDetailsViewMode.kein.ToString
                detailsViewMode = My.Resources.cResultsDisplay_kein
            Case enDetailsViewMode.berechnungen.ToString
                detailsViewMode = My.Resources.cResultsDisplay_berechnungen
            Case enDetailsViewMode.ankerdetails.ToString
                detailsViewMode = My.Resources.cResultsDisplay_ankerdetails
            Case enDetailsViewMode.aussparungskoerper.ToString
                detailsViewMode = My.Resources.cResultsDisplay_aussparungskoerper

            Case enDetailsViewMode.vergleich_bewehrung.ToString
                detailsViewMode = My.Resources.cResultsDisplay_vergleich_bewehrung
            Case enDetailsViewMode.vergleich_ankerabmessungen.ToString
                detailsViewMode = My.Resources.cResultsDisplay_vergleich_ankerabmessungen
            Case enDetailsViewMode.vergleich_aussparungskoerper.ToString
                detailsViewMode = My.Resources.cResultsDisplay_vergleich_aussparungskoerper

            Case enDetailsViewMode.stueckliste_artikel.ToString
                detailsViewMode = My.Resources.cResultsDisplay_stueckliste_artikel
            Case enDetailsViewMode.steuckliste_positionen.ToString
                detailsViewMode = My.Resources.cResultsDisplay_steuckliste_positionen
            Case enDetailsViewMode.datenliste_aktuellePosition.ToString
                detailsViewMode = My.Resources.cResultsDisplay_datenliste_aktuellePosition
            Case enDetailsViewMode.datenliste_allePositionen.ToString
                detailsViewMode = My.Resources.cResultsDisplay_datenliste_allePositionen

            Case Else
        End Select
        Return detailsViewMode
    End Function

    ''' <summary>
    ''' Same pattern for enResultsViewMode names: one of the three member names is replaced by its
    ''' resource string, and anything else is returned as passed in.
    ''' </summary>
    Public Shared Function GetUebersetzung_enResultsViewMode(resultsViewMode As String) As String
        Select Case resultsViewMode

            Case enResultsViewMode.currentPosition.ToString
                resultsViewMode = My.Resources.cResultsDisplay_currentPosition
            Case enResultsViewMode.partsList.ToString
                resultsViewMode = My.Resources.cResultsDisplay_partsList
            Case enResultsViewMode.dataList.ToString
                resultsViewMode = My.Resources.cResultsDisplay_dataList

            Case Else
        End Select
        Return resultsViewMode
    End Function

    ''' <summary>
    ''' Translates the seven unit tokens that GetEinheitString accepts. The two lists have to stay
    ''' in step, because a token added only here is never reached from GetEinheitString. Unknown
    ''' tokens are returned unchanged.
    ''' </summary>
    Public Shared Function GetUebersetzung_Einheiten(einheit As String) As String
        Select Case einheit
            Case "mm"
                einheit = My.Resources.cResultsDisplay_mm
            Case "cm"
                einheit = My.Resources.cResultsDisplay_cm
            Case "m"
                einheit = My.Resources.cResultsDisplay_m

            Case "N/mm2"
                einheit = My.Resources.cResultsDisplay_N_mm2
            Case "mm2/m"
                einheit = My.Resources.cResultsDisplay_mm2_m

            Case "kN"
                einheit = My.Resources.cResultsDisplay_kN
            Case "t"
                einheit = My.Resources.cResultsDisplay_t

            Case Else
        End Select
        Return einheit
    End Function


    ''' <summary>
    ''' Derives a resource key from a column or item name and returns the localized label. When no
    ''' resource exists, it falls back to four fixed resources and finally to the name itself.
    ''' </summary>
    Private Shared Function GetUebersetzung_AnkerStuff(ankerStuff As String) As String

        Dim myStr As String = String.Empty

        ' The key is "cResultsDisplay_" plus the name with space, Ø, %, parentheses, /, -, ×, °
        ' and ≤ replaced by "_", < replaced by "k" and > replaced by "g". Example: "Bestell-Nr"
        ' becomes "cResultsDisplay_Bestell_Nr", and "F<5" would become "cResultsDisplay_Fk5".
        ' ResourceManager.GetString returns Nothing for a key that is not in the resource set.
        myStr = My.Resources.ResourceManager.GetString("cResultsDisplay_" & ankerStuff.Replace(" ", "_").Replace("Ø", "_").Replace("%", "_").Replace("(", "_").Replace(")", "_").Replace("<", "k").Replace(">", "g").Replace("/", "_").Replace("-", "_").Replace("×", "_").Replace("°", "_").Replace("≤", "_"))

        ' Reached when the derived key has no resource or an empty one. VB string = treats Nothing
        ' as equal to String.Empty, so both cases lead here.
        If myStr = String.Empty Or myStr Is Nothing Then
            ' Only the four dimension names D_mm, D1_mm, D2_mm and L_mm have fixed fallback
            ' resources. Any other name without a resource is returned in its original form and
            ' appears untranslated as the label or header.
            Select Case ankerStuff

                Case "D_mm"
                    ankerStuff = My.Resources.cResultsDisplay_Dd_mm

                Case "D1_mm"
                    ankerStuff = My.Resources.cResultsDisplay_Dd1_mm

                Case "D2_mm"
                    ankerStuff = My.Resources.cResultsDisplay_Dd2_mm

                Case "L_mm"
                    ankerStuff = My.Resources.cResultsDisplay_Ll_mm

                Case Else
            End Select

        Else
            ankerStuff = myStr

        End If

        Return ankerStuff
    End Function


#End Region


    ''' <summary> Fehler-Code der von der zuletzt aufgerufenen Funktion zurückgegeben wird. </summary>
    Private Shared _ErrorCode As enErrorCode = enErrorCode.none
    ''' <summary> Fehler-Code der von der zuletzt aufgerufenen Funktion zurückgegeben wird. </summary>
    Public Shared ReadOnly Property ErrorCode() As enErrorCode
        Get
            ' Written only by UpdateResults, which resets it to none at the start of each call. It
            ' therefore reflects the most recent call only, not an accumulated history.
            Return _ErrorCode
        End Get
    End Property

    ''' <summary> letzter Fehler-Code. </summary>
    Private Shared _LastErrorCode As enErrorCode = enErrorCode.none
    ''' <summary> letzter Fehler-Code. </summary>
    Public Shared Property LastErrorCode() As enErrorCode
        Get
            ' Plain storage that starts at none. Nothing in this class assigns _LastErrorCode, so
            ' it holds whatever a caller last set through the property.
            Return _LastErrorCode
        End Get
        Set(ByVal Value As enErrorCode)
            _LastErrorCode = Value
        End Set
    End Property

    ''' <summary> letzter DetailsViewMode. </summary>
    Private Shared _LastDetailsViewMode As enDetailsViewMode = enDetailsViewMode.berechnungen
    ''' <summary> letzter DetailsViewMode. </summary>
    Public Shared Property LastDetailsViewMode() As enDetailsViewMode
        Get
            ' Caller-maintained like LastErrorCode. It starts at berechnungen, the same initial
            ' value as DetailsViewMode.
            Return _LastDetailsViewMode
        End Get
        Set(ByVal Value As enDetailsViewMode)
            _LastDetailsViewMode = Value
        End Set
    End Property

    ''' <summary> Defines which part of the results to view </summary>
    Public Shared DetailsViewMode As enDetailsViewMode = enDetailsViewMode.berechnungen

    ''' <summary> Defines which type of results to view </summary>
    Public Shared ResultsViewMode As enResultsViewMode = enResultsViewMode.currentPosition

    ''' <summary>
    ''' Private constructor. Every member is Shared, so the class is used only through its type name
    ''' and cannot be instantiated from outside.
    ''' </summary>
    Private Sub New()

    End Sub

    ''' <summary>
    ''' Base row builder that every other overload starts from. The item's own Text (first column)
    ''' stays empty, the title goes into the second column and is repeated as the tooltip. The other
    ''' overloads each append one value column, so a row has two or three columns.
    ''' </summary>
    Private Shared Function AddResultItem(myFont As Font, myTitel As String) As ListViewItem
        Dim myResultItem As New ListViewItem

        myResultItem.Font = myFont
        ' ListView keeps the item's Text as SubItems(0), so leaving it empty keeps the first
        ' column blank and shifts the title and value into columns 1 and 2.
        myResultItem.Text = ""
        myResultItem.SubItems.Add(myTitel)
        myResultItem.ToolTipText = myTitel

        Return myResultItem
    End Function

    ''' <summary>
    ''' Text-value variant. It is the only overload with three parameters, so calls that pass a
    ''' number as the third argument (SpezGewicht, AnkerAnzahl, Belastung in UpdateDataList) land
    ''' here. The number is then converted to text with default formatting rather than a fixed
    ''' number of decimals.
    ''' </summary>
    Private Shared Function AddResultItem(myFont As Font, myTitel As String, myValue As String) As ListViewItem
        Dim myResultItem As ListViewItem

        myResultItem = AddResultItem(myFont, myTitel)
        myResultItem.SubItems.Add(myValue)

        Return myResultItem
    End Function

    ''' <summary>
    ''' Numeric variant with a unit suffix and always one decimal place: 12.34 with " kN" gives
    ''' "12.3 kN". String.Format is called without a format provider, so the decimal separator
    ''' follows the current culture.
    ''' </summary>
    Private Shared Function AddResultItem(myFont As Font, myTitel As String, myValue As Single, myValueFormat As String) As ListViewItem
        Dim myResultItem As ListViewItem

        myResultItem = AddResultItem(myFont, myTitel)
        myResultItem.SubItems.Add(String.Format("{0:F1}", myValue) & myValueFormat)

        Return myResultItem
    End Function

    ''' <summary>
    ''' Numeric variant with a chosen number of decimals and no suffix; a request above 6 places is
    ''' reduced to 6. Example: 1.3 with 2 builds "{0:F2}" and gives "1.30"; a request for 9 becomes
    ''' "{0:F6}".
    ''' </summary>
    Private Shared Function AddResultItem(myFont As Font, myTitel As String, myValue As Single, decimalPlaces As Integer) As ListViewItem
        Dim myResultItem As ListViewItem
        Dim MAX_DEC_PLACES As Integer = 6
        If decimalPlaces > MAX_DEC_PLACES Then decimalPlaces = MAX_DEC_PLACES
        Dim myFormat As String = "{0:F" & decimalPlaces.ToString & "}"

        myResultItem = AddResultItem(myFont, myTitel)
        myResultItem.SubItems.Add(String.Format(myFormat, myValue))
        Return myResultItem
    End Function

    ''' <summary>
    ''' Combines the two previous variants: the value is formatted with the capped decimals and the
    ''' unit is appended directly. Units that need a gap therefore carry their own leading space, as
    ''' in " cm". Example: 42 with " cm" and 1 gives "42.0 cm"; 30 with " N/mm²" and 0 gives "30
    ''' N/mm²".
    ''' </summary>
    Private Shared Function AddResultItem(myFont As Font, myTitel As String, myValue As Single, myValueFormat As String, decimalPlaces As Integer) As ListViewItem
        Dim myResultItem As ListViewItem
        Dim MAX_DEC_PLACES As Integer = 6
        If decimalPlaces > MAX_DEC_PLACES Then decimalPlaces = MAX_DEC_PLACES
        Dim myFormat As String = "{0:F" & decimalPlaces.ToString & "}"

        myResultItem = AddResultItem(myFont, myTitel)
        myResultItem.SubItems.Add(String.Format(myFormat, myValue) & myValueFormat)
        Return myResultItem
    End Function


    ''' <summary>
    ''' Replaces the list contents with one red row per input error, preceded by a blank row, and
    ''' resizes the list to fit. When there are no errors, the list is left exactly as it was.
    ''' </summary>
    Private Shared Sub ShowErrorsList(ByRef myList As ListView)
        If frmMain.DataBox.Calculation.InputErrors.Count > 0 Then
            myList.BeginUpdate()
            myList.Items.Clear()

            Dim iInputData As cInputData = frmMain.DataBox.LocalPosition.InputData
            Dim iResults As cResults = frmMain.DataBox.LocalPosition.Results
            Dim myCalculation = frmMain.DataBox.Calculation

            Dim myFont As Font = myList.Font
            Dim mySmallerFont As New Font(myFont.FontFamily, 6, FontStyle.Regular)
            Dim myBiggerFont As New Font(myFont.FontFamily, 10, FontStyle.Bold)
            Dim myBigBoldFont As New Font(myFont.FontFamily, myFont.Size, FontStyle.Bold)

            Dim myLV As ListView.ListViewItemCollection = myList.Items
            myList.Items.Clear()

            ' ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            ' ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            ' ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

            myLV.Add(AddResultItem(myFont, ""))

            Dim itemHeight As Single
            Dim itemsTotalHeight As Single

            ' Error rows start at index 1 because of the leading blank row, which is why the
            ' colouring uses i + 1. Inserting another row above this loop would require shifting
            ' that offset.
            For i As Integer = 0 To myCalculation.InputErrors.Count - 1
                myLV.Add(AddResultItem(myFont, My.Resources.cResultsDisplay_Fehler & ": ", cCalculationBase.GetUebersetzung_enInputError(myCalculation.InputErrors.Item(i).ToString)))

                myLV.Item(i + 1).ForeColor = Color.Red
            Next

            myList.EndUpdate()

            ' Row 0 exists here (the blank row), so GetItemRect(0) has an item to measure, and all
            ' rows are assumed to share its height. Example: 3 errors plus the blank row at 17
            ' pixels give a height of 68.
            itemHeight = myList.GetItemRect(0).Size.Height
            itemsTotalHeight = myList.Items.Count * itemHeight
            myList.Height = itemsTotalHeight

        End If

    End Sub

    ''' <summary> Adds result items rows to referenced ListView for specified result item.</summary>
    Public Shared Sub UpdateCalculation(ByRef myList As ListView)

        ' One-decimal format used for the per-anchor load texts further down.
        Dim myFormat As String = "{0:F1}"

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        myList.BeginUpdate()
        ' BeginUpdate above suspends repainting until EndUpdate at the end, so the many Add calls
        ' below do not redraw the control one by one.
        myList.Items.Clear()
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Dim iInputData As cInputData = frmMain.DataBox.LocalPosition.InputData
        ' Input and results always come from frmMain.DataBox.LocalPosition, not from arguments, so
        ' LocalPosition must point at the position to display before this is called.
        Dim iResults As cResults = frmMain.DataBox.LocalPosition.Results
        Dim myCalculation = frmMain.DataBox.Calculation

        Dim myFont As Font = myList.Font
        Dim mySmallerFont As New Font(myFont.FontFamily, 6, FontStyle.Regular)
        Dim myBiggerFont As New Font(myFont.FontFamily, 10, FontStyle.Bold)
        Dim myBigBoldFont As New Font(myFont.FontFamily, myFont.Size, FontStyle.Bold)

        Dim myLV As ListView.ListViewItemCollection = myList.Items
        Dim itemHeight As Single
        Dim itemsTotalHeight As Single
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        With iResults

            ' Only valid results are rendered; otherwise two message rows are shown. Either way
            ' the list ends up non-empty, so the height calculation at the end has a row 0 to
            ' measure.
            If .IsValid Then
                myLV.Add(AddResultItem(myFont, ""))
                ' The anchor type label is built from two translations: the part of the enum name
                ' before the first underscore via GetUebersetzung_Ankertyp, then the full name via
                ' GetUebersetzung_enAnkertyp. Example: a name "X_Y" yields the translation of "X",
                ' a space, and the translation of "X_Y".
                Dim iAnkerTyp As String = iInputData.Ankertyp.ToString
                Dim iAnkerTypARR() As String = iAnkerTyp.Split("_")
                iAnkerTyp = TPA3.cDataBox.GetUebersetzung_Ankertyp(iAnkerTypARR(0)) & " " & TPA3.cDataBox.GetUebersetzung_enAnkertyp(iInputData.Ankertyp.ToString)
                myLV.Add(AddResultItem(myBiggerFont, My.Resources.cResultsDisplay_Ankertyp & ": ", iAnkerTyp))
                ' Count - 1 addresses the row just added, so the colouring stays attached to the
                ' right row even if rows are inserted above it.
                myLV.Item(myList.Items.Count - 1).ForeColor = GetAnkerTextColor()
                myLV.Add(AddResultItem(myBiggerFont, My.Resources.cResultsDisplay_GewaehlterAnker & ": ", iInputData.SelectedAnchorMarking))
                myLV.Item(myList.Items.Count - 1).ForeColor = GetAnkerTextColor()

                myLV.Add(AddResultItem(myFont, ""))
                myLV.Add(AddResultItem(myBigBoldFont, My.Resources.cResultsDisplay_Ausgangswerte & ": "))

                myLV.Add(AddResultItem(myFont, ""))
                ' Gewicht and Volumen use the fixed one-decimal overload. The Schwerpunkt rows
                ' pass an explicit decimal count of 1 through the five-argument overload, so both
                ' produce one decimal.
                myLV.Add(AddResultItem(myFont, My.Resources.cResultsDisplay_Gewicht & ": ", iResults.Gewicht, " kN"))
                myLV.Add(AddResultItem(myFont, My.Resources.cResultsDisplay_Volumen & ": ", iResults.Volumen, " m³"))
                myLV.Add(AddResultItem(myFont, My.Resources.cResultsDisplay_Schwerpunkt & ": "))
                myLV.Add(AddResultItem(myFont, "   " & My.Resources.cResultsDisplay_Sx & ": ", iResults.Schwerpunkt.x, " cm", 1))
                myLV.Add(AddResultItem(myFont, "   " & My.Resources.cResultsDisplay_Sy & ": ", iResults.Schwerpunkt.y, " cm", 1))
                myLV.Add(AddResultItem(myFont, "   " & My.Resources.cResultsDisplay_Sz & ": ", iResults.Schwerpunkt.z, " cm", 1))

                myLV.Add(AddResultItem(myFont, My.Resources.cResultsDisplay_Schalungsflaeche & ": ", iResults.Schalungsflaeche, " m²"))
                myLV.Add(AddResultItem(myFont, My.Resources.cResultsDisplay_Schalungshaftung & ": ", iResults.Schalungshaftung, " kN"))

                ' Which Seilneigungswinkel row is shown depends on ElementTyp and GehaengeTyp. The
                ' Platte and SchachtKasten types show the entered angle unless GehaengeTyp is
                ' DoppelTraverse. Wand and Balken types show it for SeilKette, or for Traverse
                ' with exactly 4 anchors. Rohr shows it only with more than one anchor and
                ' SeilKette. Stuetze always shows 0, and element types not listed add no angle
                ' row.
                Select Case iInputData.ElementTyp
                    Case cInputData.enElementTyp.Platte_Standard, _
                        cInputData.enElementTyp.Platte_Pi, _
                        cInputData.enElementTyp.Platte_Kassettendecke, _
                        cInputData.enElementTyp.SchachtKasten_Rund, _
                        cInputData.enElementTyp.SchachtKasten_Rechteckig
                        If iInputData.GehaengeTyp = cInputData.enGehaengeTyp.DoppelTraverse Then
                            myLV.Add(AddResultItem(myFont, My.Resources.cResultsDisplay_Seilneigungswinkel & ": ", 0, "°", 1))
                        Else
                            myLV.Add(AddResultItem(myFont, My.Resources.cResultsDisplay_Seilneigungswinkel & ": ", iInputData.Seilneigungswinkel, "°", 1))
                        End If
                    Case cInputData.enElementTyp.Wand_Standard, _
                         cInputData.enElementTyp.Wand_Sandwich, _
                         cInputData.enElementTyp.Balken_Rechteck, _
                         cInputData.enElementTyp.Balken_Doppel_T_Traeger, _
                         cInputData.enElementTyp.Balken_Binder
                        If iInputData.GehaengeTyp = cInputData.enGehaengeTyp.SeilKette Then
                            myLV.Add(AddResultItem(myFont, My.Resources.cResultsDisplay_Seilneigungswinkel & ": ", iInputData.Seilneigungswinkel, "°", 1))
                        ElseIf iInputData.GehaengeTyp = cInputData.enGehaengeTyp.Traverse _
                            AndAlso iInputData.AnkerAnzahl = 4 Then
                            myLV.Add(AddResultItem(myFont, My.Resources.cResultsDisplay_Seilneigungswinkel & ": ", iInputData.Seilneigungswinkel, "°", 1))
                        Else
                            myLV.Add(AddResultItem(myFont, My.Resources.cResultsDisplay_Seilneigungswinkel & ": ", 0, "°", 1))
                        End If
                    Case cInputData.enElementTyp.Rohr
                        If iInputData.AnkerAnzahl = 1 Then
                            myLV.Add(AddResultItem(myFont, My.Resources.cResultsDisplay_Seilneigungswinkel & ": ", 0, "°", 1))
                        Else
                            If iInputData.GehaengeTyp = cInputData.enGehaengeTyp.SeilKette Then
                                myLV.Add(AddResultItem(myFont, My.Resources.cResultsDisplay_Seilneigungswinkel & ": ", iInputData.Seilneigungswinkel, "°", 1))
                            Else
                                myLV.Add(AddResultItem(myFont, My.Resources.cResultsDisplay_Seilneigungswinkel & ": ", 0, "°", 1))
                            End If
                        End If
                    Case cInputData.enElementTyp.Stuetze
                        myLV.Add(AddResultItem(myFont, My.Resources.cResultsDisplay_Seilneigungswinkel & ": ", 0, "°", 1))
                End Select


                ' Stuetze always shows a fixed Seilneigungsfaktor of 1 instead of the stored
                ' value. Factors use two decimals, so 1.1547 becomes "1.15".
                If iInputData.ElementTyp = cInputData.enElementTyp.Stuetze Then
                    myLV.Add(AddResultItem(myFont, My.Resources.cResultsDisplay_Seilneigungsfaktor & ": ", 1, "", 2))
                Else
                    myLV.Add(AddResultItem(myFont, My.Resources.cResultsDisplay_Seilneigungsfaktor & ": ", iResults.Seilneigungsfaktor, "", 2))
                End If
                myLV.Add(AddResultItem(myFont, My.Resources.cResultsDisplay_Stossfaktor_Fertigteilwerk & ": ", iInputData.Stossfaktor_Werk, "", 2))
                myLV.Add(AddResultItem(myFont, My.Resources.cResultsDisplay_Stossfaktor_Baustelle & ": ", iInputData.Stossfaktor_Baustelle, "", 2))
                ' Betonklasse values are shown as whole numbers with decimal count 0, so 25.0
                ' becomes "25 N/mm²". AnzahlTragAnker uses the same format with no unit.
                myLV.Add(AddResultItem(myFont, My.Resources.cResultsDisplay_Betonfestigkeit_Fertigteilwerk & ": ", iInputData.Betonklasse_Werk, " N/mm²", 0))
                myLV.Add(AddResultItem(myFont, My.Resources.cResultsDisplay_Betonfestigkeit_Baustelle & ": ", iInputData.Betonklasse_Baustelle, " N/mm²", 0))
                myLV.Add(AddResultItem(myFont, My.Resources.cResultsDisplay_Anzahl_tragender_Anker & ": ", iResults.AnzahlTragAnker, "", 0))

                myLV.Add(AddResultItem(myFont, ""))
                myLV.Add(AddResultItem(myBigBoldFont, My.Resources.cResultsDisplay_Lasten & ": "))
                myLV.Add(AddResultItem(myFont, ""))
                myLV.Add(AddResultItem(myFont, My.Resources.cResultsDisplay_Gesamtlasten & ": "))
                ' The Gesamtlast_WerkAbheben row is omitted only for Rohr; the two transport rows
                ' are shown for every element type.
                If iInputData.ElementTyp <> cInputData.enElementTyp.Rohr Then
                    myLV.Add(AddResultItem(myFont, "   " & My.Resources.cResultsDisplay_Abheben_Fertigteilwerk & ": ", iResults.Gesamtlast_WerkAbheben, " kN"))
                End If
                myLV.Add(AddResultItem(myFont, "   " & My.Resources.cResultsDisplay_Transport_Fertigteilwerk & ": ", iResults.Gesamtlast_WerkTransport, " kN"))
                myLV.Add(AddResultItem(myFont, "   " & My.Resources.cResultsDisplay_Transport_Montage_Baustelle & ": ", iResults.Gesamtlast_Baustelle, " kN"))
                myLV.Add(AddResultItem(myFont, My.Resources.cResultsDisplay_Ankerlasten_Lastfall & ": "))
                Dim ankerLastenText As String = String.Empty
                Dim ankerLastWerkText As String = String.Empty
                Dim ankerLastBaustelleText As String = String.Empty
                ' Adds one row per entry of AnkerLasten. Its count drives the loop, but the values
                ' come from AnkerLasten_Werk and AnkerLasten_Baustelle at the same index, so those
                ' lists must hold at least as many entries whenever they are read. The text is
                ' werk + " kN / " + baustelle + " kN": 12.5 and 8 give "12.5 kN / 8.0 kN".
                For i As Integer = 0 To iResults.AnkerLasten.Count - 1
                    ' With both LastfallGruppe flags set, an empty list shows "0" for that side.
                    ' With only one side active, the other side is always "0" and the active list
                    ' is indexed without a count check. The Else branch covers every case where
                    ' LastfallGruppe_Werk is False.
                    If iInputData.LastfallGruppe_Werk AndAlso iInputData.LastfallGruppe_Baustelle Then
                        If iResults.AnkerLasten_Werk.Count > 0 Then
                            ankerLastWerkText = String.Format(myFormat, iResults.AnkerLasten_Werk.Item(i))
                        Else
                            ankerLastWerkText = "0"
                        End If
                        If iResults.AnkerLasten_Baustelle.Count > 0 Then
                            ankerLastBaustelleText = String.Format(myFormat, iResults.AnkerLasten_Baustelle.Item(i))
                        Else
                            ankerLastBaustelleText = "0"
                        End If
                    ElseIf iInputData.LastfallGruppe_Werk Then
                        ankerLastWerkText = String.Format(myFormat, iResults.AnkerLasten_Werk.Item(i))
                        ankerLastBaustelleText = "0"
                    Else
                        ankerLastWerkText = "0"
                        ankerLastBaustelleText = String.Format(myFormat, iResults.AnkerLasten_Baustelle.Item(i))
                    End If
                    ankerLastenText = ankerLastWerkText & " kN / " & ankerLastBaustelleText & " kN"
                    myLV.Add(AddResultItem(myFont, "   " & My.Resources.cResultsDisplay_Anker & " " & (i + 1).ToString & ":", ankerLastenText))
                Next

                myLV.Add(AddResultItem(myFont, ""))
                myLV.Add(AddResultItem(myBigBoldFont, My.Resources.cResultsDisplay_Allgemein & ": "))
                myLV.Add(AddResultItem(myFont, ""))
                ' Stuetze shows a Min_Kranhakenshoehe of 0 regardless of HakenHoehe; other types
                ' show HakenHoehe with one decimal.
                If iInputData.ElementTyp = cInputData.enElementTyp.Stuetze Then
                    myLV.Add(AddResultItem(myFont, My.Resources.cResultsDisplay_Min_Kranhakenshoehe & ": ", 0, " cm", 1))
                Else
                    myLV.Add(AddResultItem(myFont, My.Resources.cResultsDisplay_Min_Kranhakenshoehe & ": ", iResults.HakenHoehe, " cm", 1))
                End If

                myLV.Add(AddResultItem(myFont, ""))

            Else
                ' Invalid results leave just these two message rows, so values from an earlier
                ' calculation are not displayed.
                myLV.Add(AddResultItem(myFont, My.Resources.cResultsDisplay_Message_KeineAktuellenDaten))
                myLV.Add(AddResultItem(myFont, My.Resources.cResultsDisplay_Message_BitteNeuBerechnen))
            End If

        End With

        myList.EndUpdate()

        ' Resizes the ListView to hold all rows, assuming uniform row height: 40 rows at 17 pixels
        ' give 680. The Single product is narrowed to the Integer Height on assignment.
        itemHeight = myList.GetItemRect(0).Size.Height
        itemsTotalHeight = myList.Items.Count * itemHeight
        myList.Height = itemsTotalHeight

    End Sub

    ''' <summary>
    ''' Variant of UpdateCalculation with fixed German labels instead of resource strings. Input
    ''' errors are shown in the list itself and end the call early. Angle, factor and anchor-load
    ''' rows use the one-decimal overload, with a single AnkerLasten value per anchor. The list
    ''' height is not adjusted.
    ''' </summary>
    Private Shared Sub UpdateCalculation_bcp(ByRef myList As ListView)

        myList.BeginUpdate()
        myList.Items.Clear()
        Dim iInputData As cInputData = frmMain.DataBox.LocalPosition.InputData
        Dim iResults As cResults = frmMain.DataBox.LocalPosition.Results
        Dim myCalculation = frmMain.DataBox.Calculation

        Dim myFont As Font = myList.Font
        Dim mySmallerFont As New Font(myFont.FontFamily, 6, FontStyle.Regular)
        Dim myBiggerFont As New Font(myFont.FontFamily, 10, FontStyle.Bold)
        Dim myBigBoldFont As New Font(myFont.FontFamily, myFont.Size, FontStyle.Bold)

        Dim myLV As ListView.ListViewItemCollection = myList.Items

        ' Error path: a blank row, then one red row per error at index i + 1. EndUpdate has to run
        ' before Exit Sub, otherwise the earlier BeginUpdate would leave the control without
        ' repaints.
        If frmMain.DataBox.Calculation.InputErrors.Count > 0 Then
            myList.Items.Clear()
            myLV.Add(AddResultItem(myFont, ""))
            For i As Integer = 0 To myCalculation.InputErrors.Count - 1
                myLV.Add(AddResultItem(myFont, "Fehler: ", cCalculationBase.GetUebersetzung_enInputError(myCalculation.InputErrors.Item(i).ToString)))

                myLV.Item(i + 1).ForeColor = Color.Red
            Next

            myList.EndUpdate()
            Exit Sub
        End If

        With iResults
            If .IsValid Then
                myLV.Add(AddResultItem(myFont, ""))

                Dim iAnkerTyp As String = iInputData.Ankertyp.ToString
                Dim iAnkerTypARR() As String = iAnkerTyp.Split("_")
                iAnkerTyp = TPA3.cDataBox.GetUebersetzung_Ankertyp(iAnkerTypARR(0)) & " " & TPA3.cDataBox.GetUebersetzung_enAnkertyp(iInputData.Ankertyp.ToString)

                myLV.Add(AddResultItem(myBiggerFont, "Ankertyp: ", iAnkerTyp))
                ' Fixed indices 1 and 2 match the two anchor rows only because exactly one blank
                ' row precedes them; UpdateCalculation uses Count - 1 instead.
                myLV.Item(1).ForeColor = GetAnkerTextColor()
                myLV.Add(AddResultItem(myBiggerFont, "Gewählter Anker: ", iInputData.SelectedAnchorMarking))
                myLV.Item(2).ForeColor = GetAnkerTextColor()

                myLV.Add(AddResultItem(myFont, ""))
                myLV.Add(AddResultItem(myBigBoldFont, "Ausgangswerte:  "))

                myLV.Add(AddResultItem(myFont, ""))
                myLV.Add(AddResultItem(myFont, "Gewicht: ", .Gewicht, " kN"))
                myLV.Add(AddResultItem(myFont, "Volumen: ", .Volumen, " m³"))
                myLV.Add(AddResultItem(myFont, "Schwerpunkt  "))
                myLV.Add(AddResultItem(myFont, "   Sx : ", .Schwerpunkt.x, " cm", 1))
                myLV.Add(AddResultItem(myFont, "   Sy : ", .Schwerpunkt.y, " cm", 1))
                myLV.Add(AddResultItem(myFont, "   Sz : ", .Schwerpunkt.z, " cm", 1))

                myLV.Add(AddResultItem(myFont, "Schalungsfläche: ", .Schalungsflaeche, " m²"))
                myLV.Add(AddResultItem(myFont, "Schalungshaftung: ", .Schalungshaftung, " kN"))

                Select Case iInputData.ElementTyp
                    ' This group lists only the three Platte types, so SchachtKasten_Rund and
                    ' SchachtKasten_Rechteckig add no Seilneigungswinkel row in this variant.
                    Case cInputData.enElementTyp.Platte_Standard, _
                        cInputData.enElementTyp.Platte_Pi, _
                        cInputData.enElementTyp.Platte_Kassettendecke
                        If iInputData.GehaengeTyp = cInputData.enGehaengeTyp.DoppelTraverse Then
                            myLV.Add(AddResultItem(myFont, "Seilneigungswinkel: ", 0, "°"))
                        Else
                            myLV.Add(AddResultItem(myFont, "Seilneigungswinkel: ", iInputData.Seilneigungswinkel, "°"))
                        End If
                    Case cInputData.enElementTyp.Wand_Standard, _
                         cInputData.enElementTyp.Wand_Sandwich, _
                         cInputData.enElementTyp.Balken_Rechteck, _
                         cInputData.enElementTyp.Balken_Doppel_T_Traeger, _
                         cInputData.enElementTyp.Balken_Binder
                        If iInputData.GehaengeTyp = cInputData.enGehaengeTyp.SeilKette Then
                            myLV.Add(AddResultItem(myFont, "Seilneigungswinkel: ", iInputData.Seilneigungswinkel, "°"))
                        ElseIf iInputData.GehaengeTyp = cInputData.enGehaengeTyp.Traverse _
                            AndAlso iInputData.AnkerAnzahl = 4 Then
                            myLV.Add(AddResultItem(myFont, "Seilneigungswinkel: ", iInputData.Seilneigungswinkel, "°"))
                        Else
                            myLV.Add(AddResultItem(myFont, "Seilneigungswinkel: ", 0, "°"))
                        End If
                    Case cInputData.enElementTyp.Rohr
                        If iInputData.AnkerAnzahl = 1 Then
                            myLV.Add(AddResultItem(myFont, "Seilneigungswinkel: ", 0, "°"))
                        Else
                            If iInputData.GehaengeTyp = cInputData.enGehaengeTyp.SeilKette Then
                                myLV.Add(AddResultItem(myFont, "Seilneigungswinkel: ", iInputData.Seilneigungswinkel, "°"))
                            Else
                                myLV.Add(AddResultItem(myFont, "Seilneigungswinkel: ", 0, "°"))
                            End If
                        End If
                    Case cInputData.enElementTyp.Stuetze
                        myLV.Add(AddResultItem(myFont, "Seilneigungswinkel: ", 0, "°"))
                End Select


                If iInputData.ElementTyp = cInputData.enElementTyp.Stuetze Then
                    myLV.Add(AddResultItem(myFont, "Seilneigungsfaktor: ", 1, ""))
                Else
                    myLV.Add(AddResultItem(myFont, "Seilneigungsfaktor: ", iResults.Seilneigungsfaktor, ""))
                End If
                myLV.Add(AddResultItem(myFont, "Stossfaktor - Fertigteilwerk: ", iInputData.Stossfaktor_Werk, ""))
                myLV.Add(AddResultItem(myFont, "Stossfaktor - Baustelle: ", iInputData.Stossfaktor_Baustelle, ""))
                myLV.Add(AddResultItem(myFont, "Betonfest. - Fertigteilwerk: ", iInputData.Betonklasse_Werk, " N/mm²", 0))
                myLV.Add(AddResultItem(myFont, "Betonfest. - Baustelle: ", iInputData.Betonklasse_Baustelle, " N/mm²", 0))
                myLV.Add(AddResultItem(myFont, "Anzahl tragender Anker: ", iResults.AnzahlTragAnker, "", 0))

                myLV.Add(AddResultItem(myFont, ""))
                myLV.Add(AddResultItem(myBigBoldFont, "Lasten:  "))
                myLV.Add(AddResultItem(myFont, ""))
                myLV.Add(AddResultItem(myFont, "Gesamtlasten:  "))
                If iInputData.ElementTyp <> cInputData.enElementTyp.Rohr Then
                    myLV.Add(AddResultItem(myFont, "   Abheben - Fertigteilwerk: ", iResults.Gesamtlast_WerkAbheben, " kN"))
                End If
                myLV.Add(AddResultItem(myFont, "   Transport - Fertigteilwerk: ", iResults.Gesamtlast_WerkTransport, " kN"))
                myLV.Add(AddResultItem(myFont, "   Transp./Mont. - Baustelle: ", iResults.Gesamtlast_Baustelle, " kN"))
                myLV.Add(AddResultItem(myFont, "Ankerlasten:  "))
                ' Shows the AnkerLasten value per anchor rather than the AnkerLasten_Werk /
                ' AnkerLasten_Baustelle pair used in UpdateCalculation.
                For i As Integer = 0 To iResults.AnkerLasten.Count - 1
                    myLV.Add(AddResultItem(myFont, "   Anker " & (i + 1).ToString & " :", iResults.AnkerLasten.Item(i), " kN"))
                Next

                myLV.Add(AddResultItem(myFont, ""))
                myLV.Add(AddResultItem(myBigBoldFont, "Allgemein:  "))
                myLV.Add(AddResultItem(myFont, ""))
                If iInputData.ElementTyp = cInputData.enElementTyp.Stuetze Then
                    myLV.Add(AddResultItem(myFont, "Min. Kranhakenshöhe: ", 0, " cm", 1))
                Else
                    myLV.Add(AddResultItem(myFont, "Min. Kranhakenshöhe: ", iResults.HakenHoehe, " cm", 1))
                End If
                myLV.Add(AddResultItem(myFont, ""))

            Else
                myLV.Add(AddResultItem(myFont, My.Resources.cResultsDisplay_Message_KeineAktuellenDaten))
                myLV.Add(AddResultItem(myFont, My.Resources.cResultsDisplay_Message_BitteNeuBerechnen))
            End If
        End With

        myList.EndUpdate()
    End Sub

    ''' <summary>
    ''' Derives the emphasis colour for anchor and heading rows from the system highlight colour.
    ''' Each RGB channel is lowered by 75 and clamped at 0, and the result is fully opaque. Example:
    ''' a highlight of (0, 120, 215) gives (0, 45, 140). Because it follows SystemColors, the colour
    ''' changes with the user's Windows colour settings.
    ''' </summary>
    Private Shared Function GetAnkerTextColor() As Color
        Dim myHColor As Color = SystemColors.Highlight
        Dim r, g, b As Integer
        Dim shade As Integer = -75

        r = myHColor.R + shade
        If r < 0 Then r = 0

        g = myHColor.G + shade
        If g < 0 Then g = 0

        b = myHColor.B + shade
        If b < 0 Then b = 0

        Return Color.FromArgb(r, g, b)
    End Function

    ''' <summary>
    ''' Returns the full name of the first column whose last dot-separated segment starts with
    ''' (searchMode 0) or ends with (searchMode 1) colName. Any other mode, or a table with no
    ''' match, gives an empty string. Example: column "Bewehrung.Artikelbezeichnung_A" with
    ''' "Artikelbezeichnung" and mode 0 matches on segment "Artikelbezeichnung_A", and the whole
    ''' name is returned.
    ''' </summary>
    Public Shared Function GetFullColumnName(tbl As DataTable, _
                                             colName As String, _
                                             searchMode As Integer) As String
        ' Not binds more loosely than =, so this reads as searchMode <> 0 And searchMode <> 1.
        If Not searchMode = 0 And Not searchMode = 1 Then
            Return ""
        End If

        Dim iBox As cDataBox = frmMain.DataBox
        Dim currInputData As cInputData = iBox.LocalPosition.InputData

        Dim arrColName As String()
        Dim columnName As String = ""
        Dim fullColumnName As String = ""
        Select Case searchMode
            Case 0
                For Each col As DataColumn In tbl.Columns
                    ' The trimmed name is split on dots and only its last segment is compared. The
                    ' returned value is the untrimmed ColumnName, so it can be used directly to
                    ' index a row.
                    arrColName = col.ColumnName.Trim.Split(".")
                    columnName = arrColName(arrColName.GetLength(0) - 1)
                    If columnName.StartsWith(colName) Then
                        fullColumnName = col.ColumnName
                        Exit For
                    End If
                Next
            Case 1
                For Each col As DataColumn In tbl.Columns
                    arrColName = col.ColumnName.Trim.Split(".")
                    columnName = arrColName(arrColName.GetLength(0) - 1)
                    If columnName.EndsWith(colName) Then
                        fullColumnName = col.ColumnName
                        Exit For
                    End If
                Next
        End Select

        Return fullColumnName
    End Function

    ''' <summary>
    ''' saubert die Bestellnummer von eingefügten Hilfszeichen
    ''' und gibt die Fabrikzeichnungsnummer zurück
    ''' </summary>
    ''' <param name="row">betroffene Zeile des Datatables</param>
    ''' <param name="colName">Name der Spalte, die die Bestell-Nr enthält</param>
    ''' <returns>Bestell-Nr</returns>
    Public Shared Function GetBestellNr(row As DataRow, colName As String) As String
        Dim fullColumnName As String = colName
        ' row(colName) must exist. ToString turns a DBNull cell into an empty string, which the
        ' padding below turns into "00000".
        Dim bestellNr As String = row(colName).ToString
        Dim col10 As Object = ""
        Dim col13 As String = ""
        ' col10 and col13 hold the first 10 and 13 characters for the prefix tests. They stay
        ' empty for shorter names, and the Length checks in the conditions below keep short names
        ' from matching.
        If fullColumnName.Length >= 10 Then
            col10 = fullColumnName.Substring(0, 10)
        End If
        If fullColumnName.Length >= 13 Then
            col13 = fullColumnName.Substring(0, 13)
        End If
        ' Plain "Bestell-Nr" columns: the suffix starts at index 12, skipping the two characters
        ' after the 10-character prefix, and its '#' characters become '.'. A value that is not
        ' "-" and does not start with '.' is zero-padded to 5 characters and appended: column
        ' "Bestell-Nr__47#" with value "123" gives "47.00123". A value of "-" is returned
        ' unchanged.
        If fullColumnName.Length >= 10 AndAlso col10 = "Bestell-Nr" Then
            If bestellNr <> "-" AndAlso Not bestellNr.StartsWith(".") Then
                bestellNr = fullColumnName.Substring(12).Replace("#", ".") & bestellNr.PadLeft(5, "0")
            ElseIf bestellNr.StartsWith(".") Then
                Dim coverLayer As String = fullColumnName.Substring(12).Replace("#", ".")
                coverLayer = coverLayer.Substring(0, coverLayer.IndexOf("."))
                bestellNr = coverLayer & bestellNr
            End If
            fullColumnName = "Bestell-Nr"
        ElseIf fullColumnName.Length >= 13 AndAlso (col13 = "WB_Bestell-Nr" Or _
                    col13 = "FV_Bestell-Nr" Or _
                    col13 = "CH_Bestell-Nr" Or _
                    col13 = "A4_Bestell-Nr" Or _
                    col13 = "GE_Bestell-Nr" Or _
                    col13 = "DP_Bestell-Nr") Then
            ' Prefixed forms (WB_, FV_, CH_, A4_, GE_, DP_) work the same way, with the suffix
            ' starting at index 15 to skip the three extra characters. "WB_Bestell-Nr__47#" with
            ' "123" also gives "47.00123".
            If bestellNr <> "-" AndAlso Not bestellNr.StartsWith(".") Then
                bestellNr = fullColumnName.Substring(15).Replace("#", ".") & bestellNr.PadLeft(5, "0")
            ElseIf bestellNr.StartsWith(".") Then
                Dim coverLayer As String = fullColumnName.Substring(15).Replace("#", ".")
                coverLayer = coverLayer.Substring(0, coverLayer.IndexOf("."))
                bestellNr = coverLayer & bestellNr
            End If
            fullColumnName = "Bestell-Nr"
        End If

        Return bestellNr
    End Function

    ''' <summary>
    ''' Shows the selected anchor (SelectedAnchorMarking) in two sections. The
    ''' BewehrungTragfaehigkeit section comes from dsSelAnchors_Bewehrung and the ankerdetails
    ''' section from dsSelAnchors_Ankerdetails, followed by the anchor-type image in the PictureBox.
    ''' Both sections read their table named "SelectedAnchors".
    ''' </summary>
    Public Shared Sub UpdateAnchorDetails(ByRef myList As ListView, _
                                          myPictureBox As PictureBox)

        myList.BeginUpdate()
        myList.Items.Clear()
        ''''''''''''''''''''''''''''''''''''
        Dim iInputData As cInputData = frmMain.DataBox.LocalPosition.InputData
        Dim iResults As cResults = frmMain.DataBox.LocalPosition.Results
        Dim myCalculation = frmMain.DataBox.Calculation

        Dim myFont As Font = myList.Font
        Dim mySmallerFont As New Font(myFont.FontFamily, 6, FontStyle.Regular)
        Dim myBiggerFont As New Font(myFont.FontFamily, 10, FontStyle.Bold)
        Dim myBigBoldFont As New Font(myFont.FontFamily, myFont.Size, FontStyle.Bold)

        Dim myLV As ListView.ListViewItemCollection = myList.Items

        Dim itemHeight As Single

        ' ''''''''''''''''''''''''''''''''''''''
        Dim AnkerKey As String = iInputData.SelectedAnchorMarking

        With iResults
            If .IsValid Then
                myLV.Add(AddResultItem(myFont, ""))
                Dim iAnkerTyp As String = iInputData.Ankertyp.ToString
                Dim iAnkerTypARR() As String = iAnkerTyp.Split("_")
                iAnkerTyp = TPA3.cDataBox.GetUebersetzung_Ankertyp(iAnkerTypARR(0)) & " " & TPA3.cDataBox.GetUebersetzung_enAnkertyp(iInputData.Ankertyp.ToString)
                myLV.Add(AddResultItem(myBiggerFont, My.Resources.cResultsDisplay_Ankertyp & ": ", iAnkerTyp))
                myLV.Item(myList.Items.Count - 1).ForeColor = GetAnkerTextColor()
                myLV.Add(AddResultItem(myBiggerFont, My.Resources.cResultsDisplay_GewaehlterAnker & ": ", iInputData.SelectedAnchorMarking))
                myLV.Item(myList.Items.Count - 1).ForeColor = GetAnkerTextColor()

                ' With no anchor selected, the call ends after the header rows. EndUpdate and the
                ' height update are repeated here because Exit Sub skips the end of the method,
                ' and the previous anchor image is cleared.
                If iInputData.SelectedAnchorMarking = "" Then
                    myList.EndUpdate()

                    myPictureBox.Image = Nothing

                    itemHeight = myList.GetItemRect(0).Size.Height
                    myList.Height = myList.Items.Count * itemHeight

                    Exit Sub
                End If

                myLV.Add(AddResultItem(myFont, ""))
                myLV.Add(AddResultItem(myBigBoldFont, My.Resources.cResultsDisplay_BewehrungTragfaehigkeit & ": "))
                myLV.Add(AddResultItem(myFont, ""))

                ' Skipped when no Bewehrung dataset exists. The section heading above is still
                ' shown, so the user sees an empty section.
                If Not iResults.dsSelAnchors_Bewehrung Is Nothing Then
                    ' The key column is the first column whose last name segment starts with
                    ' "Artikelbezeichnung". The table must have one, because an empty column name
                    ' would fail in the row lookup below.
                    Dim colKeyArtikelbezeichnung As String = GetFullColumnName(iResults.dsSelAnchors_Bewehrung.Tables("SelectedAnchors"), "Artikelbezeichnung", 0)
                    Dim selAnchorRow As DataRow = Nothing
                    Dim selAnchorRow_filtered As DataRow = Nothing
                    Dim keyValue As String = ""
                    For iRow As Integer = 0 To iResults.dsSelAnchors_Bewehrung.Tables("SelectedAnchors").Rows.Count - 1
                        selAnchorRow = iResults.dsSelAnchors_Bewehrung.Tables("SelectedAnchors").Rows(iRow)
                        keyValue = selAnchorRow(colKeyArtikelbezeichnung)
                        ' A row matches when its article text is a prefix of the marking or the
                        ' marking is a prefix of it, and the first match wins. Marking "AB 12"
                        ' matches rows "AB 12 X" and "AB" alike. A row with an empty article text
                        ' matches any marking.
                        If AnkerKey.StartsWith(keyValue) Or keyValue.StartsWith(AnkerKey) Then
                            selAnchorRow_filtered = selAnchorRow
                            Exit For
                        End If
                    Next
                    If Not selAnchorRow_filtered Is Nothing Then
                        Dim colStr As String = ""
                        Dim valStr As String = ""
                        For Each col As DataColumn In iResults.dsSelAnchors_Bewehrung.Tables("SelectedAnchors").Columns
                            colStr = col.ColumnName.ToString
                            valStr = selAnchorRow_filtered(col.ColumnName).ToString

                            ' Only the plain "Bestell-Nr" prefix is recognised in this section.
                            ' The value is always padded and appended to the suffix, with no
                            ' special case for "-" or a leading '.'.
                            If colStr.Length >= 10 AndAlso colStr.Substring(0, 10) = "Bestell-Nr" Then
                                valStr = colStr.Substring(12).Replace("#", ".") & valStr.PadLeft(5, "0")
                                colStr = "Bestell-Nr"
                            End If


                            ' Key, Bestell-Nr and Lastgruppe_t columns are not listed in this
                            ' section. A "-" value is shown without a unit; other values get the
                            ' unit derived from the last underscore segment of the column name.
                            If colStr.StartsWith("Artikelbezeichnung") _
                                Or colStr = "Bestell-Nr" _
                                Or colStr = "Lastgruppe_t" _
                                Then
                            ElseIf valStr = "-" Then
                                myLV.Add(AddResultItem(myFont, GetUebersetzung_AnkerStuff(colStr) & ":", valStr))
                            Else
                                myLV.Add(AddResultItem(myFont, GetUebersetzung_AnkerStuff(colStr) & ":", valStr & " " & GetEinheitString(colStr)))

                            End If
                        Next
                    End If
                End If

                myLV.Add(AddResultItem(myFont, ""))
                myLV.Add(AddResultItem(myBigBoldFont, My.Resources.cResultsDisplay_ankerdetails & ": "))
                myLV.Add(AddResultItem(myFont, ""))


                If Not iResults.dsSelAnchors_Ankerdetails Is Nothing Then
                    Dim colKeyArtikelbezeichnung As String = GetFullColumnName(iResults.dsSelAnchors_Ankerdetails.Tables("SelectedAnchors"), "Artikelbezeichnung", 0)
                    Dim selAnchorRow As DataRow = Nothing
                    Dim selAnchorRow_filtered As DataRow = Nothing
                    Dim keyValue As String = ""
                    For iRow As Integer = 0 To iResults.dsSelAnchors_Ankerdetails.Tables("SelectedAnchors").Rows.Count - 1
                        selAnchorRow = iResults.dsSelAnchors_Ankerdetails.Tables("SelectedAnchors").Rows(iRow)
                        keyValue = selAnchorRow(colKeyArtikelbezeichnung)
                        If AnkerKey.StartsWith(keyValue) Or keyValue.StartsWith(AnkerKey) Then
                            selAnchorRow_filtered = selAnchorRow
                            Exit For
                        End If
                    Next
                    If Not selAnchorRow_filtered Is Nothing Then
                        Dim colStr As String = ""
                        Dim valStr As String = ""
                        Dim colCount As Integer = iResults.dsSelAnchors_Ankerdetails.Tables("SelectedAnchors").Columns.Count
                        Dim col10 As String = ""
                        Dim col13 As String = ""
                        ' sw_once makes the Abmessungen heading appear once, just before the first
                        ' column that is not a key, Bestell-Nr or Lastgruppe_t column.
                        Dim sw_once As Boolean = False

                        For Each col As DataColumn In iResults.dsSelAnchors_Ankerdetails.Tables("SelectedAnchors").Columns
                            colStr = col.ColumnName.ToString
                            valStr = selAnchorRow_filtered(col.ColumnName).ToString

                            ' When the current name is shorter, col10 and col13 keep the previous
                            ' column's prefix, but the Length tests in the conditions below stop
                            ' those stale values from matching.
                            If colStr.Length >= 10 Then
                                col10 = colStr.Substring(0, 10)
                            End If
                            If colStr.Length >= 13 Then
                                col13 = colStr.Substring(0, 13)
                            End If

                            ' Same Bestell-Nr conversion as GetBestellNr, applied to each column
                            ' of the matched row. "-" is left as it is, a value with a leading '.'
                            ' gets the first segment of the suffix, and any other value is padded
                            ' to 5 characters and appended.
                            If colStr.Length >= 10 AndAlso col10 = "Bestell-Nr" Then
                                If valStr <> "-" AndAlso Not valStr.StartsWith(".") Then
                                    valStr = colStr.Substring(12).Replace("#", ".") & valStr.PadLeft(5, "0")
                                ElseIf valStr.StartsWith(".") Then
                                    Dim coverLayer As String = colStr.Substring(12).Replace("#", ".")
                                    coverLayer = coverLayer.Substring(0, coverLayer.IndexOf("."))
                                    valStr = coverLayer & valStr
                                End If
                                colStr = "Bestell-Nr"
                            ElseIf colStr.Length >= 13 AndAlso (col13 = "WB_Bestell-Nr" Or _
                                    col13 = "FV_Bestell-Nr" Or _
                                    col13 = "CH_Bestell-Nr" Or _
                                    col13 = "A4_Bestell-Nr" Or _
                                    col13 = "GE_Bestell-Nr" Or _
                                    col13 = "DP_Bestell-Nr") Then
                                If valStr <> "-" AndAlso Not valStr.StartsWith(".") Then
                                    valStr = colStr.Substring(15).Replace("#", ".") & valStr.PadLeft(5, "0")
                                ElseIf valStr.StartsWith(".") Then
                                    Dim coverLayer As String = colStr.Substring(15).Replace("#", ".")
                                    coverLayer = coverLayer.Substring(0, coverLayer.IndexOf("."))
                                    valStr = coverLayer & valStr
                                End If
                                colStr = "Bestell-Nr"
                            End If


                            ' Key, Bestell-Nr and Lastgruppe_t are listed at top level; all other
                            ' columns are indented under the Abmessungen heading. Unlike the
                            ' Bewehrung section, units are appended even to "-" values. A name
                            ' without a known unit suffix gets an empty unit, leaving a trailing
                            ' space.
                            If colStr.StartsWith("Artikelbezeichnung") _
                                Or colStr = "Bestell-Nr" _
                                Or colStr = "Lastgruppe_t" _
                                Then
                                myLV.Add(AddResultItem(myFont, GetUebersetzung_AnkerStuff(colStr) & ":", valStr & " " & GetEinheitString(colStr)))
                            Else
                                If Not sw_once Then
                                    myLV.Add(AddResultItem(myFont, My.Resources.cResultsDisplay_Abmessungen))
                                    sw_once = True
                                End If
                                myLV.Add(AddResultItem(myFont, "   " & GetUebersetzung_AnkerStuff(colStr) & ":", valStr & " " & GetEinheitString(colStr)))
                            End If
                        Next
                        myLV.Add(AddResultItem(myFont, ""))
                        myLV.Add(AddResultItem(myBigBoldFont, My.Resources.cResultsDisplay_Abbildung & ": "))
                        myLV.Add(AddResultItem(myFont, ""))
                        ' The image is looked up by the full Ankertyp enum name, so imgList keys
                        ' must match those names. The PictureBox keeps its previous image when the
                        ' details dataset is missing or no row matched.
                        myPictureBox.Image = imgList.Images(iInputData.Ankertyp.ToString)
                    End If
                End If
            Else
                myLV.Add(AddResultItem(myFont, My.Resources.cResultsDisplay_Message_KeineAktuellenDaten))
                myLV.Add(AddResultItem(myFont, My.Resources.cResultsDisplay_Message_BitteNeuBerechnen))
            End If
        End With

        myList.EndUpdate()
        ' Both the valid and the invalid branch add rows before reaching this point, so row 0
        ' exists for the height measurement.
        itemHeight = myList.GetItemRect(0).Size.Height
        myList.Height = myList.Items.Count * itemHeight

    End Sub

    ''' <summary>
    ''' Returns the localized unit when the last underscore-separated part of the name is one of
    ''' seven unit tokens, otherwise an empty string. "D1_mm" gives the translation of "mm", and
    ''' "Lastgruppe_t" gives that of "t". A name without '_' is tested as a whole.
    ''' </summary>
    Private Shared Function GetEinheitString(sKey As String) As String
        Dim einheit As String = ""
        Dim part() As String = sKey.Split("_")
        Dim einheitKey As String = part(part.GetLength(0) - 1)
        If einheitKey = "mm" Or _
                einheitKey = "cm" Or _
                einheitKey = "m" Or _
                einheitKey = "N/mm2" Or _
                einheitKey = "mm2/m" Or _
                einheitKey = "kN" Or _
                einheitKey = "t" Then
            einheit = GetUebersetzung_Einheiten(einheitKey)
        Else
            einheit = ""
        End If


        Return einheit
    End Function

    ''' <summary>
    ''' Puts the KeinAnkerMoeglich message into the error label and selects icon index 3.
    ''' cStringSplitter wraps the text by words at the label width, but only the number of resulting
    ''' lines is used. The height becomes (lines + 1) × font height, so 3 lines at 15 pixels give
    ''' 60, and the label text itself stays unwrapped.
    ''' </summary>
    Private Shared Sub GetInfo_NoAnchorSelected(ByRef errorPane As Label, _
                                                ByRef errorIconIndex As Integer)
        Dim errorText As String = My.Resources.cResultsDisplay_KeinAnkerMoeglich
        Dim myStrSplttr As New cStringSplitter
        Dim errorArry As List(Of String)
        ' The Graphics object from CreateGraphics is used only for measuring and is disposed by
        ' Using when the split is done.
        Using paneGraphics As Graphics = errorPane.CreateGraphics
            Dim stParams As New cStringSplitterParams(paneGraphics, _
                                                      errorText, _
                                                      errorPane.Width, _
                                                      errorPane.Font, _
                                                      cStringSplitterParams.enSplitMode.byWordReflow)
            errorArry = myStrSplttr.SplitLine(stParams)
        End Using

        errorPane.ClientSize = New Size(errorPane.Width, (errorArry.Count + 1) * errorPane.Font.GetHeight())
        errorPane.Text = errorText
        errorIconIndex = 3
    End Sub

    ''' <summary>
    ''' Writes the translated input errors into the label, one per line, and sets icon index 1. When
    ''' there are no errors, neither the label nor the index is touched.
    ''' </summary>
    Private Shared Sub GetInfo_Errors(ByRef errorPane As Label, _
                                      ByRef errorIconIndex As Integer)
        Dim myCalculation = frmMain.DataBox.Calculation
        If myCalculation.InputErrors.Count > 0 Then
            Dim errorArr As New List(Of String)
            Dim errorText As String = ""
            Dim checkRes As Boolean = False
            Dim iCount As Integer = myCalculation.InputErrors.Count - 1

            ' Duplicates are removed after translation, keeping first-seen order, so two error
            ' codes with the same text appear once. Texts A, B, A become A, B.
            For i As Integer = 0 To iCount
                errorText = cCalculationBase.GetUebersetzung_enInputError(myCalculation.InputErrors(i).ToString)
                If errorArr.Count > 0 Then
                    checkRes = False
                    For j As Integer = 0 To errorArr.Count - 1
                        If errorText.Equals(errorArr.Item(j)) Then
                            checkRes = True
                            Exit For
                        End If
                    Next
                    If Not checkRes Then
                        errorArr.Add(errorText)
                    End If
                Else
                    errorArr.Add(errorText)
                End If
            Next

            ' Height is (distinct entries + 1) × font height. Each entry counts as one line
            ' regardless of its length.
            errorPane.ClientSize = New Size(errorPane.Width, (errorArr.Count + 1) * errorPane.Font.GetHeight())
            Dim txt As String = ""
            Dim newLine As String = ""
            For Each item As String In errorArr
                ' The list has no duplicates, so IndexOf finds each item's own position and only
                ' the last item gets no trailing line break. A, B become "A" + vbNewLine + "B".
                newLine = If(errorArr.IndexOf(item) = errorArr.Count - 1, "", vbNewLine)
                txt &= item & newLine
            Next

            errorPane.Text = txt
            errorIconIndex = 1
        End If
        myCalculation = Nothing
    End Sub

    Public Shared Sub UpdateResults(ByRef myResultsPane As ListView, _
                                    myAnchorGraphics As PictureBox, _
                                    ByRef myErrorsPane As Label, _
                                    ByRef myErrorIconIndex As Integer)
        ' ErrorCode is reset before dispatch, so views without error checks (dataList, partsList)
        ' report none.
        Dim iBox As cDataBox = frmMain.DataBox
        _ErrorCode = enErrorCode.none
        Select Case ResultsViewMode
            Case enResultsViewMode.currentPosition
                ' A DetailsViewMode with no case under the active ResultsViewMode causes no
                ' update, for example alles or kein under currentPosition.
                Select Case DetailsViewMode
                    Case enDetailsViewMode.berechnungen
                        ' Input errors are checked first. When present, the results list is not
                        ' rebuilt and keeps whatever it showed before; the error pane and icon
                        ' index are written only on the error paths.
                        If iBox.Calculation.InputErrors.Count > 0 Then
                            GetInfo_Errors(myErrorsPane, myErrorIconIndex)
                            _ErrorCode = enErrorCode.inputError
                        ElseIf iBox.LocalPosition.Results.dsSelAnchors_Ankerdetails Is Nothing Then
                            GetInfo_NoAnchorSelected(myErrorsPane, myErrorIconIndex)
                            _ErrorCode = enErrorCode.noAnchorSelected
                            UpdateCalculation(myResultsPane)
                        Else
                            UpdateCalculation(myResultsPane)
                        End If
                    Case enDetailsViewMode.ankerdetails
                        If iBox.Calculation.InputErrors.Count > 0 Then
                            GetInfo_Errors(myErrorsPane, myErrorIconIndex)
                            _ErrorCode = enErrorCode.inputError
                        ElseIf iBox.LocalPosition.Results.dsSelAnchors_Ankerdetails Is Nothing Then
                            GetInfo_NoAnchorSelected(myErrorsPane, myErrorIconIndex)
                            _ErrorCode = enErrorCode.noAnchorSelected
                            ' UpdateAnchorDetails deals with the missing details dataset itself by
                            ' leaving that section empty.
                            UpdateAnchorDetails(myResultsPane, myAnchorGraphics)
                        Else
                            UpdateAnchorDetails(myResultsPane, myAnchorGraphics)
                        End If
                    ' The two vergleich modes only report errors here; on the normal path their
                    ' Else branches change nothing.
                    Case enDetailsViewMode.vergleich_ankerabmessungen
                        If iBox.Calculation.InputErrors.Count > 0 Then
                            GetInfo_Errors(myErrorsPane, myErrorIconIndex)
                            _ErrorCode = enErrorCode.inputError
                        ElseIf iBox.LocalPosition.Results.dsSelAnchors_Ankerdetails Is Nothing Then
                            GetInfo_NoAnchorSelected(myErrorsPane, myErrorIconIndex)
                            _ErrorCode = enErrorCode.noAnchorSelected
                        Else
                        End If
                    Case enDetailsViewMode.vergleich_bewehrung
                        If iBox.Calculation.InputErrors.Count > 0 Then
                            GetInfo_Errors(myErrorsPane, myErrorIconIndex)
                            _ErrorCode = enErrorCode.inputError
                        ElseIf iBox.LocalPosition.Results.dsSelAnchors_Ankerdetails Is Nothing Then
                            GetInfo_NoAnchorSelected(myErrorsPane, myErrorIconIndex)
                            _ErrorCode = enErrorCode.noAnchorSelected
                        Else
                        End If
                End Select

            ' dataList ignores input errors and the anchor datasets and only renders input data,
            ' so ErrorCode stays none.
            Case enResultsViewMode.dataList
                Select Case DetailsViewMode
                    Case enDetailsViewMode.datenliste_aktuellePosition
                        UpdateDataList_CurrPosition(myResultsPane)
                    Case enDetailsViewMode.datenliste_allePositionen
                        UpdateDataList_AllPositions(myResultsPane)
                End Select
            ' Both partsList cases are empty, so the list is left unchanged and ErrorCode stays
            ' none.
            Case enResultsViewMode.partsList
                Select Case DetailsViewMode
                    Case enDetailsViewMode.stueckliste_artikel
                    Case enDetailsViewMode.steuckliste_positionen
                End Select
        End Select

        iBox = Nothing
    End Sub

    ''' <summary>
    ''' Replaces the DataGridView header texts with localized labels and units. The grid's
    ''' DataSource must be a DataSet containing the table for the current view. Grid column i is
    ''' matched to table column i, so the column order of grid and table must agree.
    ''' </summary>
    Public Shared Sub SetColumnHeaders(ByRef dgv As DataGridView)
        Select Case ResultsViewMode
            Case enResultsViewMode.currentPosition
                Dim str As String = ""
                Dim strArr As String = ""
                Dim einheit As String = ""
                Dim mesName As String = ""
                Dim col13 As String = ""
                For i As Integer = 0 To dgv.ColumnCount - 1
                    str = DirectCast(dgv.DataSource, DataSet).Tables("SelectedAnchors").Columns(i).ColumnName.ToString.Trim
                    If str.Length >= 10 Then
                        mesName = str.Substring(0, 10)
                    End If
                    If str.Length >= 13 Then
                        col13 = str.Substring(0, 13)
                    End If
                    ' Plain Bestell-Nr columns: the header is the localized "Bestell-Nr" label
                    ' plus the converted suffix, so "Bestell-Nr__47#" gives the label followed by
                    ' " 47.". Cell values other than "-" are zero-padded to 5 characters in the
                    ' grid itself.
                    If str.Length >= 10 AndAlso mesName = "Bestell-Nr" Then
                        strArr = str.Substring(12).Replace("#", ".")
                        str = "Bestell-Nr"
                        dgv.Columns(i).HeaderText = GetUebersetzung_AnkerStuff(str) & " " & strArr
                        For Each row As DataGridViewRow In dgv.Rows
                            If row.Cells(i).Value <> "-" Then
                                row.Cells(i).Value = row.Cells(i).Value.ToString.PadLeft(5, "0")
                            End If
                        Next
                    ElseIf str.Length >= 13 AndAlso (col13 = "WB_Bestell-Nr" Or _
                                col13 = "FV_Bestell-Nr" Or _
                                col13 = "CH_Bestell-Nr" Or _
                                col13 = "A4_Bestell-Nr" Or _
                                col13 = "GE_Bestell-Nr" Or _
                                col13 = "DP_Bestell-Nr") Then
                        strArr = str.Substring(15).Replace("#", ".")
                        ' For prefixed forms, the 13-character prefix is the resource lookup name,
                        ' so "WB_Bestell-Nr" resolves through the key
                        ' "cResultsDisplay_WB_Bestell_Nr".
                        str = str.Substring(0, 13)
                        dgv.Columns(i).HeaderText = GetUebersetzung_AnkerStuff(str) & " " & strArr

                        For Each row As DataGridViewRow In dgv.Rows
                            If row.Cells(i).Value.ToString <> "-" Then
                                row.Cells(i).Value = row.Cells(i).Value.ToString.PadLeft(5, "0")
                            End If
                        Next
                    Else
                        ' Other columns get the unit in brackets when their name ends in a known
                        ' unit token, so "D_mm" gives the label plus " [" + unit + "]".
                        einheit = GetEinheitString(str)

                        If einheit <> "" Then
                            dgv.Columns(i).HeaderText = GetUebersetzung_AnkerStuff(str).Trim & " [" & einheit & "]"
                        Else
                            dgv.Columns(i).HeaderText = GetUebersetzung_AnkerStuff(str).Trim
                        End If
                        ' Two passes of replacing double spaces collapse runs of up to four spaces
                        ' to one. Four spaces become two after the first pass and one after the
                        ' second; five would still leave two.
                        dgv.Columns(i).HeaderText = dgv.Columns(i).HeaderText.Replace("  ", " ").Replace("  ", " ")
                    End If

                Next
            Case enResultsViewMode.partsList
                Dim str As String = ""
                Dim strArr As String = ""
                Dim einheit As String = ""
                For i As Integer = 0 To dgv.ColumnCount - 1
                    ' The table is chosen by DetailsViewMode. For any other mode, str keeps its
                    ' previous value and the header is computed from that.
                    If DetailsViewMode = enDetailsViewMode.stueckliste_artikel Then
                        str = DirectCast(dgv.DataSource, DataSet).Tables("Stueckliste_Artikel").Columns(i).ColumnName.ToString.Trim
                    ElseIf DetailsViewMode = enDetailsViewMode.steuckliste_positionen Then
                        str = DirectCast(dgv.DataSource, DataSet).Tables("Stueckliste_Positionen").Columns(i).ColumnName.ToString.Trim
                    End If
                    einheit = GetEinheitString(str)

                    If einheit <> "" Then
                        dgv.Columns(i).HeaderText = GetUebersetzung_AnkerStuff(str).Trim & " [" & einheit & "]"
                    Else
                        dgv.Columns(i).HeaderText = GetUebersetzung_AnkerStuff(str).Trim
                    End If
                    dgv.Columns(i).HeaderText = dgv.Columns(i).HeaderText.Replace("  ", " ").Replace("  ", " ")

                Next

            ' No headers are set for dataList; UpdateResults renders that mode into a ListView.
            Case enResultsViewMode.dataList
        End Select
    End Sub

    ''' <summary>
    ''' Rebuilds the list for the local position only and resizes it. UpdateDataList always adds
    ''' rows, so row 0 exists for the height measurement.
    ''' </summary>
    Public Shared Sub UpdateDataList_CurrPosition(ByRef myList As ListView)
        myList.Items.Clear()
        ' ''''''''''''''''''''''''''''''''''''''
        Dim iPos As cDataElement = frmMain.DataBox.LocalPosition

        ' ''''''''''''''''''''''''''''''''''''''
        UpdateDataList(myList, iPos)

        Dim itemHeight As Single = myList.GetItemRect(0).Size.Height
        myList.Height = myList.Items.Count * itemHeight

    End Sub

    ''' <summary>
    ''' Lists every position reachable from RootComponent, one block after another, then resizes the
    ''' list to the total.
    ''' </summary>
    Public Shared Sub UpdateDataList_AllPositions(ByRef myList As ListView)
        myList.Items.Clear()
        ' ''''''''''''''''''''''''''''''''''''''
        CreateDataListForMultiplePositions(myList, frmMain.DataBox.RootComponent)
        Dim itemHeight As Single = myList.GetItemRect(0).Size.Height
        myList.Height = myList.Items.Count * itemHeight

    End Sub

    ''' <summary>
    ''' Depth-first walk: a component's own positions are listed before its subcomponents, and each
    ''' subcomponent is fully processed before the next sibling. A root with P1, P2 and subcomponent
    ''' S holding P3 gives P1, P2, P3. Each UpdateDataList call appends, so the list must be cleared
    ''' beforehand.
    ''' </summary>
    Private Shared Sub CreateDataListForMultiplePositions(ByRef myList As ListView, ByRef c As cDataComponent)

        For Each pos As cDataElement In c.PositionsList
            UpdateDataList(myList, pos)
        Next

        For Each subComponent As cDataComponent In c.ComponentsList
            CreateDataListForMultiplePositions(myList, subComponent)
        Next
    End Sub

    ''' <summary>
    ''' Appends one position's input data without clearing the list. It covers name, Verwendung and
    ''' ElementTyp, element-specific geometry, weights and loads, load-case groups, anchor layout,
    ''' GehaengeTyp and anchor selection. Geometry values use 0 decimals. The BeginUpdate/EndUpdate
    ''' pair is per call, so the all-positions listing repaints once per position.
    ''' </summary>
    Private Shared Sub UpdateDataList(ByRef myList As ListView, myPosition As cDataElement)

        myList.BeginUpdate()

        Dim iPos As cDataElement = myPosition
        Dim iInputData As cInputData = iPos.InputData
        Dim iResults As cResults = iPos.Results

        Dim myCalculation = frmMain.DataBox.Calculation
        Dim myFont As Font = myList.Font
        Dim mySmallerFont As New Font(myFont.FontFamily, 6, FontStyle.Regular)
        Dim myBiggerFont As New Font(myFont.FontFamily, 10, FontStyle.Bold)
        Dim myBigBoldFont As New Font(myFont.FontFamily, myFont.Size, FontStyle.Bold)

        Dim myLV As ListView.ListViewItemCollection = myList.Items

        ' Point and line loads further down are read from the object returned by
        ' GetCurrentGeometry for every element type except Wand_Sandwich.
        Dim iGeom_PlatteStd As cGeometrie_PlatteStandard = iInputData.GetCurrentGeometry


        myLV.Add(AddResultItem(myFont, ""))
        ' Position name as a highlighted heading, coloured like the anchor rows in the results
        ' views.
        myLV.Add(AddResultItem(myBiggerFont, iInputData.Allgemein.Name))
        myLV.Item(myList.Items.Count - 1).ForeColor = GetAnkerTextColor()

        myLV.Add(AddResultItem(myFont, ""))
        ' This row always shows the fixed text "Germany", not a value from the input data.
        myLV.Add(AddResultItem(myFont, My.Resources.frmInput_lblCalcNorm & ": ", "Germany"))

        myLV.Add(AddResultItem(myFont, ""))
        myLV.Add(AddResultItem(myFont, My.Resources.frmAuswahlAllgemein_lblVerwendung & ": ", cDataBox.GetUebersetzung_enAnkerVerwendung(iInputData.AnkerVerwendung.ToString)))

        myLV.Add(AddResultItem(myFont, My.Resources.frmAuswahlAllgemein_lblHebendesElement & ": ", cDataBox.GetUebersetzung_enHebendesElement(iInputData.HebendesElement.ToString)))
        myLV.Add(AddResultItem(myFont, My.Resources.frmAuswahlAllgemein_lblElementTyp & ": ", cDataBox.GetUebersetzung_enElementTyp(iInputData.ElementTyp.ToString)))
        myLV.Add(AddResultItem(myFont, ""))

        Select Case iInputData.ElementTyp
            Case cInputData.enElementTyp.Platte_Standard
                Dim myGeom As cGeometrie_PlatteStandard = iInputData.Geom_PlatteStd
                myLV.Add(AddResultItem(myFont, My.Resources.frmGeometrie_lblLaenge & ": ", myGeom.BauteilLaenge, 0))
                myLV.Add(AddResultItem(myFont, My.Resources.frmGeometrie_lblBreite & ": ", myGeom.BauteilBreite, 0))
                myLV.Add(AddResultItem(myFont, My.Resources.frmGeometrie_lblDicke & ": ", myGeom.BauteilDicke, 0))

                If myGeom.Aussparungen.Count > 0 Then
                    Dim aussparung As cOpening = Nothing
                    For i As Integer = 0 To myGeom.Aussparungen.Count - 1
                        aussparung = myGeom.Aussparungen.Item(i)
                        myLV.Add(AddResultItem(myFont, My.Resources.frmGeometrie_Aussparung & " " & aussparung.Num.ToString & ": "))
                        myLV.Add(AddResultItem(myFont, "  " & My.Resources.frmGeometrie_dgvAussparungen_colLaenge & " [cm]: ", aussparung.Laenge, 0))
                        myLV.Add(AddResultItem(myFont, "  " & My.Resources.frmGeometrie_dgvAussparungen_colBreite & " [cm]: ", aussparung.Breite, 0))
                        myLV.Add(AddResultItem(myFont, "  " & My.Resources.frmGeometrie_dgvAussparungen_colDX & " [cm]: ", aussparung.dX, 0))
                        myLV.Add(AddResultItem(myFont, "  " & My.Resources.frmGeometrie_dgvAussparungen_colDY & " [cm]: ", aussparung.dY, 0))
                    Next
                End If
            Case cInputData.enElementTyp.Platte_Pi
                Dim myGeom As cGeometrie_PlattePi = iInputData.Geom_PlattePi
                myLV.Add(AddResultItem(myFont, My.Resources.frmGeometrie_lblLaenge & ": ", myGeom.BauteilLaenge, 0))
                myLV.Add(AddResultItem(myFont, My.Resources.frmGeometrie_lblBreite & ": ", myGeom.BauteilBreite, 0))
                myLV.Add(AddResultItem(myFont, My.Resources.frmGeometrie_lblDicke_1 & ": ", myGeom.PlattenDicke, 0))
                myLV.Add(AddResultItem(myFont, My.Resources.frmGeometrie_lblDicke_2 & ": ", myGeom.RippenGeometrie_Y.RippenHoehe, 0))
                myLV.Add(AddResultItem(myFont, My.Resources.frmGeometrie_lblBreite_1 & ": ", myGeom.RippenGeometrie_Y.RippenBreiteOben, 0))
                myLV.Add(AddResultItem(myFont, My.Resources.frmGeometrie_lblBreite_2 & ": ", myGeom.RippenGeometrie_Y.RippenBreiteUnten, 0))
                ' The rib axis value is computed by the rib geometry from a component dimension.
                ' The Kassettendecke case passes BauteilBreite for the Y ribs and BauteilLaenge
                ' for the X ribs.
                myLV.Add(AddResultItem(myFont, My.Resources.frmGeometrie_lblAchse & ": ", myGeom.RippenGeometrie_Y.Achse(myGeom.BauteilBreite), 0))
            Case cInputData.enElementTyp.Platte_Kassettendecke
                Dim myGeom As cGeometrie_PlatteKasettendecke = iInputData.Geom_PlatteKasettendecke
                myLV.Add(AddResultItem(myFont, My.Resources.frmGeometrie_lblLaenge & ": ", myGeom.BauteilLaenge, 0))
                myLV.Add(AddResultItem(myFont, My.Resources.frmGeometrie_lblBreite & ": ", myGeom.BauteilBreite, 0))
                myLV.Add(AddResultItem(myFont, My.Resources.frmGeometrie_lblDicke_1 & ": ", myGeom.PlattenDicke, 0))
                myLV.Add(AddResultItem(myFont, "Y - " & My.Resources.frmGeometrie_lblDicke_2 & ": ", myGeom.RippenGeometrie_Y.RippenHoehe, 0))
                myLV.Add(AddResultItem(myFont, "Y - " & My.Resources.frmGeometrie_lblBreite_1 & ": ", myGeom.RippenGeometrie_Y.RippenBreiteOben, 0))
                myLV.Add(AddResultItem(myFont, "Y - " & My.Resources.frmGeometrie_lblBreite_2 & ": ", myGeom.RippenGeometrie_Y.RippenBreiteUnten, 0))
                myLV.Add(AddResultItem(myFont, My.Resources.frmGeometrie_lblAchse_1 & ": ", myGeom.RippenGeometrie_Y.Achse(myGeom.BauteilBreite), 0))

                myLV.Add(AddResultItem(myFont, "X - " & My.Resources.frmGeometrie_lblDicke_2 & ": ", myGeom.RippenGeometrie_X.RippenHoehe, 0))
                myLV.Add(AddResultItem(myFont, "X - " & My.Resources.frmGeometrie_lblBreite_1 & ": ", myGeom.RippenGeometrie_X.RippenBreiteOben, 0))
                myLV.Add(AddResultItem(myFont, "X - " & My.Resources.frmGeometrie_lblBreite_2 & ": ", myGeom.RippenGeometrie_X.RippenBreiteUnten, 0))
                myLV.Add(AddResultItem(myFont, My.Resources.frmGeometrie_lblAchse_2 & ": ", myGeom.RippenGeometrie_X.Achse(myGeom.BauteilLaenge), 0))

            Case cInputData.enElementTyp.Wand_Standard
                Dim myGeom As cGeometrie_WandStandard = iInputData.Geom_WandStd
                myLV.Add(AddResultItem(myFont, My.Resources.frmGeometrie_lblLaenge & ": ", myGeom.Wand.BauteilLaenge, 0))
                ' Labels and properties are paired per element type: Wand_Standard shows
                ' BauteilBreite under the Hoehe label, Stuetze shows BauteilDicke under Hoehe, and
                ' Balken_Doppel_T_Traeger shows BauteilDicke under Breite.
                myLV.Add(AddResultItem(myFont, My.Resources.frmGeometrie_lblHoehe & ": ", myGeom.Wand.BauteilBreite, 0))
                myLV.Add(AddResultItem(myFont, My.Resources.frmGeometrie_lblDicke & ": ", myGeom.Wand.BauteilDicke, 0))

                If myGeom.Wand.Aussparungen.Count > 0 Then
                    Dim aussparung As cOpening = Nothing
                    For i As Integer = 0 To myGeom.Wand.Aussparungen.Count - 1
                        aussparung = myGeom.Wand.Aussparungen.Item(i)
                        myLV.Add(AddResultItem(myFont, My.Resources.frmGeometrie_Aussparung & " " & aussparung.Num.ToString & ": "))
                        myLV.Add(AddResultItem(myFont, "  " & My.Resources.frmGeometrie_dgvAussparungen_colLaenge & " [cm]: ", aussparung.Laenge, 0))
                        myLV.Add(AddResultItem(myFont, "  " & My.Resources.frmGeometrie_dgvAussparungen_colBreite & " [cm]: ", aussparung.Breite, 0))
                        myLV.Add(AddResultItem(myFont, "  " & My.Resources.frmGeometrie_dgvAussparungen_colDX & " [cm]: ", aussparung.dX, 0))
                        myLV.Add(AddResultItem(myFont, "  " & My.Resources.frmGeometrie_dgvAussparungen_colDY & " [cm]: ", aussparung.dY, 0))
                    Next
                End If
            '''''''''''''''''''''''''''''''''''''''''''
            Case cInputData.enElementTyp.Wand_Sandwich
                Dim myGeom As cGeometrie_WandSandwich = iInputData.Geom_WandSandwich

                Dim myWandschicht As cWall = Nothing
                ' Each layer gets its dimensions, NullOffset_X/Y and Aussparungen. The layer
                ' heading is numbered from 1 by list position, not by the layer's Num.
                For iRow As Integer = 0 To myGeom.WandSchichten.Count - 1
                    myWandschicht = myGeom.WandSchichten.Item(iRow)
                    myLV.Add(AddResultItem(myFont, My.Resources.frmGeometrie_Wandschicht & " " & (iRow + 1).ToString & ": "))
                    myLV.Add(AddResultItem(myFont, My.Resources.frmGeometrie_lblLaenge & ": ", myWandschicht.BauteilLaenge, 0))
                    myLV.Add(AddResultItem(myFont, My.Resources.frmGeometrie_lblHoehe & ": ", myWandschicht.BauteilBreite, 0))
                    myLV.Add(AddResultItem(myFont, My.Resources.frmGeometrie_lblDicke & ": ", myWandschicht.BauteilDicke, 0))
                    myLV.Add(AddResultItem(myFont, My.Resources.frmGeometrie_dgvWandSchichten_colDX & " [cm]: ", myWandschicht.NullOffset_X, 0))
                    myLV.Add(AddResultItem(myFont, My.Resources.frmGeometrie_dgvWandSchichten_colDY & " [cm]: ", myWandschicht.NullOffset_Y, 0))

                    If myWandschicht.Aussparungen.Count > 0 Then
                        Dim aussparung As cOpening = Nothing
                        For i As Integer = 0 To myWandschicht.Aussparungen.Count - 1
                            aussparung = myWandschicht.Aussparungen.Item(i)
                            myLV.Add(AddResultItem(myFont, My.Resources.frmGeometrie_Aussparung & " " & aussparung.Num.ToString & ": "))
                            myLV.Add(AddResultItem(myFont, "  " & My.Resources.frmGeometrie_dgvAussparungen_colLaenge & " [cm]: ", aussparung.Laenge, 0))
                            myLV.Add(AddResultItem(myFont, "  " & My.Resources.frmGeometrie_dgvAussparungen_colBreite & " [cm]: ", aussparung.Breite, 0))
                            myLV.Add(AddResultItem(myFont, "  " & My.Resources.frmGeometrie_dgvAussparungen_colDX & " [cm]: ", aussparung.dX, 0))
                            myLV.Add(AddResultItem(myFont, "  " & My.Resources.frmGeometrie_dgvAussparungen_colDY & " [cm]: ", aussparung.dY, 0))
                        Next
                    End If
                Next
            '''''''''''''''''''''''''''''''''''''''''''
            Case cInputData.enElementTyp.Balken_Rechteck
                Dim myGeom As cGeometrie_BalkenRechteck = iInputData.Geom_BalkenRechteck
                myLV.Add(AddResultItem(myFont, My.Resources.frmGeometrie_lblLaenge & ": ", myGeom.BauteilLaenge, 0))
                myLV.Add(AddResultItem(myFont, My.Resources.frmGeometrie_lblBreite & ": ", myGeom.BauteilBreite, 0))
                myLV.Add(AddResultItem(myFont, My.Resources.frmGeometrie_lblDicke & ": ", myGeom.BauteilDicke, 0))

            Case cInputData.enElementTyp.Balken_Doppel_T_Traeger
                Dim myGeom As cGeometrie_BalkenDoppelTtraeger = iInputData.Geom_BalkenDoppelTtraeger
                myLV.Add(AddResultItem(myFont, My.Resources.frmGeometrie_lblLaenge & ": ", myGeom.BauteilLaenge, 0))
                myLV.Add(AddResultItem(myFont, My.Resources.frmGeometrie_lblBreite & ": ", myGeom.BauteilDicke, 0))
                myLV.Add(AddResultItem(myFont, My.Resources.frmGeometrie_lblBreiteOben & ": ", myGeom.BreiteOben, 0))
                myLV.Add(AddResultItem(myFont, My.Resources.frmGeometrie_lblBreiteMitte & ": ", myGeom.BreiteMitte, 0))
                myLV.Add(AddResultItem(myFont, My.Resources.frmGeometrie_lblBreiteUnten & ": ", myGeom.BreiteUnten, 0))
                myLV.Add(AddResultItem(myFont, My.Resources.frmGeometrie_lblHoeheGurtOben & ": ", myGeom.HoeheGurtOben, 0))
                myLV.Add(AddResultItem(myFont, My.Resources.frmGeometrie_lblHoeheGurtUnten & ": ", myGeom.HoeheGurtUnten, 0))
                myLV.Add(AddResultItem(myFont, My.Resources.frmGeometrie_lblHoeheSchreageOben & ": ", myGeom.HoeheSchraegeOben, 0))
                myLV.Add(AddResultItem(myFont, My.Resources.frmGeometrie_lblHoeheSchreageUnten & ": ", myGeom.HoeheSchraegeUnten, 0))

            Case cInputData.enElementTyp.Balken_Binder
                Dim myGeom As cGeometrie_BalkenBinder = iInputData.Geom_BalkenBinder
                myLV.Add(AddResultItem(myFont, My.Resources.frmGeometrie_lblLaenge & ": ", myGeom.BauteilLaenge, 0))
                myLV.Add(AddResultItem(myFont, My.Resources.frmGeometrie_lblBinderHoeheStart & ": ", myGeom.BinderHoeheStart, 0))
                myLV.Add(AddResultItem(myFont, My.Resources.frmGeometrie_lblBinderHoeheMitte & ": ", myGeom.BinderHoeheMitte, 0))
                myLV.Add(AddResultItem(myFont, My.Resources.frmGeometrie_lblBinderHoeheEnde & ": ", myGeom.BinderHoeheEnde, 0))
                myLV.Add(AddResultItem(myFont, My.Resources.frmGeometrie_lblKnickAchse & ": ", myGeom.KnickAchse, 0))

                myLV.Add(AddResultItem(myFont, My.Resources.frmGeometrie_lblBreiteOben & ": ", myGeom.BreiteOben, 0))
                myLV.Add(AddResultItem(myFont, My.Resources.frmGeometrie_lblBreiteMitte & ": ", myGeom.BreiteMitte, 0))
                myLV.Add(AddResultItem(myFont, My.Resources.frmGeometrie_lblBreiteUnten & ": ", myGeom.BreiteUnten, 0))
                myLV.Add(AddResultItem(myFont, My.Resources.frmGeometrie_lblHoeheGurtOben & ": ", myGeom.HoeheGurtOben, 0))
                myLV.Add(AddResultItem(myFont, My.Resources.frmGeometrie_lblHoeheGurtUnten & ": ", myGeom.HoeheGurtUnten, 0))
                myLV.Add(AddResultItem(myFont, My.Resources.frmGeometrie_lblHoeheSchreageOben & ": ", myGeom.HoeheSchraegeOben, 0))
                myLV.Add(AddResultItem(myFont, My.Resources.frmGeometrie_lblHoeheSchreageUnten & ": ", myGeom.HoeheSchraegeUnten, 0))

            Case cInputData.enElementTyp.Stuetze
                Dim myGeom As cGeometrie_Stuetze = iInputData.Geom_Stuetze
                myLV.Add(AddResultItem(myFont, My.Resources.frmGeometrie_lblLaenge & ": ", myGeom.BauteilLaenge, 0))
                myLV.Add(AddResultItem(myFont, My.Resources.frmGeometrie_lblBreite & ": ", myGeom.BauteilBreite, 0))
                myLV.Add(AddResultItem(myFont, My.Resources.frmGeometrie_lblHoehe & ": ", myGeom.BauteilDicke, 0))

            Case cInputData.enElementTyp.Rohr
                Dim myGeom As cGeometrie_Rohr = iInputData.Geom_Rohr
                myLV.Add(AddResultItem(myFont, My.Resources.frmGeometrie_lblDurchmesserAussen & ": ", myGeom.DurchmesserAussen, 0))
                myLV.Add(AddResultItem(myFont, My.Resources.frmGeometrie_lblDurchmesserInnen & ": ", myGeom.DurchmesserInnen, 0))
                myLV.Add(AddResultItem(myFont, My.Resources.frmGeometrie_lblLaenge & ": ", myGeom.BauteilLaenge, 0))

            Case cInputData.enElementTyp.SchachtKasten_Rund
                Dim myGeom As cGeometrie_SchachtRund = iInputData.Geom_SchachtRund
                myLV.Add(AddResultItem(myFont, My.Resources.frmGeometrie_lblDurchmesserAussen & ": ", myGeom.DurchmesserAussen, 0))
                myLV.Add(AddResultItem(myFont, My.Resources.frmGeometrie_lblDurchmesserInnen & ": ", myGeom.DurchmesserInnen, 0))
                myLV.Add(AddResultItem(myFont, My.Resources.frmGeometrie_lblHoehe & ": ", myGeom.BauteilDicke, 0))
                myLV.Add(AddResultItem(myFont, My.Resources.frmGeometrie_lblDeckelModus & ": ", cDataBox.GetUebersetzung_enDeckelModus(myGeom.DeckelModus.ToString)))
                ' The DeckelDicke row appears only when DeckelModus is not Kein.
                If myGeom.DeckelModus <> cInputData.enDeckelModus.Kein Then
                    myLV.Add(AddResultItem(myFont, My.Resources.frmGeometrie_lblDeckelDicke & ": ", myGeom.DeckelDicke, 0))
                End If

            Case cInputData.enElementTyp.SchachtKasten_Rechteckig
                Dim myGeom As cGeometrie_SchachtRechteckig = iInputData.Geom_SchachtRechteckig
                myLV.Add(AddResultItem(myFont, My.Resources.frmGeometrie_lblLaenge & ": ", myGeom.BauteilLaenge, 0))
                myLV.Add(AddResultItem(myFont, My.Resources.frmGeometrie_lblBreite & ": ", myGeom.BauteilBreite, 0))
                myLV.Add(AddResultItem(myFont, My.Resources.frmGeometrie_lblHoehe & ": ", myGeom.BauteilDicke, 0))
                myLV.Add(AddResultItem(myFont, My.Resources.frmGeometrie_lblWandDicke & ": ", myGeom.WandDicke, 0))
                myLV.Add(AddResultItem(myFont, My.Resources.frmGeometrie_lblDeckelModus & ": ", cDataBox.GetUebersetzung_enDeckelModus(myGeom.DeckelModus.ToString)))
                If myGeom.DeckelModus <> cInputData.enDeckelModus.Kein Then
                    myLV.Add(AddResultItem(myFont, My.Resources.frmGeometrie_lblDeckelDicke & ": ", myGeom.DeckelDicke, 0))
                End If
        End Select

        ''''''''''''''''''''''''

        ' '''''''''''''''''''''
        myLV.Add(AddResultItem(myFont, ""))

        ' Wand_Sandwich shows a SpezGewicht and point loads per layer; all other types show one
        ' SpezGewicht and the point loads of the current geometry. SpezGewicht and Belastung go
        ' through the text overload, so they appear with default number formatting.
        If Not iInputData.ElementTyp = cInputData.enElementTyp.Wand_Sandwich Then
            myLV.Add(AddResultItem(myFont, My.Resources.frmGewicht_lblSpezGewicht & ": ", iInputData.SpezGewicht))

            If iGeom_PlatteStd.Punktlasten.Count > 0 Then
                Dim Punktlast As cPointLoad = Nothing
                For i As Integer = 0 To iGeom_PlatteStd.Punktlasten.Count - 1
                    Punktlast = iGeom_PlatteStd.Punktlasten.Item(i)
                    myLV.Add(AddResultItem(myFont, My.Resources.frmGewicht_Punktlast & " " & Punktlast.Num.ToString & ": "))
                    myLV.Add(AddResultItem(myFont, "  " & My.Resources.frmGewicht_dgvPointLoads_colBelastung & " [kN]: ", Punktlast.Belastung))
                    myLV.Add(AddResultItem(myFont, "  " & My.Resources.frmGewicht_dgvPointLoads_colDX & " [cm]: ", Punktlast.dX, 0))
                    myLV.Add(AddResultItem(myFont, "  " & My.Resources.frmGewicht_dgvPointLoads_colDY & " [cm]: ", Punktlast.dY, 0))
                Next
            End If
        Else
            Dim iGeom_WandSandwich As cGeometrie_WandSandwich = iInputData.Geom_WandSandwich
            Dim myWandschicht As cWall = Nothing
            For iRow As Integer = 0 To iGeom_WandSandwich.WandSchichten.Count - 1
                myWandschicht = iGeom_WandSandwich.WandSchichten.Item(iRow)
                myLV.Add(AddResultItem(myFont, My.Resources.frmGewicht_Wandschicht & " " & (iRow + 1).ToString & ": "))
                Dim wandschichtSG As Single = iGeom_WandSandwich.WandSchichten.Item(iRow).SpezGewicht

                ' Layer weights below 0.01, including negative ones, are shown as 0, so 0.004
                ' appears as "0".
                If wandschichtSG < 0.01 Then
                    wandschichtSG = 0
                End If
                ' This label uses the layer's Num, while the heading above uses its list position.
                myLV.Add(AddResultItem(myFont, My.Resources.frmGewicht_lblSpezGewicht & " " & iGeom_WandSandwich.WandSchichten.Item(iRow).Num.ToString & ": ", wandschichtSG))

                If myWandschicht.Punktlasten.Count > 0 Then
                    Dim myPunktlast As cPointLoad = Nothing
                    For i As Integer = 0 To myWandschicht.Punktlasten.Count - 1
                        myPunktlast = myWandschicht.Punktlasten.Item(i)
                        myLV.Add(AddResultItem(myFont, My.Resources.frmGewicht_Punktlast & " " & myPunktlast.Num.ToString & ": "))
                        myLV.Add(AddResultItem(myFont, "  " & My.Resources.frmGewicht_dgvPointLoads_colBelastung & " [kN]: ", myPunktlast.Belastung))
                        myLV.Add(AddResultItem(myFont, "  " & My.Resources.frmGewicht_dgvPointLoads_colDX & " [cm]: ", myPunktlast.dX, 0))
                        myLV.Add(AddResultItem(myFont, "  " & My.Resources.frmGewicht_dgvPointLoads_colDY & " [cm]: ", myPunktlast.dY, 0))
                    Next
                End If
            Next
        End If

        ' Line loads are listed only for the three Platte types.
        If iInputData.ElementTyp = cInputData.enElementTyp.Platte_Standard Or _
            iInputData.ElementTyp = cInputData.enElementTyp.Platte_Pi Or _
            iInputData.ElementTyp = cInputData.enElementTyp.Platte_Kassettendecke Then
            If iGeom_PlatteStd.Linienlasten.Count > 0 Then
                Dim myLinearLoad As cLinearLoad = Nothing
                For i As Integer = 0 To iGeom_PlatteStd.Linienlasten.Count - 1
                    myLinearLoad = iGeom_PlatteStd.Linienlasten.Item(i)
                    myLV.Add(AddResultItem(myFont, My.Resources.frmGewicht_Linienlast & " " & myLinearLoad.Num.ToString & ": "))
                    myLV.Add(AddResultItem(myFont, "  " & My.Resources.frmGewicht_dgvLinearLoads_colBelastung & " [kN]: ", myLinearLoad.Belastung))
                    myLV.Add(AddResultItem(myFont, "  " & My.Resources.frmGewicht_dgvLinearLoads_colDXstart & " [cm]: ", myLinearLoad.StartPt_dX, 0))
                    myLV.Add(AddResultItem(myFont, "  " & My.Resources.frmGewicht_dgvLinearLoads_colDYstart & " [cm]: ", myLinearLoad.StartPt_dY, 0))
                    myLV.Add(AddResultItem(myFont, "  " & My.Resources.frmGewicht_dgvLinearLoads_colDXend & " [cm]: ", myLinearLoad.EndPt_dX, 0))
                    myLV.Add(AddResultItem(myFont, "  " & My.Resources.frmGewicht_dgvLinearLoads_colDYend & " [cm]: ", myLinearLoad.EndPt_dY, 0))
                Next
            End If
        End If

        ''''''''''''''''''''''''''''''''''''
        myLV.Add(AddResultItem(myFont, ""))
        myLV.Add(AddResultItem(myFont, My.Resources.frmLastfall_Lastfallgruppe_Fertigteilwerk & ": ", _
                               cDataBox.GetUebersetzung_Bool(iInputData.LastfallGruppe_Werk.ToString)))
        ' Details for a LastfallGruppe are shown only when its flag is set. The Werk group lists
        ' Betonklasse_Werk under both of its headings.
        If iInputData.LastfallGruppe_Werk Then
            myLV.Add(AddResultItem(myFont, My.Resources.frmLastfall_lblAufhebenAusSchalung & ": "))
            myLV.Add(AddResultItem(myFont, "  " & My.Resources.frmLastfall_lblBetonWerkSchalung & " [N/mm²]: ", iInputData.Betonklasse_Werk))
            myLV.Add(AddResultItem(myFont, "  " & My.Resources.frmLastfall_lblSchalungshaftung & ": ", cDataBox.GetUebersetzung_enSchalungshaftung(iInputData.Schalungshaftung.ToString)))

            myLV.Add(AddResultItem(myFont, My.Resources.frmLastfall_lblTransportImFertigteilwerk & ": "))
            myLV.Add(AddResultItem(myFont, "  " & My.Resources.frmLastfall_lblBetonWerkSchalung & " [N/mm²]: ", iInputData.Betonklasse_Werk))
            myLV.Add(AddResultItem(myFont, "  " & My.Resources.frmLastfall_lblStossfaktorWerkTransport & ": ", iInputData.Stossfaktor_Werk))
        End If

        myLV.Add(AddResultItem(myFont, ""))
        myLV.Add(AddResultItem(myFont, My.Resources.frmLastfall_Lastfallgruppe_Baustelle & ": ", _
                               cDataBox.GetUebersetzung_Bool(iInputData.LastfallGruppe_Baustelle.ToString)))
        If iInputData.LastfallGruppe_Baustelle Then
            myLV.Add(AddResultItem(myFont, My.Resources.frmLastfall_lblTransportMontageAufBaustelle & ": "))
            myLV.Add(AddResultItem(myFont, "  " & My.Resources.frmLastfall_lblBetonBaustelleTransport & " [N/mm²]: ", iInputData.Betonklasse_Baustelle))
            myLV.Add(AddResultItem(myFont, "  " & My.Resources.frmLastfall_lblStossfaktorBaustelleTransport & ": ", iInputData.Stossfaktor_Baustelle))
        End If

        ''''''''''''''''''''''''''''
        myLV.Add(AddResultItem(myFont, ""))
        myLV.Add(AddResultItem(myFont, My.Resources.frmAnkeranordnung_Anordnungsprinzip & ": ", cDataBox.GetUebersetzung_enAnkerAnordnungsPrinzip(iInputData.AnkerAnordnungsPrinzip.ToString)))
        ' AnkerAnzahl is an integer passed to the text overload, so it appears without decimals.
        myLV.Add(AddResultItem(myFont, My.Resources.frmAnkeranordnung_lblAnkeranzahl & ": ", iInputData.AnkerAnzahl))
        myLV.Add(AddResultItem(myFont, My.Resources.frmAnkeranordnung_AnordnungsModus & ": ", cDataBox.GetUebersetzung_enAnkerAnordnungsModus(iInputData.AnkerAnordnungsModus.ToString)))
        myLV.Add(AddResultItem(myFont, My.Resources.frmAnkeranordnung_Anordnungssymetrie & ": ", cDataBox.GetUebersetzung_enAnkerSymetrie(iInputData.AnkerSymetrie.ToString)))

        myLV.Add(AddResultItem(myFont, ""))
        Dim myAnker As cAnchor = Nothing
        ' Adds one block per entry of AnkerLage, labelled by the anchor's Num; dZ is listed only
        ' when it is not 0.
        For i As Integer = 0 To iInputData.AnkerLage.Count - 1
            myAnker = iInputData.AnkerLage.Item(i)
            myLV.Add(AddResultItem(myFont, My.Resources.frmAnkeranordnung_Anker & " " & myAnker.Num.ToString & ": "))
            myLV.Add(AddResultItem(myFont, "  " & My.Resources.frmAnkeranordnung_dgvAnkerLage_colDX & " [cm]: ", myAnker.dX, 0))
            myLV.Add(AddResultItem(myFont, "  " & My.Resources.frmAnkeranordnung_dgvAnkerLage_colDY & " [cm]: ", myAnker.dY, 0))
            If myAnker.dZ <> 0 Then
                myLV.Add(AddResultItem(myFont, "  " & My.Resources.frmAnkeranordnung_dgvAnkerLage_colDZ & " [cm]: ", myAnker.dZ, 0))
            End If
        Next

        '''''''''''''''''''''''''''''''''''''''''''
        myLV.Add(AddResultItem(myFont, ""))
        myLV.Add(AddResultItem(myFont, My.Resources.frmAnkeranordnung_lblGehaengeTyp & ": ", cDataBox.GetUebersetzung_enGehaengeTyp(iInputData.GehaengeTyp.ToString)))
        ' Seilneigungswinkel per GehaengeTyp: SeilKette shows the entered angle unless there is
        ' exactly one anchor, Traverse shows it only with exactly 4 anchors, and DoppelTraverse
        ' always shows 0. Other GehaengeTyp values add no angle row, and the value has default
        ' number formatting.
        If iInputData.GehaengeTyp = cInputData.enGehaengeTyp.SeilKette Then
            myLV.Add(AddResultItem(myFont, My.Resources.frmAnkeranordnung_lblAusgleichswippe & ": ", cDataBox.GetUebersetzung_enYesNo(iInputData.AusgleichsWippe.ToString)))
            If iInputData.AnkerAnzahl <> 1 Then
                myLV.Add(AddResultItem(myFont, My.Resources.frmAnkeranordnung_lblSeilneigungswinkel & ": ", iInputData.Seilneigungswinkel))
            Else
                myLV.Add(AddResultItem(myFont, My.Resources.frmAnkeranordnung_lblSeilneigungswinkel & ": ", 0))
            End If
        ElseIf iInputData.GehaengeTyp = cInputData.enGehaengeTyp.Traverse Then
            myLV.Add(AddResultItem(myFont, My.Resources.frmAnkeranordnung_lblTraverseRichtung & ": ", cDataBox.GetUebersetzung_enTraverseRichtung(iInputData.TraverseRichtung.ToString)))
            If iInputData.AnkerAnzahl = 4 Then
                myLV.Add(AddResultItem(myFont, My.Resources.frmAnkeranordnung_lblSeilneigungswinkel & ": ", iInputData.Seilneigungswinkel))
            Else
                myLV.Add(AddResultItem(myFont, My.Resources.frmAnkeranordnung_lblSeilneigungswinkel & ": ", 0))
            End If
        ElseIf iInputData.GehaengeTyp = cInputData.enGehaengeTyp.DoppelTraverse Then
            myLV.Add(AddResultItem(myFont, My.Resources.frmAnkeranordnung_lblTraverseRichtung & ": ", cDataBox.GetUebersetzung_enTraverseRichtung(iInputData.TraverseRichtung.ToString)))
            myLV.Add(AddResultItem(myFont, My.Resources.frmAnkeranordnung_lblSeilneigungswinkel & ": ", 0))
        End If

        '''''''''''''''''''''''''
        myLV.Add(AddResultItem(myFont, ""))
        ' Ankertyp text is built the same way as in the results views: the translation of the part
        ' before the first underscore, a space, then the translation of the full enum name.
        myLV.Add(AddResultItem(myFont, My.Resources.frmAnkerauswahl_lblAnkersystem & ": ", cDataBox.GetUebersetzung_enAnkersystem(iInputData.Ankersystem.ToString)))
        Dim iName As String = My.Resources.frmAnkerauswahl_lblAnkertyp
        Dim iAnkerTyp As String = iInputData.Ankertyp.ToString
        Dim iAnkerTypARR() As String = iAnkerTyp.Split("_")
        iAnkerTyp = cDataBox.GetUebersetzung_Ankertyp(iAnkerTypARR(0))
        myLV.Add(AddResultItem(myFont, iName & ": ", iAnkerTyp & " " & cDataBox.GetUebersetzung_enAnkertyp(iInputData.Ankertyp.ToString)))
        myLV.Add(AddResultItem(myFont, My.Resources.frmAnkerauswahl_lblMatAusfuehrung & ": ", cDataBox.GetUebersetzung_enMatausfuehrung(iInputData.MatAusfuehrung.ToString)))
        myLV.Add(AddResultItem(myFont, ""))

        ' Ends the BeginUpdate started at the top of this call; the list height is set by the
        ' callers, not here.
        myList.EndUpdate()

    End Sub


End Class
