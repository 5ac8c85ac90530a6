' Holds one project's tree of components and positions together with the state the user interface
' works on: the current component, the current position, a working copy of that position that the
' calculation runs on, clipboard copies and default names. Making a position current clones its
' stored input and results into LocalPosition and recalculates. Leaving a position asks whether
' edits in the working copy should be written back. Add, paste, delete and rename operations
' change the tree, keep generated names unique across it and raise events for listeners. Projects
' are written as an XML document with a header, project data, selection state and the component
' tree, and are read back only after those sections are found; shared lookup functions turn
' internal value names into localized display texts.
Imports SellaVia
Imports System.Xml
Imports SellaVia.HDCMNXML
Imports SellaVia.cExceptionHandling
Imports meldeFen


''' <summary>
''' Instances are self-contained: IsProjectChanged builds a second one just to load the saved file
''' and compare it with this one. After construction the root component is current and one
''' default-named position is current and selected.
''' </summary>
Public Class cDataBox

    ''' <summary>
    ''' Maps an anchor type key to its localized display text from the resources by exact match. Any
    ''' key not listed is returned unchanged, so the caller always has some text to show. "Alle" and
    ''' "Kein" are the all and none selections.
    ''' </summary>
    Public Shared Function GetUebersetzung_enAnkertyp(ByVal ankerTyp As String) As String

        Select Case ankerTyp

            Case "LANLADEX_Kugelkopfanker_6000_"
                Return My.Resources.cDataBox_DEHA_Kugelkopfanker_6000_
            Case "LANLADEX_Kugelkopf_Stabanker_6050_"
                Return My.Resources.cDataBox_DEHA_Kugelkopf_Stabanker_6050_
            Case "LANLADEX_Kugelkopf_Augenanker_6001_"
                Return My.Resources.cDataBox_DEHA_Kugelkopf_Augenanker_6001_
            Case "LANLADEX_Universalanker_6005_"
                Return My.Resources.cDataBox_DEHA_Universalanker_6005_
            Case "LANLADEX_Gekropfte_KK_Anker_6002_"
                Return My.Resources.cDataBox_DEHA_Gekropfte_KK_Anker_6002_
            Case "LANLADEX_KK_Stabanker_gekropft_6052_"
                Return My.Resources.cDataBox_DEHA_KK_Stabanker_gekropft_6052_
            Case "LANLADEX_Kugelkopf_Plattenanker_6010_"
                Return My.Resources.cDataBox_DEHA_Kugelkopf_Plattenanker_6010_
            Case "LANLADEX_Doppelkopfanker_6000_D"
                Return My.Resources.cDataBox_DEHA_Doppelkopfanker_6000_D
            Case "LANLADEX_Aufstellanker_6006_"
                Return My.Resources.cDataBox_DEHA_Aufstellanker_6006_
            Case "LANLADEX_Magazinrohranker_6070_"
                Return My.Resources.cDataBox_DEHA_Magazinrohranker_6070_
            Case "LANLADEX_DSM_Anker_6073_"
                Return My.Resources.cDataBox_DEHA_DSM_Anker_6073_
            Case "LANLADEX_DKR_Anker_6003_"
                Return My.Resources.cDataBox_DEHA_DKR_Anker_6003_
            Case "LANLADEX_KK_Doppelkopfanker_6000D_"
                Return My.Resources.cDataBox_DEHA_KK_Doppelkopfanker_6000D_

            Case "Obvotra_Spreizanker_TPA_FS"
                Return My.Resources.cDataBox_Obvotra_Spreizanker_TPA_FS
            Case "Obvotra_Zweilochanker_TPA_FZ"
                Return My.Resources.cDataBox_Obvotra_Zweilochanker_TPA_FZ
            Case "Obvotra_Sandwichanker_TPA_FX"
                Return My.Resources.cDataBox_Obvotra_Sandwichanker_TPA_FX
            Case "Obvotra_Flachfussanker_TPA_FF"
                Return My.Resources.cDataBox_Obvotra_Flachfussanker_TPA_FF
            Case "Obvotra_Plattenanker_TPA_FP"
                Return My.Resources.cDataBox_Obvotra_Plattenanker_TPA_FP
            Case "Obvotra_Garagenanker_TPA_FG"
                Return My.Resources.cDataBox_Obvotra_Garagenanker_TPA_FG
            Case "Obvotra_Doppelkopfanker_TPA_FD"
                Return My.Resources.cDataBox_Obvotra_Doppelkopfanker_TPA_FD
            Case "Obvotra_Aufstellanker_TPA_FA"
                Return My.Resources.cDataBox_Obvotra_Aufstellanker_TPA_FA
            Case "Obvotra_Aufstellanker_TPA_FE"
                Return My.Resources.cDataBox_Obvotra_Aufstellanker_TPA_FE

            Case "Hulsen_Combianker_6351_"
                Return My.Resources.cDataBox_Hulsen_Combianker_6351_
            Case "Hulsen_Stabanker_6319_"
                Return My.Resources.cDataBox_Hulsen_Stabanker_6319_
            Case "Hulsen_Hebehulse_6372_"
                Return My.Resources.cDataBox_Hulsen_Hebehulse_6372_
            Case "Hulsen_Kronenanker_6380_"
                Return My.Resources.cDataBox_Hulsen_Kronenanker_6380_
            Case "Hulsen_Hulsenplattenanker_6346_"
                Return My.Resources.cDataBox_Hulsen_Hulsenplattenanker_6346_

            Case "HD_HD_Anker_6360_"
                Return My.Resources.cDataBox_HD_HD_Anker_6360_
            Case "HD_HD_Anker_6360k_"
                Return My.Resources.cDataBox_HD_HD_Anker_6360k_
            Case "HD_HD_Hebehulse_6376"
                Return My.Resources.cDataBox_HD_HD_Hebehulse_6376
            Case "HD_HD_Plattenanker_6370"
                Return My.Resources.cDataBox_HD_HD_Plattenanker_6370
            Case "HD_HD_Stabanker_6361"
                Return My.Resources.cDataBox_HD_HD_Stabanker_6361


            Case "Alle"
                Return My.Resources.cDataBox_Alle
            Case "Kein"
                Return My.Resources.cDataBox_Kein

            Case Else
                Return ankerTyp
        End Select

    End Function

    ''' <summary>
    ''' Same pattern for the anchor family keys, which are the prefixes of the keys handled in
    ''' GetUebersetzung_enAnkertyp; unknown keys fall through unchanged.
    ''' </summary>
    Public Shared Function GetUebersetzung_Ankertyp(ByVal ankerTyp As String) As String

        Select Case ankerTyp

            Case "LANLADEX"
                Return My.Resources.cDataBox_DEHA
            Case "Obvotra"
                Return My.Resources.cDataBox_Obvotra
            Case "Hulsen"
                Return My.Resources.cDataBox_Hulsen
            Case "HD"
                Return My.Resources.cDataBox_HD

            Case Else
                Return ankerTyp
        End Select

    End Function

    ''' <summary>
    ''' Maps a material finish key to its display text; an unknown key is returned as given.
    ''' </summary>
    Public Shared Function GetUebersetzung_enMatausfuehrung(ByVal matAusfuehrung As String) As String

        Select Case matAusfuehrung

            Case "Walzblank"
                Return My.Resources.frmAnkerauswahl_Walzblank
            Case "Feuerverzinkt"
                Return My.Resources.frmAnkerauswahl_Feuerverzinkt
            Case "Edelstahl"
                Return My.Resources.frmAnkerauswahl_Edelstahl
            Case "Chrom_6_frei_zinkbeschichtet"
                Return My.Resources.frmAnkerauswahl_Chrom_6_frei_zinkbeschichtet
            Case "Geometisiert"
                Return My.Resources.frmAnkerauswahl_Geometisiert
            Case "Dickschichtpassiviert"
                Return My.Resources.frmAnkerauswahl_Dickschichtpassiviert

            Case Else
                Return matAusfuehrung
        End Select

    End Function

    ''' <summary>
    ''' Maps an element type key to its display text; "Stuetze" and "Rohr" use the same resources as
    ''' in GetUebersetzung_enHebendesElement, and unknown keys come back unchanged.
    ''' </summary>
    Public Shared Function GetUebersetzung_enElementTyp(ByVal elementTyp As String) As String

        Select Case elementTyp

            Case "Platte_Standard"
                Return My.Resources.frmAuswahlAllgemein_Platte_Standard
            Case "Platte_Pi"
                Return My.Resources.frmAuswahlAllgemein_Platte_Pi
            Case "Platte_Kassettendecke"
                Return My.Resources.frmAuswahlAllgemein_Platte_Kassettendecke

            Case "Wand_Standard"
                Return My.Resources.frmAuswahlAllgemein_Wand_Standard
            Case "Wand_Sandwich"
                Return My.Resources.frmAuswahlAllgemein_Wand_Sandwich

            Case "Balken_Rechteck"
                Return My.Resources.frmAuswahlAllgemein_Balken_Rechteck
            Case "Balken_Doppel_T_Traeger"
                Return My.Resources.frmAuswahlAllgemein_Balken_Doppel_T_Traeger
            Case "Balken_Binder"
                Return My.Resources.frmAuswahlAllgemein_Balken_Binder

            Case "Stuetze"
                Return My.Resources.frmAuswahlAllgemein_Stuetze

            Case "Rohr"
                Return My.Resources.frmAuswahlAllgemein_Rohr

            Case "SchachtKasten_Rund"
                Return My.Resources.frmAuswahlAllgemein_SchachtKasten_Rund
            Case "SchachtKasten_Rechteckig"
                Return My.Resources.frmAuswahlAllgemein_SchachtKasten_Rechteckig

            Case "Kein"
                Return My.Resources.frmAuswahlAllgemein_Kein

            Case Else
                Return elementTyp

        End Select

    End Function

    ''' <summary>
    ''' Two known usages are translated; any other text is returned as it is.
    ''' </summary>
    Public Shared Function GetUebersetzung_enAnkerVerwendung(ByVal ankerVerwendung As String) As String

        Select Case ankerVerwendung

            Case "Transportanker"
                Return My.Resources.frmAuswahlAllgemein_Transportanker
            Case "Aufstellanker"
                Return My.Resources.frmAuswahlAllgemein_Aufstellanker
            Case Else
                Return ankerVerwendung

        End Select

    End Function

    ''' <summary>
    ''' Maps the kind of element being lifted to its display text, falling back to the key itself.
    ''' </summary>
    Public Shared Function GetUebersetzung_enHebendesElement(ByVal hebendesElement As String) As String

        Select Case hebendesElement

            Case "Platte"
                Return My.Resources.frmAuswahlAllgemein_Platte
            Case "Wand"
                Return My.Resources.frmAuswahlAllgemein_Wand
            Case "Balken"
                Return My.Resources.frmAuswahlAllgemein_Balken
            Case "Stuetze"
                Return My.Resources.frmAuswahlAllgemein_Stuetze
            Case "Rohr"
                Return My.Resources.frmAuswahlAllgemein_Rohr
            Case "Schacht_Kasten"
                Return My.Resources.frmAuswahlAllgemein_Schacht_Kasten
            Case Else
                Return hebendesElement

        End Select

    End Function

    ''' <summary>
    ''' Lid position key to display text; unlisted keys pass through.
    ''' </summary>
    Public Shared Function GetUebersetzung_enDeckelModus(ByVal deckelModus As String) As String

        Select Case deckelModus

            Case "Unten"
                Return My.Resources.frmGeometrie_Unten
            Case "Oben"
                Return My.Resources.frmGeometrie_Oben
            Case "Kein"
                Return My.Resources.frmGeometrie_Kein
            Case Else
                Return deckelModus

        End Select

    End Function

    ''' <summary>
    ''' The keys are the texts "True" and "False", the form Boolean.ToString produces, so a Boolean
    ''' can be passed through ToString; any other text comes back unchanged.
    ''' </summary>
    Public Shared Function GetUebersetzung_Bool(ByVal bool As String) As String

        Select Case bool

            Case "True"
                Return My.Resources.frmLastfall_True
            Case "False"
                Return My.Resources.frmLastfall_False
            Case Else
                Return bool

        End Select

    End Function

    ''' <summary>
    ''' Covers both fixed values and factor variants of the formwork adhesion setting, plus "Keine";
    ''' other keys pass through.
    ''' </summary>
    Public Shared Function GetUebersetzung_enSchalungshaftung(ByVal schalungshaftung As String) As String

        Select Case schalungshaftung
            Case "Value_1kN"
                Return My.Resources.frmLastfall_Value_1kN
            Case "Value_2kN"
                Return My.Resources.frmLastfall_Value_2kN
            Case "Value_3kN"
                Return My.Resources.frmLastfall_Value_3kN
            Case "Faktor_2"
                Return My.Resources.frmLastfall_Faktor_2
            Case "Faktor_3"
                Return My.Resources.frmLastfall_Faktor_3
            Case "Faktor_4"
                Return My.Resources.frmLastfall_Faktor_4
            Case "Keine"
                Return My.Resources.frmLastfall_Keine
            Case Else
                Return schalungshaftung
        End Select

    End Function

    ''' <summary>
    ''' Anchor system filter key to display text, with "Alle" for no filter.
    ''' </summary>
    Public Shared Function GetUebersetzung_enAnkersystem(ByVal ankersystem As String) As String

        Select Case ankersystem
            Case "Alle"
                Return My.Resources.frmAnkerauswahl_Alle
            Case "LANLADEX_Kugelkopfanker"
                Return My.Resources.frmAnkerauswahl_LANLADEX_Kugelkopfanker
            Case "Obvotra_Ringanker"
                Return My.Resources.frmAnkerauswahl_Obvotra_Ringanker
            Case "Hulsenanker"
                Return My.Resources.frmAnkerauswahl_Hulsenanker
            Case "HD_Anker"
                Return My.Resources.frmAnkerauswahl_HD_Anker

            Case Else
                Return ankersystem
        End Select

    End Function

    ''' <summary>
    ''' Maps an arrangement principle key to its display text; each key names an element kind and
    ''' the place the anchors sit.
    ''' </summary>
    Public Shared Function GetUebersetzung_enAnkerAnordnungsPrinzip(ByVal ankerAnordnungsPrinzip As String) As String

        Select Case ankerAnordnungsPrinzip
            Case "Standard"
                Return My.Resources.frmAnkeranordnung_Standard
            Case "Stuetze_QuerDurch"
                Return My.Resources.frmAnkeranordnung_Stuetze_QuerDurch
            Case "Stuetze_ImKopf"
                Return My.Resources.frmAnkeranordnung_Stuetze_ImKopf
            Case "Rohr_ImScheitel"
                Return My.Resources.frmAnkeranordnung_Rohr_ImScheitel
            Case "Rohr_ImKaempfer"
                Return My.Resources.frmAnkeranordnung_Rohr_ImKaempfer
            Case "SchachtKasten_InWaendenStirnseitig"
                Return My.Resources.frmAnkeranordnung_SchachtKasten_InWaendenStirnseitig
            Case "SchachtKasten_InWaendenWandseitig"
                Return My.Resources.frmAnkeranordnung_SchachtKasten_InWaendenWandseitig
            Case "SchachtKasten_InSohleInnen"
                Return My.Resources.frmAnkeranordnung_SchachtKasten_InSohleInnen
            Case "SchachtKasten_InSohleAussen"
                Return My.Resources.frmAnkeranordnung_SchachtKasten_InSohleAussen
            Case Else
                Return ankerAnordnungsPrinzip
        End Select

    End Function

    ''' <summary>
    ''' Only the two arrangement modes are translated; other texts pass through.
    ''' </summary>
    Public Shared Function GetUebersetzung_enAnkerAnordnungsModus(ByVal ankerAnordnungsModus As String) As String

        Select Case ankerAnordnungsModus
            Case "automatisch"
                Return My.Resources.frmAnkeranordnung_automatisch
            Case "manuell"
                Return My.Resources.frmAnkeranordnung_manuell
            Case Else
                Return ankerAnordnungsModus
        End Select

    End Function

    ''' <summary>
    ''' Symmetry key to display text, falling back to the key.
    ''' </summary>
    Public Shared Function GetUebersetzung_enAnkerSymetrie(ByVal ankerSymetrie As String) As String

        Select Case ankerSymetrie

            Case "Voll"
                Return My.Resources.frmAnkeranordnung_Voll
            Case "Richtung_X"
                Return My.Resources.frmAnkeranordnung_Richtung_X
            Case "Richtung_Y"
                Return My.Resources.frmAnkeranordnung_Richtung_Y
            Case "Frei"
                Return My.Resources.frmAnkeranordnung_Frei
            Case Else
                Return ankerSymetrie

        End Select

    End Function

    ''' <summary>
    ''' Lifting gear type key to display text, falling back to the key.
    ''' </summary>
    Public Shared Function GetUebersetzung_enGehaengeTyp(ByVal gehaengeTyp As String) As String

        Select Case gehaengeTyp

            Case "SeilKette"
                Return My.Resources.frmAnkeranordnung_SeilKette
            Case "Traverse"
                Return My.Resources.frmAnkeranordnung_Traverse
            Case "DoppelTraverse"
                Return My.Resources.frmAnkeranordnung_DoppelTraverse

            Case Else
                Return gehaengeTyp

        End Select

    End Function

    ''' <summary>
    ''' Direction keys "X" and "Y" to display text; anything else is returned as given.
    ''' </summary>
    Public Shared Function GetUebersetzung_enTraverseRichtung(ByVal traverseRichtung As String) As String

        Select Case traverseRichtung

            Case "X"
                Return My.Resources.frmAnkeranordnung_X
            Case "Y"
                Return My.Resources.frmAnkeranordnung_Y
            Case Else
                Return traverseRichtung

        End Select

    End Function

    ''' <summary>
    ''' "Yes" and "No" to their display texts; anything else is returned as given.
    ''' </summary>
    Public Shared Function GetUebersetzung_enYesNo(ByVal yesNo As String) As String

        Select Case yesNo
            Case "No"
                Return My.Resources.frmAnkeranordnung_No
            Case "Yes"
                Return My.Resources.frmAnkeranordnung_Yes
            Case Else
                Return yesNo
        End Select

    End Function

    ''' <summary>
    ''' General project data, including the file name last loaded from or saved to. An empty file
    ''' name means the project has no file yet, which IsProjectChanged relies on.
    ''' </summary>
    Public WithEvents AllgemProjektDaten As cBasicProjectData2 = New cBasicProjectData2

    ''' <summary>
    ''' Top of the tree. Rename, Delete and the rename dialogs recognize it by its name "root", so
    ''' it can be neither renamed nor deleted through them.
    ''' </summary>
    Public RootComponent As cDataComponent = New cDataComponent("root")
    ''' <summary>
    ''' Working copy of the current position. The CurrentPosition setter clones the stored input and
    ''' results into it, edits and Calculation operate on it, and the stored position is overwritten
    ''' only when the user confirms. Within this class it is replaced only when it has become
    ''' Nothing.
    ''' </summary>
    Public WithEvents LocalPosition As cDataElement = New cDataElement("")

    ''' <summary>
    ''' Calculation engine. It is created in the constructor on LocalPosition, and it is pointed at
    ''' LocalPosition again and rerun whenever a different position becomes current. While it is
    ''' Nothing, the CurrentPosition setter skips calculating.
    ''' </summary>
    Public WithEvents Calculation As cCalculation = Nothing

    ''' <summary>
    ''' Raises CurrentComponentChanged only on a real change: from an object to Nothing, from
    ''' Nothing to an object, or to an object that Equals does not match. Assigning the same
    ''' component again, or Nothing twice, does nothing.
    ''' </summary>
    Public Property CurrentComponent As cDataComponent
        Set(value As cDataComponent)

            If value Is Nothing Then

                If _CurrentComponent IsNot Nothing Then

                    _CurrentComponent = value

                    RaiseEvent CurrentComponentChanged()

                End If

            Else

                ' The second half of the condition covers the first assignment, made while no
                ' component was current yet.
                If (_CurrentComponent IsNot Nothing AndAlso Not _CurrentComponent.Equals(value)) _
                Or _CurrentComponent Is Nothing Then

                    _CurrentComponent = value

                    RaiseEvent CurrentComponentChanged()

                End If

            End If

        End Set
        Get
            Return _CurrentComponent
        End Get
    End Property
    Private _CurrentComponent As cDataComponent = Nothing

    ''' <summary>
    ''' Switching positions runs in two stages. First, unless a position is being adopted, leaving
    ''' the current position (for another one or for Nothing) compares its stored input with the
    ''' working copy; if they differ, the user is asked whether to keep the edits. Yes copies input
    ''' and results back, No drops them. Second, on a real change the new position is cloned into
    ''' LocalPosition and recalculated, and CurrentPositionChanged is raised.
    ''' </summary>
    Public Property CurrentPosition As cDataElement
        Set(value As cDataElement)

            ' While IsAdoptingPosition is set the prompt is skipped, so the stored position keeps
            ' its old data and the edits can move on into the position created by
            ' AddNewAdoptedPosition.
            If Not IsAdoptingPosition Then

                If _CurrentPosition IsNot Nothing Then

                    If (value IsNot Nothing AndAlso Not value.Equals(_CurrentPosition)) Or value Is Nothing Then

                        If LocalPosition IsNot Nothing Then

                            If Not _CurrentPosition.InputData.DataEquals(LocalPosition.InputData) Then

                                ' Only input data is compared, but on Yes the results are copied
                                ' back too, so the stored results belong to the stored input. Yes
                                ' is the default button.
                                If MessageBox.Show(My.Resources.cDataBox_InputDataChanged, "TPA 3", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                                    LocalPosition.InputData.CloneTo(_CurrentPosition.InputData)
                                    LocalPosition.Results.CloneTo(_CurrentPosition.Results)
                                End If

                            End If

                        End If

                    End If

                End If

            End If

            ' Setting Nothing clears the selection; LocalPosition keeps whatever was last cloned
            ' into it.
            If value Is Nothing Then

                If _CurrentPosition IsNot Nothing Then

                    _CurrentPosition = value

                    RaiseEvent CurrentPositionChanged()

                End If

            Else

                If (_CurrentPosition IsNot Nothing AndAlso Not _CurrentPosition.Equals(value)) _
                Or _CurrentPosition Is Nothing Then

                    _CurrentPosition = value

                    ' The field is public and may have been set to Nothing; a fresh element gives
                    ' the clones below a target.
                    If LocalPosition Is Nothing Then LocalPosition = New cDataElement("")
                    ' Cloning instead of sharing keeps edits in the working copy apart from the
                    ' stored position until they are confirmed.
                    _CurrentPosition.InputData.CloneTo(LocalPosition.InputData)
                    _CurrentPosition.Results.CloneTo(LocalPosition.Results)

                    If Calculation IsNot Nothing Then

                        Calculation.myPosition = LocalPosition

                        ' In automatic arrangement mode the anchor positions are derived again
                        ' before calculating; in manual mode the positions in the copied input are
                        ' used as they are.
                        If LocalPosition.InputData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.automatisch _
                        Then Calculation.CalculateAnchorPositions_AutoMode()

                        Calculation.Calculate()

                    End If

                    ' Raised last, after LocalPosition holds the new data and the calculation has
                    ' run, so listeners see the new position's state.
                    RaiseEvent CurrentPositionChanged()

                End If

            End If

        End Set
        Get
            Return _CurrentPosition
        End Get
    End Property
    Private _CurrentPosition As cDataElement = Nothing

    ''' <summary>
    ''' Holds a clone made by Copy. Copy sets at most one of the two clipboard fields and clears the
    ''' other.
    ''' </summary>
    Public ClipboardPosition As cDataElement = Nothing
    Public ClipboardComponent As cDataComponent = Nothing

    ''' <summary>
    ''' The setter trims the value and appends one space, so the counter added by the unique-name
    ''' functions reads as a separate word. Setting "Position" stores "Position ", and
    ''' SetUniquePositionName then yields "Position 1", "Position 2" and so on. Trimming first keeps
    ''' the stored form stable when a value read back from the file already ends in that space.
    ''' </summary>
    Public Property DefaultPositionName As String
        Set(value As String)
            _DefaultPositionName = value.Trim & " "
        End Set
        Get
            Return _DefaultPositionName
        End Get
    End Property
    Private _DefaultPositionName As String = ""

    ''' <summary>
    ''' Same trimming rule as DefaultPositionName, used for new and pasted components.
    ''' </summary>
    Public Property DefaultComponentName As String
        Set(value As String)
            _DefaultComponentName = value.Trim & " "
        End Set
        Get
            Return _DefaultComponentName
        End Get
    End Property
    Private _DefaultComponentName As String = ""

    Private MySection As String = "cDataBox#"

    ''' <summary>
    ''' When set, it suppresses the write-back prompt in the CurrentPosition setter and makes
    ''' AddNewAdoptedPosition start the new position from the working copy.
    ''' </summary>
    Public IsAdoptingPosition As Boolean = False

    ''' <summary>
    ''' Builds the starting state: the root component expanded and current, holding one position
    ''' named from the default name plus 1. For example, a resource text "Position" would give
    ''' "Position 1".
    ''' </summary>
    Public Sub New()
        DefaultPositionName = My.Resources.cDataBox_DefaultPositionName
        DefaultComponentName = My.Resources.cDataBox_DefaultComponentName

        RootComponent.IsExpanded = True

        CurrentComponent = RootComponent
        RootComponent.PositionsList.Add(New cDataElement(DefaultPositionName & 1))
        RootComponent.CurrentPosition = RootComponent.PositionsList.Item(0)
        RootComponent.CurrentPosition.Parent = RootComponent
        ' This runs before Calculation exists, so the setter only clones the position into
        ' LocalPosition and raises its event, without calculating.
        CurrentPosition = RootComponent.CurrentPosition
        ' The setter does not touch IsSelected, so the flag is set here separately.
        CurrentPosition.IsSelected = True

        AllgemProjektDaten.ProjectFileName = ""

        ' The engine is built on the same LocalPosition instance that the setter has already
        ' filled.
        Calculation = New cCalculation(LocalPosition)

        ' Must come after Calculation is created, because the handlers are attached to its events.
        AddEventHandlers()

    End Sub

    ''' <summary>
    ''' Events raised by the box for its listeners; none is handled within this class.
    ''' </summary>
    Public Event InvalidateDataViewer()
    Public Event EnablePasteButton()
    Public Event EnableLabelEdit()
    Public Event CurrentPositionChanged()
    Public Event CurrentComponentChanged()
    Public Event CurrentProjectChanged()
    Public Event InvalidatePreviewPanel()
    Public Event InvalidateResultsPanel()
    Public Event ShowAppNotices(ByVal notices As List(Of cNotice))

    ''' <summary>
    ''' Adds a uniquely named component under the current one, makes it current and clears the
    ''' current position. The clearing goes through the CurrentPosition setter, so unsaved edits of
    ''' the previous position are offered for saving first. A first position is created only when
    ''' the main form's explorer-with-properties menu item is checked; otherwise the new component
    ''' starts without positions.
    ''' </summary>
    Public Sub AddNewComponent()

        'Create a new Component
        Dim newComponent As New cDataComponent(SetUniqueComponentName)
        ' Parent is needed later: Delete returns to it, and renaming resorts the parent's list
        ' through it.
        newComponent.Parent = CurrentComponent
        newComponent.IsSelected = True
        CurrentComponent.ComponentsList.Add(newComponent)
        ' The list is sorted again after each insertion, in whatever order cDataComponent's
        ' comparison defines.
        CurrentComponent.ComponentsList.Sort()
        CurrentComponent = newComponent
        CurrentPosition = Nothing

        'Create a new Position in this new Component  --> jede Component soll unbedingt eine "CurrentPosition" haben
        If frmMain.tsMnuProjExplorerWithProps.Checked Then

            Dim newPosition As New cDataElement(SetUniquePositionName)
            newPosition.Parent = CurrentComponent
            newPosition.IsSelected = True
            ' The component loses its selection, so that Copy, Delete and Rename, which test the
            ' component's IsSelected first, act on the new position.
            CurrentComponent.IsSelected = False
            CurrentComponent.PositionsList.Add(newPosition)
            CurrentComponent.PositionsList.Sort()
            CurrentPosition = newPosition

        End If

        RaiseEvent InvalidateDataViewer()

    End Sub

    ''' <summary>
    ''' Adds a uniquely named position to the current component and selects it. Making it current
    ''' through the setter may first prompt about unsaved edits to the position being left, and then
    ''' loads the new position into LocalPosition.
    ''' </summary>
    Public Sub AddNewPosition()

        Dim newPosition As New cDataElement(SetUniquePositionName)
        newPosition.Parent = CurrentComponent
        newPosition.IsSelected = True
        CurrentComponent.IsSelected = False
        CurrentComponent.PositionsList.Add(newPosition)
        CurrentComponent.PositionsList.Sort()
        CurrentPosition = newPosition
        RaiseEvent InvalidateDataViewer()

    End Sub

    ''' <summary>
    ''' Adds a position under a name supplied by the caller; the name is not checked for uniqueness
    ''' here. When IsAdoptingPosition is set, the new position starts as a copy of the working
    ''' copy's input and results, so edits made while another position was current carry over to it.
    ''' </summary>
    Public Sub AddNewAdoptedPosition(ByVal name As String)

        Dim newPosition As New cDataElement(name)
        If IsAdoptingPosition Then
            LocalPosition.InputData.CloneTo(newPosition.InputData)
            LocalPosition.Results.CloneTo(newPosition.Results)

            ' The clone brought along the source position's name in the input data, which is where
            ' the tree looks names up; this replaces it with the given name.
            newPosition.InputData.Allgemein.Name = name
        End If

        newPosition.Parent = CurrentComponent
        newPosition.IsSelected = True
        CurrentComponent.IsSelected = False
        CurrentComponent.PositionsList.Add(newPosition)
        CurrentComponent.PositionsList.Sort()
        ' While IsAdoptingPosition is still set the setter does not prompt, so the position that
        ' was current keeps its stored data unchanged.
        CurrentPosition = newPosition
        RaiseEvent InvalidateDataViewer()

    End Sub

    ''' <summary>
    ''' Only triggers in-place label editing through EnableLabelEdit; ValidateAndApplyName is the
    ''' check-and-apply step for a finished name. The root component is refused only while it is the
    ''' selected element itself.
    ''' </summary>
    Public Sub Rename()

        'Jedes Element darf umbenannt werden, außer das in viewMgr eingetragene root-Element
        If CurrentComponent.IsSelected And CurrentComponent.Name = "root" Then Exit Sub

        RaiseEvent EnableLabelEdit()

    End Sub

    ''' <summary>
    ''' Copies whichever element is selected, with the component taking precedence. Clones are
    ''' stored so that later edits to the original do not change what gets pasted. Setting one
    ''' clipboard clears the other, so Paste knows which kind to insert. EnablePasteButton is raised
    ''' even when nothing was selected and both clipboards stayed as they were.
    ''' </summary>
    Public Sub Copy()

        If CurrentComponent.IsSelected Then
            ClipboardComponent = CurrentComponent.Clone()
            ClipboardPosition = Nothing
        ElseIf CurrentPosition IsNot Nothing AndAlso CurrentPosition.IsSelected Then
            ClipboardPosition = CurrentPosition.Clone()
            ClipboardComponent = Nothing
        End If

        RaiseEvent EnablePasteButton()

    End Sub

    ''' <summary>
    ''' Inserts a copy of the clipboard content into the current component and makes that copy
    ''' current.
    ''' </summary>
    Public Sub Paste()

        If ClipboardComponent IsNot Nothing Then

            ' Cloned again from the clipboard, so the same content can be pasted several times,
            ' each paste giving an independent tree.
            Dim newComponent As cDataComponent = ClipboardComponent.Clone()

            'Modify the object so that unique names will be assigned to this new component and all child elments (positions & components)
            Dim names As New List(Of String)
            ' The names of all components and positions in the whole tree go into one list, so no
            ' pasted name repeats an existing name of either kind. For example, with "Component 1"
            ' and "Position 1" in the tree, the copy becomes "Component 2" and its first position
            ' "Position 2".
            CollectAllNames(names, RootComponent)
            SetUniqueNamesForClipboardComponentStructure(names, newComponent)

            'Add the new copied component to the current component
            newComponent.Parent = CurrentComponent
            CurrentComponent.ComponentsList.Add(newComponent)
            CurrentComponent.ComponentsList.Sort()

            'Set the current component to the newly created, because the new element is the current one
            CurrentComponent = newComponent
            ' Clearing through the setter prompts about unsaved edits of the position being left,
            ' and leaves no current position while the pasted component is current.
            CurrentPosition = Nothing

        ElseIf ClipboardPosition IsNot Nothing Then

            ' The component is deselected and its old current position loses its current and
            ' selected flags, so those flags move to the pasted position.
            CurrentComponent.IsSelected = False

            If CurrentComponent.CurrentPosition IsNot Nothing Then
                CurrentComponent.CurrentPosition.IsCurrent = False
                CurrentComponent.CurrentPosition.IsSelected = False
                CurrentComponent.CurrentPosition = Nothing
            End If

            Dim newPosition As cDataElement = ClipboardPosition.Clone()
            ' A pasted position keeps the copied input data but gets a fresh default-based name
            ' that is unique across the whole tree.
            newPosition.InputData.Allgemein.Name = SetUniquePositionName()

            newPosition.Parent = CurrentComponent
            CurrentComponent.PositionsList.Add(newPosition)
            CurrentComponent.PositionsList.Sort()

            CurrentComponent.CurrentPosition = newPosition
            CurrentComponent.CurrentPosition.IsCurrent = True
            CurrentComponent.CurrentPosition.IsSelected = True

            ' Assigning through the setter last offers to save edits of the previously current
            ' position, then loads the pasted one into LocalPosition and calculates.
            CurrentPosition = CurrentComponent.CurrentPosition

        End If

        RaiseEvent InvalidateDataViewer()

    End Sub

    ''' <summary>
    ''' Deletes the selected component or position after a confirmation whose default button is No.
    ''' The current references are moved off the element before it is removed from its list.
    ''' </summary>
    Public Sub Delete()

        If CurrentComponent.IsSelected Then

            ' Wenn im viewMgr das Root-Element das einzige Element ist steht es selektiert da. " wäre
            ' in der Xml-Struktur verankert. dieser Eintrag soll aber immer da bleiben, damit die xml-
            ' datei gelesen werden kann. der Inhalt wird aber gelöscht (und kommt vom warning-file).
            If CurrentComponent.Name = "root" Then Exit Sub

            Dim msg As String = ""
            msg += My.Resources.cDataBox_ReallyDeleteComponent_Line1 + vbCrLf
            msg += My.Resources.cDataBox_ReallyDeleteComponent_Line2 + vbCrLf + vbCrLf
            msg += My.Resources.cDataBox_ReallyDeleteComponent_Line3

            If MessageBox.Show(msg, My.Resources.cDataBox_SecurityQuestion, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then

                ' The parent becomes current. Its own current position is shown if it has any
                ' positions, otherwise none.
                Dim component As cDataComponent = CurrentComponent
                CurrentComponent = component.Parent

                If CurrentComponent.PositionsList.Count > 0 Then
                    CurrentPosition = CurrentComponent.CurrentPosition
                Else
                    CurrentPosition = Nothing
                End If

                CurrentComponent.ComponentsList.Remove(component)
                RaiseEvent InvalidateDataViewer()

            End If

        ElseIf CurrentPosition IsNot Nothing AndAlso CurrentPosition.IsSelected Then

            Dim msg As String = ""
            msg += My.Resources.cDataBox_ReallyDeletePosition

            If MessageBox.Show(msg, My.Resources.cDataBox_SecurityQuestion, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then

                Dim position As cDataElement = CurrentPosition

                ' The box's current position is cleared while the element still exists, so any
                ' write-back prompt refers to the position being deleted.
                CurrentComponent.CurrentPosition = Nothing
                CurrentPosition = Nothing

                CurrentComponent.PositionsList.Remove(position)

                ' The first remaining position in sorted order becomes current. When the list is
                ' now empty, the component is left without a current position.
                If CurrentComponent.PositionsList.Count > 0 Then
                    CurrentComponent.CurrentPosition = CurrentComponent.PositionsList.Item(0)
                    CurrentPosition = CurrentComponent.CurrentPosition
                End If

                RaiseEvent InvalidateDataViewer()

            End If

        End If

    End Sub

    ''' <summary>
    ''' Renames the selected component or position through a modal dialog placed relative to the
    ''' main form. Empty names and "root" in any letter case are rejected without a message. A name
    ''' already used anywhere in the tree, by a component or a position, is refused with a message.
    ''' After renaming, the parent's list is sorted again so the order follows the new name.
    ''' </summary>
    Private Sub RenamePositionOrComponent()

        Dim name As String = ""

        If CurrentComponent.IsSelected Then
            name = CurrentComponent.Name
        ElseIf CurrentPosition.IsSelected Then
            name = CurrentPosition.InputData.Allgemein.Name
        Else
            Exit Sub
        End If

        Dim f As New frmRename

        ' Offset of 25 and 118 pixels from the main form's top-left corner.
        f.Location = New Point(frmMain.DesktopLocation.X + 25, frmMain.DesktopLocation.Y + 118)

        f.txtName.Text = name

        If f.ShowDialog() = DialogResult.OK Then

            Dim newName As String = f.txtName.Text

            'The name may not be empty and not "root"
            If newName = "" Or newName.ToLower = "root" Then Exit Sub

            'The name may no be a duplicate
            If CheckName(newName, RootComponent) Then
                ' CheckName searches from the root, so the element's own unchanged name also
                ' counts as taken.
                MessageBox.Show(My.Resources.cDataBox_NameAlreadyExists, "TPA 3")
                f.txtName.Text = name
            Else
                If CurrentComponent.IsSelected Then
                    CurrentComponent.Name = newName
                    CurrentComponent.Parent.ComponentsList.Sort()
                ElseIf CurrentPosition.IsSelected Then
                    CurrentPosition.InputData.Allgemein.Name = newName
                    CurrentPosition.Parent.PositionsList.Sort()
                End If

                RaiseEvent InvalidateDataViewer()
            End If

        End If

    End Sub

    ''' <summary>
    ''' Dialog rename for the current position only. It rejects empty names and names found anywhere
    ''' in the tree, but it neither blocks "root" nor resorts the parent's list.
    ''' </summary>
    Private Sub RenameDataElement()

        Dim name As String = CurrentPosition.InputData.Allgemein.Name

        Dim f As New frmRename

        f.Location = New Point(frmMain.DesktopLocation.X + 25, frmMain.DesktopLocation.Y + 118)

        f.txtName.Text = name

        If f.ShowDialog() = DialogResult.OK Then

            Dim newName As String = f.txtName.Text

            'The name may not be empty
            If newName = "" Then Exit Sub

            'The name may no hae a duplicate
            If CheckName(newName, RootComponent) Then
                MessageBox.Show(My.Resources.cDataBox_NameAlreadyExists, "DETAN")
                f.txtName.Text = name
            Else
                CurrentPosition.InputData.Allgemein.Name = newName
                RaiseEvent InvalidateDataViewer()
            End If

        End If

    End Sub

    ''' <summary>
    ''' Dialog rename for the current component only, with the same checks as RenameDataElement and
    ''' without resorting.
    ''' </summary>
    Private Sub RenameDataComponent()

        Dim name As String = CurrentComponent.Name

        Dim f As New frmRename

        f.Location = New Point(frmMain.DesktopLocation.X + 25, frmMain.DesktopLocation.Y + 118)

        f.txtName.Text = name

        If f.ShowDialog() = DialogResult.OK Then

            Dim newName As String = f.txtName.Text

            'The name may not be empty
            If newName = "" Then Exit Sub

            'The name may no hae a duplicate
            If CheckName(newName, RootComponent) Then
                MessageBox.Show(My.Resources.cDataBox_NameAlreadyExists, "TPA 3")
                f.txtName.Text = name
            Else
                CurrentComponent.Name = newName
                RaiseEvent InvalidateDataViewer()
            End If

        End If

    End Sub

    ''' <summary>
    ''' Depth-first search from c for any component or position with exactly this name;
    ''' String.Equals compares ordinally and is case-sensitive. The name of c itself is included, so
    ''' starting at RootComponent also matches "root". Example: with a component "Wall" holding a
    ''' position "P1", both "Wall" and "P1" return True, while "wall" returns False.
    ''' </summary>
    Public Function CheckName(ByVal name As String, ByVal c As cDataComponent) As Boolean

        If name.Equals(c.Name) Then Return True

        For Each p As cDataElement In c.PositionsList
            If name.Equals(p.InputData.Allgemein.Name) Then Return True
        Next

        For Each sc As cDataComponent In c.ComponentsList
            If CheckName(name, sc) Then Return True
        Next

        Return False

    End Function

    'prüft, ob eine Position mit dem ursprünglichen Namen existiert
    Public Function CheckPositionName(ByVal name As String, ByVal c As cDataComponent) As Boolean

        ' Only position names count; components are searched only to reach their positions, so a
        ' component with this name still gives False.
        For Each p As cDataElement In c.PositionsList
            If name.Equals(p.InputData.Allgemein.Name) Then Return True
        Next

        For Each sc As cDataComponent In c.ComponentsList
            If CheckPositionName(name, sc) Then Return True
        Next

        Return False

    End Function

    'prüft, ob eine Component mit dem neuen Namen existiert
    Public Function CheckComponentName(ByVal name As String, ByVal c As cDataComponent) As Boolean

        ' Only component names count, c's own included; positions are not looked at.
        If name.Equals(c.Name) Then Return True

        For Each sc As cDataComponent In c.ComponentsList
            If CheckComponentName(name, sc) Then Return True
        Next

        Return False

    End Function

    ''' <summary>
    ''' Check-and-apply for a name entered in place. It returns False for an empty name, for exactly
    ''' "root" (case-sensitive here), and, after a message, for any name already in the tree.
    ''' Renaming an element to its own current name therefore also returns False. On success it
    ''' renames the selected component or position and resorts the parent's list.
    ''' </summary>
    Public Function ValidateAndApplyName(ByVal name As String) As Boolean

        'Der Name darf nicht leer oder root sein
        If name = "" Or name = "root" Then Return False

        'The name may no hae a duplicate
        If CheckName(name, RootComponent) Then
            MessageBox.Show(My.Resources.cDataBox_NameAlreadyExists, "TPA 3")
            Return False
        End If

        If CurrentComponent.IsSelected Then
            CurrentComponent.Name = name
            CurrentComponent.Parent.ComponentsList.Sort()
        ElseIf CurrentPosition.IsSelected Then
            CurrentPosition.InputData.Allgemein.Name = name
            CurrentPosition.Parent.PositionsList.Sort()
            ' The working copy gets the same name, so the stored input and the working input agree
            ' on it.
            LocalPosition.InputData.Allgemein.Name = name
        End If

        Return True

    End Function

    ''' <summary>
    ''' Wires the events of Calculation and LocalPosition to the relay handlers below; both objects
    ''' must already be set. Each call attaches the handlers again, so it is paired with
    ''' RemoveEventHandlers, as in LoadXML.
    ''' </summary>
    Public Sub AddEventHandlers()

        AddHandler Calculation.InvalidateResultsPanel, AddressOf Calculation_InvalidateResultsPanel
        AddHandler LocalPosition.InvalidateResultsPanel, AddressOf LocalPosition_InvalidateResultsPanel
        AddHandler LocalPosition.InvalidatePreviewPanel, AddressOf LocalPosition_InvalidatePreviewPanel
        AddHandler Calculation.ShowAppNotices, AddressOf Calculation_ShowAppNotices

    End Sub

    ''' <summary>
    ''' Detaches exactly the handlers AddEventHandlers attached, from the objects the fields
    ''' currently refer to.
    ''' </summary>
    Public Sub RemoveEventHandlers()

        RemoveHandler Calculation.InvalidateResultsPanel, AddressOf Calculation_InvalidateResultsPanel
        RemoveHandler LocalPosition.InvalidateResultsPanel, AddressOf LocalPosition_InvalidateResultsPanel
        RemoveHandler LocalPosition.InvalidatePreviewPanel, AddressOf LocalPosition_InvalidatePreviewPanel
        RemoveHandler Calculation.ShowAppNotices, AddressOf Calculation_ShowAppNotices

    End Sub

    ''' <summary>
    ''' Passes the calculation's notices on to listeners of the box.
    ''' </summary>
    Private Sub Calculation_ShowAppNotices(ByVal notices As List(Of cNotice))

        RaiseEvent ShowAppNotices(notices)

    End Sub

    ''' <summary>
    ''' Relays the calculation's request to refresh the results panel.
    ''' </summary>
    Private Sub Calculation_InvalidateResultsPanel()
        RaiseEvent InvalidateResultsPanel()
    End Sub

    ''' <summary>
    ''' Runs when LocalPosition reports a change that affects results. Anchor positions are
    ''' recomputed in automatic mode or updated from the user's placement in manual mode; for a
    ''' rectangular shaft or box SetGehaenge is called again; then the calculation is rerun.
    ''' </summary>
    Private Sub LocalPosition_InvalidateResultsPanel()

        If Calculation IsNot Nothing And LocalPosition IsNot Nothing Then

            If LocalPosition.InputData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.automatisch Then
                Calculation.CalculateAnchorPositions_AutoMode()
            Else
                Calculation.UpdateAnchorPositions_UserMode()
            End If

            'Update Gehaenge
            If LocalPosition.InputData.ElementTyp = cInputData.enElementTyp.SchachtKasten_Rechteckig Then
                LocalPosition.InputData.SetGehaenge()
            End If

            Calculation.Calculate()

        End If

    End Sub

    ''' <summary>
    ''' Relays the working copy's request to redraw the preview.
    ''' </summary>
    Private Sub LocalPosition_InvalidatePreviewPanel()
        RaiseEvent InvalidatePreviewPanel()
    End Sub

    ''' <summary>
    ''' Loads the saved project file into a separate, freshly built cDataBox and compares it with
    ''' this one through DataEquals. When the project has no file name yet, the comparison is
    ''' against a fresh box's default state, so an untouched new project counts as unchanged. A file
    ''' that cannot be read, or that lacks the expected sections, counts as changed.
    ''' </summary>
    Public Function IsProjectChanged() As Boolean

        Dim changed As Boolean = False

        Dim data As New cDataBox
        Dim xmldoc As New XmlDocument

        ' Without a file name, data stays as its constructor built it.
        If AllgemProjektDaten.ProjectFileName <> "" Then

            Try

                xmldoc.Load(AllgemProjektDaten.ProjectFileName)
                data.LoadXML(xmldoc)

            Catch ex As Exception

                changed = True

            End Try

        End If

        ' The comparison is skipped once loading has failed, since the result is already known.
        If Not changed Then
            If Not DataEquals(data) Then changed = True
        End If

        Return changed

    End Function

    ''' <summary>
    ''' Two boxes are equal when the project data, the whole component tree, the names of the
    ''' current component and position, and both default names agree. Two missing current positions
    ''' count as equal; a missing one on one side only counts as different. The selection is
    ''' compared by name, not by object.
    ''' </summary>
    Public Function DataEquals(ByVal data As cDataBox) As Boolean

        If data Is Nothing Then Return False

        If Not AllgemProjektDaten.DataEquals(data.AllgemProjektDaten) Then Return False

        If Not RootComponent.DataEquals(data.RootComponent) Then Return False

        If CurrentComponent.Name <> data.CurrentComponent.Name Then Return False

        If CurrentPosition IsNot Nothing Then
            If data.CurrentPosition IsNot Nothing Then
                If CurrentPosition.InputData.Allgemein.Name <> data.CurrentPosition.InputData.Allgemein.Name Then Return False
            Else
                Return False
            End If
        Else
            If data.CurrentPosition IsNot Nothing Then Return False
        End If

        If DefaultComponentName <> data.DefaultComponentName Then Return False

        If DefaultPositionName <> data.DefaultPositionName Then Return False

        Return True

    End Function

    ''' <summary>
    ''' Builds the project document as a string: a header with the product version, then DATABOX
    ''' holding the project data, a Management block with the current selection and default names,
    ''' and the component tree under Data. HasDataBoxSections and LoadXML expect exactly this
    ''' layout.
    ''' </summary>
    Private Function GetXML() As String

        Dim xml As String = ""

        xml += "<?xml version='1.0' encoding='utf-16'?><DOCUMENT>"

        ' Header
        xml += "<HEADER>"
        ' Spaces are removed because the product name becomes an attribute name, and XML names
        ' cannot contain spaces.
        Dim p As String = Application.ProductName.Replace(" ", "")
        xml += "<Version " & p.EscapeXMLChars & "='" & Application.ProductVersion.EscapeXMLChars & "'/>"
        xml += "</HEADER>"

        ' Body
        xml += "<DATABOX>"

        xml += AllgemProjektDaten.GetXML()

        xml += "<Management>"
        xml += "<CurrentComponent value='" & CurrentComponent.Name.EscapeXMLChars & "'/>"
        ' With no current position an empty value is written, which LoadXML reads back as no
        ' current position.
        If CurrentPosition IsNot Nothing Then xml += "<CurrentPosition value='" & CurrentPosition.InputData.Allgemein.Name.EscapeXMLChars & "'/>" Else xml += "<CurrentPosition value=''/>"
        xml += "<DefaultComponentName value='" & DefaultComponentName.EscapeXMLChars & "'/>"
        xml += "<DefaultPositionName value='" & DefaultPositionName.EscapeXMLChars & "'/>"
        xml += "</Management>"

        xml += "<Data>"
        xml += RootComponent.GetXML()
        xml += "</Data>"

        xml += "</DATABOX>"

        xml += "</DOCUMENT>"

        ' Attributes are built with single quotes above; this single pass turns every single quote
        ' in the text into a double quote.
        xml = Replace(xml, "'", Chr(34))

        Return xml

    End Function

    ''' <summary>
    ''' Parses the generated XML and writes it to fileName. If writing fails, the error text is
    ''' shown and the project keeps its old file name. Only when the name differs from the previous
    ''' one are the project and viewer events raised.
    ''' </summary>
    Public Sub SaveToFile(ByVal fileName As String)

        Dim xmlDoc As New Xml.XmlDocument

        xmlDoc.LoadXml(GetXML)

        Dim fname As String

        Try

            xmlDoc.Save(fileName)

        Catch ex As Exception

            MessageBox.Show(ex.Message)

            Exit Sub

        End Try

        ' The old name is kept to decide afterwards whether the project's identity changed.
        fname = AllgemProjektDaten.ProjectFileName

        AllgemProjektDaten.ProjectFileName = fileName

        If fname <> fileName Then

            RaiseEvent CurrentProjectChanged()

            'Projekt hat einen neuen Namen: CurrentComponent als Name des Elterns im DataLabel anzeigen
            RaiseEvent InvalidateDataViewer()

        End If

    End Sub

    ''' <summary>
    ''' The file is parsed and its sections are checked before anything in this box is touched, so a
    ''' broken file leaves the open project as it was after the error is shown. Then the file name
    ''' is recorded, CurrentProjectChanged is raised and the tree is rebuilt in place through
    ''' LoadXML.
    ''' </summary>
    Public Sub LoadFromFile(ByVal fileName As String)

        Dim xmlDoc As New Xml.XmlDocument

        ' neues xml-Protokoll lesen. das alte liegt noch im Speicher. Wird auch benötigt. Spielen wir aber erst an einer Kopie.

        Try
            xmlDoc.Load(fileName)
            If Not HasDataBoxSections(xmlDoc) Then Throw New XmlException("The file does not contain the expected project data.")
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Exit Sub
        End Try

        AllgemProjektDaten.ProjectFileName = fileName


        'Change of Project

        'Projekt hat einen neuen Namen: CurrentComponent als Name des Elterns im DataLabel anzeigen
        RaiseEvent CurrentProjectChanged()


        ' data-objekt in der jetzigen instanz neu aufbauen
        LoadXML(xmlDoc)

        RaiseEvent InvalidateDataViewer()

    End Sub

    ''' <summary>
    ''' Rebuilds this box from a document in the GetXML layout: project data first, then the tree,
    ''' then the selection and default names. The tree must be loaded before the Management block,
    ''' because the current component and position are looked up by name in it. Event handlers are
    ''' detached during the rebuild and attached again at the end.
    ''' </summary>
    Public Sub LoadXML(ByVal xmlDoc As XmlDocument)

        ' Throws XmlException for a document without the expected sections; IsProjectChanged
        ' catches such exceptions and reports the file as changed.
        If Not HasDataBoxSections(xmlDoc) Then Throw New XmlException("The file does not contain the expected project data.")

        RemoveEventHandlers()

        Dim xn As XmlNode, xnSec As XmlNode

        xn = xmlDoc.DocumentElement


        'AllgemeProjektDaten
        '-------------------
        xnSec = xn.SelectSingleNode("DATABOX")

        xnSec = xnSec.SelectSingleNode("BasicProjectData")

        AllgemProjektDaten.LoadXML(xnSec)

        'Data
        '----

        xnSec = xn.SelectSingleNode("DATABOX")

        xnSec = xnSec.SelectSingleNode("Data")

        xnSec = xnSec.SelectSingleNode("Component")

        ' The existing lists are cleared and refilled instead of replacing RootComponent, so other
        ' references to the root object stay valid.
        RootComponent.PositionsList.Clear()
        RootComponent.ComponentsList.Clear()

        RootComponent.LoadXML(xnSec)

        'Management
        '----------

        xnSec = xn.SelectSingleNode("DATABOX")

        xnSec = xnSec.SelectSingleNode("Management")

        ' A missing node yields "root". Passing the CurrentComponent property ByRef makes Visual
        ' Basic assign the result back through its setter after the call, so
        ' CurrentComponentChanged can fire, and an unknown name leaves no current component.
        Dim CurrentComponentName As String = cXMLWorks.GetValue(xnSec.SelectSingleNode("CurrentComponent"), "root")

        FindComponentByName(CurrentComponentName, RootComponent, CurrentComponent)

        Dim CurrentPositionName As String = cXMLWorks.GetValue(xnSec.SelectSingleNode("CurrentPosition"), "")
        If CurrentPositionName <> "" Then
            ' Same write-back through the CurrentPosition setter: it may ask about unsaved edits
            ' of the position that was current before loading, then clones the found position into
            ' LocalPosition and recalculates.
            FindPositionByName(CurrentPositionName, RootComponent, CurrentPosition)
        Else
            CurrentPosition = Nothing
        End If

        ' Fallbacks used when the file has no such entries; the property setters append the
        ' trailing space.
        DefaultComponentName = cXMLWorks.GetValue(xnSec.SelectSingleNode("DefaultComponentName"), "new Component")
        DefaultPositionName = cXMLWorks.GetValue(xnSec.SelectSingleNode("DefaultPositionName"), "new Position")

        AddEventHandlers()

    End Sub

    ''' <summary>
    ''' True only when the document element has a DATABOX child containing BasicProjectData,
    ''' Data/Component and Management, the nodes LoadXML reads without further checks.
    ''' </summary>
    Private Shared Function HasDataBoxSections(ByVal xmlDoc As XmlDocument) As Boolean

        If xmlDoc.DocumentElement Is Nothing Then Return False
        Dim xnBox As XmlNode = xmlDoc.DocumentElement.SelectSingleNode("DATABOX")
        Return xnBox IsNot Nothing AndAlso xnBox.SelectSingleNode("BasicProjectData") IsNot Nothing _
            AndAlso xnBox.SelectSingleNode("Data/Component") IsNot Nothing _
            AndAlso xnBox.SelectSingleNode("Management") IsNot Nothing

    End Function


    ''' <summary>
    ''' Same write-back prompt as when leaving a position in the CurrentPosition setter, but the
    ''' selection stays as it is. Nothing happens when there is no current position, no working
    ''' copy, or when both inputs already agree.
    ''' </summary>
    Public Sub SaveCurrentPosition()

        If _CurrentPosition IsNot Nothing Then

            If LocalPosition IsNot Nothing Then

                If Not _CurrentPosition.InputData.DataEquals(LocalPosition.InputData) Then

                    If MessageBox.Show(My.Resources.cDataBox_InputDataChanged, "TPA 3", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then

                        LocalPosition.InputData.CloneTo(_CurrentPosition.InputData)
                        LocalPosition.Results.CloneTo(_CurrentPosition.Results)

                    End If

                End If

            End If

        End If

    End Sub


#Region "Functions used while Adding, Pasting   elements"

    ''' <summary>
    ''' Counts up from 1 until no component in the tree carries the default name plus the counter.
    ''' Example: with default "Component " and components "Component 1" and "Component 2", the
    ''' result is "Component 3". If only "Component 2" exists, "Component 1" is returned, since the
    ''' first free number wins. Position names are not considered.
    ''' </summary>
    Public Function SetUniqueComponentName() As String

        Dim i As Integer = 1
        Dim newName As String = DefaultComponentName & i

        Do While IsComponentExisting(newName, RootComponent)
            i += 1
            newName = DefaultComponentName & i
        Loop

        Return newName

    End Function

    ''' <summary>
    ''' Same counting for positions. Example: with "Position 1" and "Position 3" present, "Position
    ''' 2" is returned. Component names are not considered.
    ''' </summary>
    Public Function SetUniquePositionName() As String

        Dim i As Integer = 1
        Dim newName As String = DefaultPositionName & i

        Do While IsPositionExisting(newName, RootComponent)
            i += 1
            newName = DefaultPositionName & i
        Loop

        Return newName

    End Function

    ''' <summary>
    ''' Searches all components below the given one, depth first; the starting component's own name
    ''' is not compared.
    ''' </summary>
    Public Function IsComponentExisting(ByVal name As String, ByVal rootComponent As cDataComponent) As Boolean

        For Each c As cDataComponent In rootComponent.ComponentsList

            If IsComponentExisting(name, c) Then

                Return True

            Else

                If c.Name.Equals(name) Then

                    Return True

                End If

            End If

        Next

        Return False

    End Function

    ''' <summary>
    ''' True if any position in the given component, or anywhere below it, has exactly this name.
    ''' </summary>
    Public Function IsPositionExisting(ByVal name As String, ByVal rootComponent As cDataComponent) As Boolean

        For Each pos As cDataElement In rootComponent.PositionsList

            If pos.InputData.Allgemein.Name.Equals(name) Then Return True

        Next

        For Each c As cDataComponent In rootComponent.ComponentsList

            If IsPositionExisting(name, c) Then

                Return True

            Else

                For Each p As cDataElement In c.PositionsList

                    If p.InputData.Allgemein.Name.Equals(name) Then Return True

                Next

            End If

        Next

        Return False

    End Function

    ''' <summary>
    ''' Collects the component names and the position names of the subtree, c included, into
    ''' separate lists, depth first.
    ''' </summary>
    Public Sub CollectAllNames(ByRef PositionNames As List(Of String),
                               ByRef ComponentNames As List(Of String),
                               ByVal c As cDataComponent)

        ComponentNames.Add(c.Name)

        For Each p As cDataElement In c.PositionsList
            PositionNames.Add(p.InputData.Allgemein.Name)
        Next

        For Each cc As cDataComponent In c.ComponentsList
            CollectAllNames(PositionNames, ComponentNames, cc)
        Next

    End Sub

    ''' <summary>
    ''' Single-list variant: component and position names go into one list, which Paste uses so that
    ''' pasted names clash with neither kind.
    ''' </summary>
    Public Sub CollectAllNames(ByRef names As List(Of String),
                               ByVal c As cDataComponent)

        names.Add(c.Name)

        For Each p As cDataElement In c.PositionsList
            names.Add(p.InputData.Allgemein.Name)
        Next

        For Each cc As cDataComponent In c.ComponentsList
            CollectAllNames(names, cc)
        Next

    End Sub

    ''' <summary>
    ''' Finds the first default position name not in names, rescanning the list after each hit, then
    ''' adds it to names so the next call in the same paste moves on. Example: names holding
    ''' "Position 1" gives "Position 2", and a second call then gives "Position 3".
    ''' </summary>
    Public Function SetUniqueClipboardPositionName(ByRef names As List(Of String)) As String

        Dim i As Integer = 1
        Dim newName As String = DefaultPositionName & i

        Dim found As Boolean = False
        Do
            found = False
            For Each n As String In names
                If newName.Equals(n) Then
                    found = True
                    i += 1
                    newName = DefaultPositionName & i
                    Exit For
                End If
            Next

        Loop While found

        names.Add(newName)
        Return newName

    End Function

    ''' <summary>
    ''' Same search for component names on the same shared list, so the components and positions of
    ''' one paste draw from a common set of used names.
    ''' </summary>
    Public Function SetUniqueClipboardComponentName(ByRef names As List(Of String)) As String

        Dim i As Integer = 1
        Dim newName As String = DefaultComponentName & i

        Dim found As Boolean = False
        Do
            found = False
            For Each n As String In names
                If newName.Equals(n) Then
                    found = True
                    i += 1
                    newName = DefaultComponentName & i
                    Exit For
                End If
            Next

        Loop While found

        names.Add(newName)
        Return newName

    End Function

    ''' <summary>
    ''' Renames a pasted subtree depth first: the component, then its positions, then each child
    ''' component in turn. All original names in the copy are replaced. Example: a component with
    ''' two positions and one subcomponent holding one position, pasted into a tree with "Component
    ''' 1" and "Position 1", becomes "Component 2" with "Position 2" and "Position 3", and its
    ''' subcomponent becomes "Component 3" with "Position 4".
    ''' </summary>
    Public Sub SetUniqueNamesForClipboardComponentStructure(ByRef names As List(Of String), ByRef c As cDataComponent)

        c.Name = SetUniqueClipboardComponentName(names)

        For Each p As cDataElement In c.PositionsList
            p.InputData.Allgemein.Name = SetUniqueClipboardPositionName(names)
        Next

        For Each cc As cDataComponent In c.ComponentsList
            SetUniqueNamesForClipboardComponentStructure(names, cc)
        Next

    End Sub

#End Region

#Region "Navigator"

    ''' <summary>
    ''' Depth-first search by exact name, the starting component included. On a miss retComponent is
    ''' set to Nothing. Failed recursive calls also set it to Nothing, but the search goes on and a
    ''' later match overwrites it.
    ''' </summary>
    Public Function FindComponentByName(ByVal name As String, ByVal rootComponent As cDataComponent, ByRef retComponent As cDataComponent) As Boolean

        If rootComponent.Name.Equals(name) Then
            retComponent = rootComponent
            Return True
        End If

        For Each c As cDataComponent In rootComponent.ComponentsList

            If c.Name.Equals(name) Then
                retComponent = c
                Return True
            Else
                If FindComponentByName(name, c, retComponent) Then
                    Return True
                End If
            End If
        Next

        retComponent = Nothing
        Return False

    End Function

    ''' <summary>
    ''' Checks the given component's positions before descending into its child components, so a
    ''' match nearer the start is found first; retPosition is Nothing when nothing matches.
    ''' </summary>
    Public Function FindPositionByName(ByVal name As String, ByVal rootComponent As cDataComponent, ByRef retPosition As cDataElement) As Boolean

        For Each p As cDataElement In rootComponent.PositionsList

            If p.InputData.Allgemein.Name.Equals(name) Then
                retPosition = p
                Return True
            End If
        Next

        For Each c As cDataComponent In rootComponent.ComponentsList

            If FindPositionByName(name, c, retPosition) Then
                Return True
            End If
        Next

        retPosition = Nothing
        Return False

    End Function

#End Region


End Class
