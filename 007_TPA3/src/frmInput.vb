''' <summary>
''' Hosts six page forms (wAuswahlAllgemein, wGeometrie, wGewicht, wLastfall, wAnkeranordnung,
''' wAnkerauswahl), docks each into a tab page on Load, and passes their events on as its own events
''' so the owner sees a single source. All pages read and write the same input data at
''' frmMain.DataBox.LocalPosition.InputData. An element-type change from wAuswahlAllgemein runs in a
''' fixed order: refill the anchor-system list, adjust AnkerAnordnungsPrinzip, recompute the active
''' lists, lay out the pages, refresh them, then raise ElementTypChanged. The DoPage overloads
''' refill controls from the data with the numAnzahl handler detached, so the refill does not write
''' back. Switching tabs records the tab name in cPreviewBase.DataSectionName and raises preview
''' events that depend on the tab left and the tab entered.
''' </summary>
Public Class frmInput



    Private bPositionDataCollapsed As Boolean = True
    ''' <summary>
    ''' These heights are read from the frmGeometrie, frmLastfall, frmAnkerauswahl and
    ''' frmAnkeranordnung references when this form is constructed; frmAnkeranordnungHeight sets the
    ''' tab control height in Load.
    ''' </summary>
    Private frmGeometrieHeight As Integer = frmGeometrie.Height
    Private frmLastfallHeight As Integer = frmLastfall.Height
    Private frmAnkerHeight As Integer = frmAnkerauswahl.Height
    Private frmAnkeranordnungHeight As Integer = frmAnkeranordnung.Height
    ''' <summary>
    ''' Holds the last vertical scroll value of panBackgroundMiddle, written by
    ''' panBackgroundMiddle_Scroll.
    ''' </summary>
    Private iVertScrollPosition As Integer = 0
    ''' <summary>
    ''' Each page is its own instance, and its events reach this form through the Handles clauses
    ''' below; Load docks each into its tab page.
    ''' </summary>
    Private WithEvents wGeometrie As New TPA3.frmGeometrie
    Private WithEvents wGewicht As New TPA3.frmGewicht
    Private WithEvents wLastfall As New TPA3.frmLastfall
    Private WithEvents wAnkerauswahl As New TPA3.frmAnkerauswahl
    Private WithEvents wAnkeranordnung As New TPA3.frmAnkeranordnung
    Private WithEvents wAuswahlAllgemein As New TPA3.frmAuswahlAllgemein
    ''' <summary>
    ''' Name of the tab that was selected before the current one. tabMainInput_SelectedIndexChanged
    ''' compares it with the new tab to choose which previews to invalidate; it starts as the tab
    ''' that is shown first.
    ''' </summary>
    Private sDataSectionNameBackup As String = "tpAuswahlAllgemein"
    ''' <summary>
    ''' Element type for which SetupInputForms last laid out the pages. It starts at Kein, so the
    ''' first change to any other type runs the full layout.
    ''' </summary>
    Private ElementTypBackup As cInputData.enElementTyp = cInputData.enElementTyp.Kein


    ''' <summary>
    ''' Images get indexes 0 to 5 in the order they are added, and the single ImageSize of 46 by 36
    ''' applies to every image in the list.
    ''' </summary>
    Private Function BuildImageListFromResources_imgListAkapit() As ImageList

        Dim imgList As New ImageList
        With imgList.Images
            .Add(My.Resources.cad_studio_element_3a)
            .Add(My.Resources.cad_studio_geometria_2a)
            .Add(My.Resources.cad_studio_sily_element_3a)
            .Add(My.Resources.cad_studio_sily_podnoszenie_3a)
            .Add(My.Resources.cad_studio_podwieszenie_3a)
            .Add(My.Resources.cad_studio_kotwy_3a)
        End With
        imgList.ImageSize = New Size(46, 36)

        Return imgList
    End Function


    ''' <summary>
    ''' Collects the notices whose source is one of the three Platte types into one text on
    ''' wGeometrie.lblAppNotice. The label is hidden first, so it stays hidden when no notice
    ''' matches or the list is empty; notices from other sources are skipped.
    ''' </summary>
    Public Sub ShowAppNotices(notices As List(Of cNotice))

        Dim sFinalMessage As String = ""
        wGeometrie.lblAppNotice.Visible = False

        For Each notice As cNotice In notices
            'Nur Meldungen aus gewählten Tabs anzeigen
            Select Case notice.NoticeSource
                Case cInputData.enElementTyp.Platte_Pi,
                    cInputData.enElementTyp.Platte_Standard,
                    cInputData.enElementTyp.Platte_Kassettendecke

                    ' Each matching notice adds one line of the form "NoticeTypeText: Message"
                    ' plus CRLF; for example, two plate notices give a two-line text, and the
                    ' label text is reassigned after each one.
                    sFinalMessage &= notice.NoticeTypeText & ": " & notice.Message & vbCrLf
                    wGeometrie.lblAppNotice.Text = sFinalMessage

                    If Not sFinalMessage = "" Then
                        'Label großzügig oberhalb des Offset Labels positionieren
                        Dim iDeltaH As Integer = 16
                        ' The label spans the geometry row, from the left edge of lbl_A to the
                        ' right edge of num_A, with a fixed height of 64.
                        Dim iCtrlwidth As Integer = wGeometrie.num_A.Right - wGeometrie.lbl_A.Left
                        wGeometrie.lblAppNotice.Size = New Size(iCtrlwidth, 64)
                        wGeometrie.lblAppNotice.Left = wGeometrie.lbl_A.Left
                        ' Places the label 16 px above the bottom of the wGeometrie page; with a
                        ' page height of 400 the top is 400 - 64 - 16 = 320.
                        wGeometrie.lblAppNotice.Top = wGeometrie.Height - wGeometrie.lblAppNotice.Height - iDeltaH
                        wGeometrie.lblAppNotice.Visible = True
                    Else
                        wGeometrie.lblAppNotice.Visible = False

                    End If

            End Select
        Next
    End Sub

    ''' <summary>
    ''' Passes the anchor page's request to invalidate results on to the owner of this form.
    ''' </summary>
    Private Sub wAnkeranordnung_InvalidateResults() Handles wAnkeranordnung.InvalidateResults
        RaiseEvent InvalidateResults()
    End Sub

    ''' <summary>
    ''' Refreshes the anchor selection page through DoPage(Form), which detaches the numAnzahl
    ''' handler during the refresh.
    ''' </summary>
    Private Sub wAnkeranordnung_UpdateCurrentAnchorType() Handles wAnkeranordnung.UpdateCurrentAnchorType
        Me.DoPage(wAnkerauswahl)
    End Sub

    Private Sub wAnkerauswahl_SelectedAnchorChanged() Handles wAnkerauswahl.SelectedAnchorChanged
        RaiseEvent SelectedAnchorChanged()
    End Sub

    Private Sub wGeometrie_InvalidatePreview_FRONT() Handles wGeometrie.InvalidatePreviewPanel_FRONT
        RaiseEvent InvalidatePreview_FRONT()
    End Sub

    ''' <summary>
    ''' One handler serves the top-view request from both wGeometrie and wAnkeranordnung.
    ''' </summary>
    Private Sub wGeometrie_InvalidatePreview_TOP() Handles wGeometrie.InvalidatePreviewPanel_TOP, wAnkeranordnung.InvalidatePreview_TOP
        RaiseEvent InvalidatePreview_TOP()
    End Sub

    ''' <summary>
    ''' When wGewicht signals changed anchor settings, the wAnkeranordnung page is refilled from the
    ''' data.
    ''' </summary>
    Private Sub wGewicht_UpdateAnchorSettings() Handles wGewicht.UpdateAnchorSettings

        Me.DoPage(wAnkeranordnung)

    End Sub

    ''' <summary>
    ''' Both wGewicht and wAnkeranordnung raise the same whole-preview invalidation through this
    ''' handler.
    ''' </summary>
    Private Sub wGewicht_InvalidatePreview() Handles wGewicht.InvalidatePreview, wAnkeranordnung.InvalidatePreview
        RaiseEvent InvalidatePreviewPane()
    End Sub

    Private Sub wGeometrie_InvalidatePreview() Handles wGeometrie.InvalidatePreviewPanel
        RaiseEvent InvalidatePreviewPane()
    End Sub

    ''' <summary>
    ''' Makes AnkerAnordnungsPrinzip in the shared input data valid for elemTyp. Plate, wall and
    ''' beam types, and any type not listed, are always set to Standard. The other types keep the
    ''' current value if it is allowed for them; otherwise they get a default. For example,
    ''' switching a Stuetze that uses Stuetze_ImKopf to Rohr replaces the value with
    ''' Rohr_ImScheitel, because only the two Rohr values are kept.
    ''' </summary>
    Private Sub SetAnkerAnordnungsPrinzip(ByVal elemTyp As cInputData.enElementTyp)

        Dim id As cInputData = frmMain.DataBox.LocalPosition.InputData

        'Beim Element-Typwechsel Ankerplätze muss Ankerplatzart ggf. angepasst werden
        Select Case elemTyp

            Case cInputData.enElementTyp.Platte_Standard,
                cInputData.enElementTyp.Platte_Pi,
                cInputData.enElementTyp.Platte_Kassettendecke

                id.AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.Standard


            Case cInputData.enElementTyp.Wand_Standard,
                cInputData.enElementTyp.Wand_Sandwich

                id.AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.Standard


            Case cInputData.enElementTyp.Balken_Rechteck,
                cInputData.enElementTyp.Balken_Doppel_T_Traeger,
                cInputData.enElementTyp.Balken_Binder

                id.AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.Standard


            ' A column keeps either of its two principles; any other value, such as Standard left
            ' from an earlier type, becomes Stuetze_QuerDurch.
            Case cInputData.enElementTyp.Stuetze

                If id.AnkerAnordnungsPrinzip <> cInputData.enAnkerAnordnungsPrinzip.Stuetze_QuerDurch AndAlso
                    id.AnkerAnordnungsPrinzip <> cInputData.enAnkerAnordnungsPrinzip.Stuetze_ImKopf Then

                    id.AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.Stuetze_QuerDurch
                End If

            ' A pipe keeps Rohr_ImKaempfer or Rohr_ImScheitel; any other value becomes
            ' Rohr_ImScheitel.
            Case cInputData.enElementTyp.Rohr

                If id.AnkerAnordnungsPrinzip <> cInputData.enAnkerAnordnungsPrinzip.Rohr_ImKaempfer AndAlso
                    id.AnkerAnordnungsPrinzip <> cInputData.enAnkerAnordnungsPrinzip.Rohr_ImScheitel Then

                    id.AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.Rohr_ImScheitel
                End If

            ' For the round shaft the allowed principles depend on DeckelModus, which is read from
            ' Geom_SchachtRund.
            Case cInputData.enElementTyp.SchachtKasten_Rund

                Select Case id.Geom_SchachtRund.DeckelModus

                    ' With DeckelModus Unten, three principles are kept (InSohleInnen,
                    ' InWaendenStirnseitig, InWaendenWandseitig); any other value becomes
                    ' InWaendenStirnseitig.
                    Case cInputData.enDeckelModus.Unten

                        If id.AnkerAnordnungsPrinzip <> cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen AndAlso
                            id.AnkerAnordnungsPrinzip <> cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenStirnseitig AndAlso
                            id.AnkerAnordnungsPrinzip <> cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig Then

                            id.AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenStirnseitig
                        End If

                    ' With DeckelModus Oben, only InSohleAussen and InWaendenWandseitig are kept;
                    ' for example, InSohleInnen left from Unten becomes InWaendenWandseitig.
                    Case cInputData.enDeckelModus.Oben

                        If id.AnkerAnordnungsPrinzip <> cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleAussen AndAlso
                            id.AnkerAnordnungsPrinzip <> cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig Then

                            id.AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig
                        End If

                    ' Without a lid, only the two wall principles are kept, so either sole
                    ' principle falls back to InWaendenStirnseitig.
                    Case cInputData.enDeckelModus.Kein

                        If id.AnkerAnordnungsPrinzip <> cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenStirnseitig AndAlso
                            id.AnkerAnordnungsPrinzip <> cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig Then

                            id.AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenStirnseitig
                        End If
                End Select

            ' Applies the same rules as the round shaft, but DeckelModus is read from
            ' Geom_SchachtRechteckig.
            Case cInputData.enElementTyp.SchachtKasten_Rechteckig

                Select Case id.Geom_SchachtRechteckig.DeckelModus

                    Case cInputData.enDeckelModus.Unten

                        If id.AnkerAnordnungsPrinzip <> cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen AndAlso
                            id.AnkerAnordnungsPrinzip <> cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenStirnseitig AndAlso
                            id.AnkerAnordnungsPrinzip <> cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig Then

                            id.AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenStirnseitig
                        End If

                    Case cInputData.enDeckelModus.Oben

                        If id.AnkerAnordnungsPrinzip <> cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleAussen AndAlso
                            id.AnkerAnordnungsPrinzip <> cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig Then

                            id.AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig
                        End If

                    Case cInputData.enDeckelModus.Kein

                        If id.AnkerAnordnungsPrinzip <> cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenStirnseitig AndAlso
                            id.AnkerAnordnungsPrinzip <> cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig Then

                            id.AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenStirnseitig
                        End If
                End Select

            ' Also covers Kein and any enum value added later.
            Case Else
                id.AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.Standard
        End Select
    End Sub


    ''' <summary>
    ''' Runs when the lid mode changes. The principle is corrected first, because
    ''' SetupAnkeranordnungForm passes the input data to SetGehaengeOptionen and so reads the
    ''' current principle. The anchor page is refreshed last so it shows both changes.
    ''' </summary>
    Private Sub Geometrie_deckelModusChanged(elemTyp As cInputData.enElementTyp) Handles wGeometrie.DeckelModusChanged

        Me.SetAnkerAnordnungsPrinzip(elemTyp)
        Me.SetupAnkeranordnungForm(elemTyp)

        Dim pl As cGeometrie_PlatteStandard = frmMain.DataBox.LocalPosition.InputData.GetCurrentGeometry()
        ' Focus on cboDeckelModus means the user changed the value. A programmatic change from
        ' refreshing the page leaves the point loads in place.
        If wGeometrie.cboDeckelModus.Focused = True Then
            'Discard loads when user changes type of Schachtdeckel - these are useless
            pl.Punktlasten.Clear()
        End If

        wAnkeranordnung.DoPage()
    End Sub

    ''' <summary>
    ''' Handles an element-type change. Images and the poster text are looked up by the names of the
    ''' data's ElementTyp and AnkerVerwendung, not by elemTyp, so the data must already hold the new
    ''' type when this event arrives. The steps run in order because each one reads what the step
    ''' before it wrote to the data.
    ''' </summary>
    Private Sub AuswahlAllgemein_ElementTypChanged(ByVal elemTyp As cInputData.enElementTyp) Handles wAuswahlAllgemein.ElementTypChanged
        With frmMain.DataBox.LocalPosition.InputData

            wAuswahlAllgemein.picElementTyp.Image = frmAuswahlAllgemein.imgListElementTyp_dark_blue.Images.Item(.ElementTyp.ToString)

            'Texte aktualisieren
            wAuswahlAllgemein.lblElemTyp_Poster.Text = cDataBox.GetUebersetzung_enElementTyp(.ElementTyp.ToString)

            ' Poster images are keyed by the element type name plus "_160", for example
            ' "Rohr_160".
            wAuswahlAllgemein.picElemTyp_Poster.Image = frmAuswahlAllgemein.imgList_Poster.Images(.ElementTyp.ToString & "_160")

            wAuswahlAllgemein.picVerwendung.Image = frmAuswahlAllgemein.imgListVerwendung.Images.Item(.AnkerVerwendung.ToString)

            ' AktiveAnkersysteme is emptied before it is passed to Get_Ankersysteme, so the active
            ' list is rebuilt for the new type rather than extended.
            .AktiveAnkersysteme.Clear()

            ' BeginUpdate and EndUpdate wrap the clear and refill, so the combo box repaints once.
            wAnkerauswahl.cboAnkersystem.BeginUpdate()
            wAnkerauswahl.cboAnkersystem.Items.Clear()
            ' index is passed to Get_Ankersysteme and then used as the selection; a value still at
            ' -1 leaves the combo box with no selected item.
            Dim index As Integer = -1
            wAnkerauswahl.cboAnkersystem.Items.AddRange(.Get_Ankersysteme(index, .AktiveAnkersysteme).ToArray)
            wAnkerauswahl.cboAnkersystem.SelectedIndex = index
            wAnkerauswahl.cboAnkersystem.EndUpdate()

            ' Runs before the pages are laid out and refreshed, so they read the corrected
            ' principle.
            SetAnkerAnordnungsPrinzip(elemTyp)

            ' The concrete classes and material variants for the new type are recomputed before
            ' the pages are refreshed.
            .AktiveBetonklassen = .Get_Betonklassen()
            .AktiveMatAusfuehrungen = .Get_MatAusfuehrungen()

            ' SetupInputForms skips its work when elemTyp equals ElementTypBackup. The backup is
            ' therefore updated only after the call, or a real change would never be laid out.
            Me.SetupInputForms(elemTyp)
            Me.ElementTypBackup = elemTyp

            ' Refreshes the five pages that depend on the type; wAuswahlAllgemein itself is not
            ' refilled here.
            Call InvalidateInputForms()
        End With

        ' Reads the display texts that are passed with ElementTypChanged. Each combo box read here
        ' must have a selected item, because ToString on Nothing throws.
        Dim verwendung As String = wAuswahlAllgemein.cboVerwendung.SelectedItem.ToString
        Dim hebendesElement As String = wAuswahlAllgemein.cboHebendesElement.SelectedItem.ToString
        Dim elementTyp As String = ""
        ' When cboElementTyp is disabled, the text of cboHebendesElement is sent as the element
        ' type as well, so both event arguments carry the same text.
        If wAuswahlAllgemein.cboElementTyp.Enabled = True Then
            elementTyp = wAuswahlAllgemein.cboElementTyp.SelectedItem.ToString
        Else
            elementTyp = hebendesElement
        End If

        'Elementtyp geändert -> alle Position-Previews neuerstellen
        RaiseEvent ElementTypChanged(verwendung, hebendesElement, elementTyp)

    End Sub

    ''' <summary>
    ''' Builds the part of the position title that comes from the load-case groups. Werk alone gives
    ''' the chkWerk text, Werk and Baustelle give "Werk-text + Baustelle-text", Baustelle alone
    ''' gives the chkBaustelle text, and neither gives an empty string, which is still raised.
    ''' </summary>
    Private Sub Lastfall_LastfallChanged() Handles wLastfall.LastfallChanged
        'PositionsTitel aktualisieren
        Dim sPositionsTitelTeil As String = ""
        With frmMain.DataBox.LocalPosition.InputData

            If .LastfallGruppe_Werk = True Then
                sPositionsTitelTeil &= wLastfall.chkWerk.Text
                If .LastfallGruppe_Baustelle Then
                    sPositionsTitelTeil &= " + " & wLastfall.chkBaustelle.Text
                End If

            ElseIf .LastfallGruppe_Baustelle = True Then
                sPositionsTitelTeil &= wLastfall.chkBaustelle.Text
            End If
        End With
        RaiseEvent LastfallChanged(sPositionsTitelTeil)

    End Sub

    ''' <summary>
    ''' Sends the text of the selected anchor system as the title part; cboAnkersystem must have a
    ''' selection at this point.
    ''' </summary>
    Private Sub Ankersystem_AnkersystemChanged() Handles wAnkerauswahl.AnkersystemChanged
        'PositionsTitel aktualisieren
        Dim sPositionsTitelTeil As String
        sPositionsTitelTeil = wAnkerauswahl.cboAnkersystem.SelectedItem.ToString

        RaiseEvent AnkersystemChanged(sPositionsTitelTeil)
    End Sub


    ''' <summary>
    ''' Refreshes the five dependent pages directly. Unlike DoPage, it does not detach the numAnzahl
    ''' handler.
    ''' </summary>
    Private Sub InvalidateInputForms()

        wGeometrie.DoPage()
        wGewicht.DoPage()
        wLastfall.DoPage()
        wAnkeranordnung.DoPage()
        wAnkerauswahl.DoPage()
    End Sub

    ''' <summary>
    ''' Lays out the pages only on an actual type change; calling it again with the same type does
    ''' nothing. The pages are laid out in the order geometry, weight, load case, then anchor
    ''' arrangement.
    ''' </summary>
    Private Sub SetupInputForms(elemTyp As cInputData.enElementTyp)

        If Me.ElementTypBackup = elemTyp Then Return

        'Input-Register bei Elementtypänderung auf Basis
        'Elementtypabhängiger Verfügbarkeit Eingabeoptionen layouten
        Me.SetupGeometrieForm(elemTyp)
        Me.SetupGewichtForm(elemTyp)
        Me.SetupLastfallForm(elemTyp)
        Me.SetupAnkeranordnungForm(elemTyp)
    End Sub

    ''' <summary>
    ''' Shows or hides the formwork controls and moves the controls below them, so that Rohr does
    ''' without the formwork rows. The page's RohrLayoutActive flag makes each shift happen only
    ''' once per switch: up on entering Rohr, down on leaving it. The formwork combo list is then
    ''' refilled for the type.
    ''' </summary>
    Private Sub SetupLastfallForm(elemTyp As cInputData.enElementTyp)
        With wLastfall
            ' The shift is 115 scaled units; for example, an sff.Y of 1.25 gives CInt(143.75) =
            ' 144 px.
            Dim iDeltaYStandard As Integer = CInt(115 * .sff.Y)

            'if new typ is rohr and current type is not rohr (or rohr did not exist yet), remove unused controls
            If elemTyp = cInputData.enElementTyp.Rohr Then

                If Not .RohrLayoutActive Then

                    'remove unneeded controls for rohr elements
                    .lblAufhebenAusSchalung.Visible = False
                    .lblBetonWerkSchalung.Visible = False
                    .lblSchalungshaftung.Visible = False
                    .cboSchalungshaftung.Visible = False
                    .lblBeton_WerkTransport_Value.Visible = False

                    'alle controls oberhalb werk nach oben setzen
                    For Each ctrl As Control In .Controls
                        ' The title bar, chkWerk, its line and cboBeton_Werk stay in place. Every
                        ' other direct child moves, hidden ones included, so the shift up and the
                        ' shift back down cancel out exactly.
                        If ctrl Is .lblTitelbalken Then
                            Continue For
                        ElseIf ctrl Is .chkWerk Then
                            Continue For
                        ElseIf ctrl Is .lblLineChkWerk Then
                            Continue For
                        ElseIf ctrl Is .cboBeton_Werk Then
                            Continue For
                        End If
                        ctrl.Location = New Point(ctrl.Location.X, ctrl.Location.Y - iDeltaYStandard)
                    Next

                    'Record layout change
                    .RohrLayoutActive = True
                End If

            Else
                'add unused controls again for non rohr elements
                If .RohrLayoutActive Then

                    'move down stuff which was moved up for rohrs
                    For Each ctrl As Control In .Controls
                        If ctrl Is .lblTitelbalken Then
                            Continue For
                        ElseIf ctrl Is .chkWerk Then
                            Continue For
                        ElseIf ctrl Is .lblLineChkWerk Then
                            Continue For
                        ElseIf ctrl Is .cboBeton_Werk Then
                            Continue For
                        End If
                        ctrl.Location = New Point(ctrl.Location.X, ctrl.Location.Y + iDeltaYStandard)
                    Next
                    .lblAufhebenAusSchalung.Visible = True
                    .lblBetonWerkSchalung.Visible = True
                    .lblSchalungshaftung.Visible = True
                    .cboSchalungshaftung.Visible = True
                    .lblBeton_WerkTransport_Value.Visible = True

                    'Record layout change
                    .RohrLayoutActive = False
                End If
            End If

            'Dropdownliste Schalungshaftung beim Elementtypwechsel abhängig vom Elementtyp ändern
            Dim items_list As New List(Of String)
            ' For Rohr and both wall types the list offers only the no-adhesion entry, and the
            ' data is forced to Keine. Other types get seven entries, and the stored value is left
            ' as it is. Clearing the items before AddRange keeps repeated calls from adding
            ' duplicates.
            Select Case elemTyp
                Case cInputData.enElementTyp.Rohr, cInputData.enElementTyp.Wand_Standard, cInputData.enElementTyp.Wand_Sandwich
                    items_list.Add(My.Resources.frmLastfall_cboSchalungshaftung_KeineHaftung)
                    .cboSchalungshaftung.Items.Clear()
                    .cboSchalungshaftung.Items.AddRange(items_list.ToArray)
                    frmMain.DataBox.LocalPosition.InputData.Schalungshaftung = cInputData.enSchalungshaftung.Keine

                Case Else
                    items_list.Add(My.Resources.frmLastfall_cboSchalungshaftung_1kN)
                    items_list.Add(My.Resources.frmLastfall_cboSchalungshaftung_2kN)
                    items_list.Add(My.Resources.frmLastfall_cboSchalungshaftung_3kN)
                    items_list.Add(My.Resources.frmLastfall_cboSchalungshaftung_Faktor2)
                    items_list.Add(My.Resources.frmLastfall_cboSchalungshaftung_Faktor3)
                    items_list.Add(My.Resources.frmLastfall_cboSchalungshaftung_Faktor4)
                    items_list.Add(My.Resources.frmLastfall_cboSchalungshaftung_KeineHaftung)
                    .cboSchalungshaftung.Items.Clear()
                    .cboSchalungshaftung.Items.AddRange(items_list.ToArray)

            End Select

        End With
 
    End Sub

    ''' <summary>
    ''' Sets the anchor count for the type first, then the hanger options from the current input
    ''' data, which must already hold the corrected principle.
    ''' </summary>
    Private Sub SetupAnkeranordnungForm(ByVal elemTyp As cInputData.enElementTyp)

        wAnkeranordnung.SetAnkerAnzahl(elemTyp)
        wAnkeranordnung.SetGehaengeOptionen(frmMain.DataBox.LocalPosition.InputData)
    End Sub

    ''' <summary>
    ''' Chooses one of three weight-page layouts. Plate types show the single specific-weight row,
    ''' with point loads at 64 and line loads directly below. Wand_Sandwich replaces the row with
    ''' panSpezGewicht and moves point loads to 165. Every other type shows the single row and point
    ''' loads, without line loads. All positions are scaled by sff.
    ''' </summary>
    Private Sub SetupGewichtForm(ByVal elemTyp As cInputData.enElementTyp)

        With wGewicht
            Select Case elemTyp

                Case cInputData.enElementTyp.Platte_Standard,
                    cInputData.enElementTyp.Platte_Pi,
                    cInputData.enElementTyp.Platte_Kassettendecke

                    .panSpezGewicht.Visible = False
                    .lblSpezGewicht.Location = New Point(CInt(12 * .sff.X), CInt(41 * .sff.Y))
                    .numSpezGewicht.Location = New Point(CInt(155 * .sff.X), CInt(41 * .sff.Y))
                    .lblSpezGewicht.Visible = True
                    .numSpezGewicht.Visible = True
                    .panPunktlasten.Location = New Point(0, CInt(64 * .sff.Y))
                    ' Line loads follow the point-load panel directly; with sff.Y = 1 and a
                    ' point-load panel 100 high, they start at 64 + 100 = 164.
                    .panLinienlasten.Location = New Point(0, .panPunktlasten.Location.Y + .panPunktlasten.Height)
                    .panLinienlasten.Visible = True


                Case cInputData.enElementTyp.Wand_Sandwich

                    .panLinienlasten.Visible = False
                    .lblSpezGewicht.Visible = False
                    .numSpezGewicht.Visible = False
                    .panPunktlasten.Location = New Point(0, CInt(165 * .sff.Y))
                    .panSpezGewicht.Location = New Point(0, CInt(41 * .sff.Y))
                    .panSpezGewicht.Visible = True

                Case Else

                    .panLinienlasten.Visible = False
                    .panSpezGewicht.Visible = False
                    .lblSpezGewicht.Location = New Point(CInt(12 * .sff.X), CInt(41 * .sff.Y))
                    .numSpezGewicht.Location = New Point(CInt(155 * .sff.X), CInt(41 * .sff.Y))
                    .lblSpezGewicht.Visible = True
                    .numSpezGewicht.Visible = True
                    .panPunktlasten.Location = New Point(0, CInt(64 * .sff.Y))


            End Select
        End With
    End Sub

    ''' <summary>
    ''' Rebuilds the geometry page from a known state: it hides the optional panels, restacks every
    ''' label and numeric, hides them all, and then shows only the rows the type needs. Because
    ''' positions are reset on each call, the lid-mode row shifts below never build up over repeated
    ''' calls. The case is chosen by the data's ElementTyp, not by elemTyp.
    ''' </summary>
    Private Sub SetupGeometrieForm(ByVal elemTyp As cInputData.enElementTyp)

        'Apply correct setup 

        With wGeometrie
            .panBauteilabmessungen.Visible = False
            .panAussparungen.Visible = False
            .panWandSchichten.Visible = False
            .panWandSandwich_Optionen.Visible = False

            'Numerics untereinander anordnen
            ResetControlsLocations()
            'Numerics temporär ausblenden, um Überlagerung zu vermeiden
            SetGeometrie_BauteilCtrlsVisible(False, .liNumerics.Count)

            With wGeometrie
                Dim i As Integer
                For i = 0 To .liLabels.Count - 1
                    .liLabels(i).Location = New Point(.ptLabelBase.X, .liLabels(i).Location.Y)
                Next
                For i = 0 To .liNumerics.Count - 1
                    ' Every numeric starts as a whole-number field with a step of 1 before the
                    ' type-specific rows are shown.
                    .liNumerics(i).DecimalPlaces = 0
                    .liNumerics(i).Increment = Decimal.One
                Next
            End With


            Dim ii As Integer
            'Bauteil
            Dim deltaY_GeomElement As Integer = CInt(12 * .sff.Y)
            Dim deltaY_Numeric As Integer = CInt(26 * .sff.Y)
            ' Scaled top offsets for the dimensions panel (33) and, in the types that show it, the
            ' openings panel (124).
            Dim pBauAbm_Offset_stand_alone As New Point(0, CInt(33 * .sff.Y))
            Dim pAussp_Offset_stand_alone As New Point(0, CInt(124 * .sff.Y))

            Select Case frmMain.DataBox.LocalPosition.InputData.ElementTyp
                Case cInputData.enElementTyp.Platte_Standard
                    .panBauteilabmessungen.Location = pBauAbm_Offset_stand_alone
                    ii = 3
                    SetGeometrie_BauteilCtrlsVisible(True, ii)
                    .panBauteilabmessungen.Size = New Size(270, deltaY_GeomElement + ii * deltaY_Numeric)
                    .liLabels(0).Text = My.Resources.frmGeometrie_lblLaenge & ":"
                    .liLabels(1).Text = My.Resources.frmGeometrie_lblBreite & ":"
                    .liLabels(2).Text = My.Resources.frmGeometrie_lblDicke & ":"
                    .panBauteilabmessungen.Visible = True
                    .panAussparungen.Location = pAussp_Offset_stand_alone
                    .panAussparungen.Visible = True

                Case cInputData.enElementTyp.Platte_Pi
                    .panBauteilabmessungen.Location = pBauAbm_Offset_stand_alone
                    ii = 7
                    SetGeometrie_BauteilCtrlsVisible(True, ii)
                    .panBauteilabmessungen.Size = New Size(270, deltaY_GeomElement + ii * deltaY_Numeric)
                    .liLabels(0).Text = My.Resources.frmGeometrie_lblLaenge & ":"
                    .liLabels(1).Text = My.Resources.frmGeometrie_lblBreite & ":"
                    .liLabels(2).Text = My.Resources.frmGeometrie_lblDicke_1 & ":"
                    .liLabels(3).Text = My.Resources.frmGeometrie_lblDicke_2 & ":"
                    .liLabels(4).Text = My.Resources.frmGeometrie_lblBreite_1 & ":"
                    .liLabels(5).Text = My.Resources.frmGeometrie_lblBreite_2 & ":"
                    .liLabels(6).Text = My.Resources.frmGeometrie_lblAchse & ":"
                    .panBauteilabmessungen.Visible = True


                Case cInputData.enElementTyp.Platte_Kassettendecke
                    .panBauteilabmessungen.Location = pBauAbm_Offset_stand_alone
                    ii = 11
                    SetGeometrie_BauteilCtrlsVisible(True, ii)
                    .panBauteilabmessungen.Size = New Size(270, deltaY_GeomElement + ii * deltaY_Numeric)
                    .liLabels(0).Text = My.Resources.frmGeometrie_lblLaenge & ":"
                    .liLabels(1).Text = My.Resources.frmGeometrie_lblBreite & ":"

                    .liLabels(2).Text = My.Resources.frmGeometrie_lblDicke_1 & ":"
                    .liLabels(3).Text = "Y - " & My.Resources.frmGeometrie_lblDicke_2 & ":"
                    .liLabels(4).Text = "Y - " & My.Resources.frmGeometrie_lblBreite_1 & ":"
                    .liLabels(5).Text = "Y - " & My.Resources.frmGeometrie_lblBreite_2 & ":"
                    .liLabels(6).Text = "Y - " & My.Resources.frmGeometrie_lblAchse_1 & ":"

                    .liLabels(7).Text = "X - " & My.Resources.frmGeometrie_lblDicke_3 & ":"
                    .liLabels(8).Text = "X - " & My.Resources.frmGeometrie_lblBreite_3 & ":"
                    .liLabels(9).Text = "X - " & My.Resources.frmGeometrie_lblBreite_4 & ":"
                    .liLabels(10).Text = "X - " & My.Resources.frmGeometrie_lblAchse_2 & ":"

                    .panBauteilabmessungen.Visible = True

                Case cInputData.enElementTyp.Wand_Standard
                    .panBauteilabmessungen.Location = pBauAbm_Offset_stand_alone
                    ii = 3
                    SetGeometrie_BauteilCtrlsVisible(True, ii)
                    .panBauteilabmessungen.Size = New Size(270, deltaY_GeomElement + ii * deltaY_Numeric)
                    .liLabels(0).Text = My.Resources.frmGeometrie_lblLaenge & ":"
                    .liLabels(1).Text = My.Resources.frmGeometrie_lblHoehe & ":"
                    .liLabels(2).Text = My.Resources.frmGeometrie_lblDicke & ":"
                    .panBauteilabmessungen.Visible = True
                    .panAussparungen.Location = pAussp_Offset_stand_alone
                    .panAussparungen.Visible = True

                ' Shows no numeric rows. The wall-layer panel takes the dimensions slot, the
                ' openings panel follows directly below it, and the options panel sits 4 px below
                ' that.
                Case cInputData.enElementTyp.Wand_Sandwich
                    Dim deltaY As Integer = 4
                    'Bauteilabmessungen = Panel mit drei Wandschichten
                    .panWandSchichten.Location = pBauAbm_Offset_stand_alone
                    .panAussparungen.Location = New Point(0, .panWandSchichten.Location.Y + .panWandSchichten.Size.Height)
                    'Weitere Wand Controls anezigen
                    .panWandSchichten.Visible = True
                    .panAussparungen.Visible = True
                    .panWandSandwich_Optionen.Location = New Point(0, .panAussparungen.Location.Y + .panAussparungen.Size.Height + deltaY)
                    .panWandSandwich_Optionen.Visible = True

                Case cInputData.enElementTyp.Balken_Rechteck
                    .panBauteilabmessungen.Location = pBauAbm_Offset_stand_alone
                    ii = 3
                    SetGeometrie_BauteilCtrlsVisible(True, ii)
                    .panBauteilabmessungen.Size = New Size(270, deltaY_GeomElement + ii * deltaY_Numeric)
                    .liLabels(0).Text = My.Resources.frmGeometrie_lblLaenge & ":"
                    .liLabels(1).Text = My.Resources.frmGeometrie_lblBreite & ":"
                    .liLabels(2).Text = My.Resources.frmGeometrie_lblHoehe & ":"
                    .panBauteilabmessungen.Visible = True

                Case cInputData.enElementTyp.Balken_Doppel_T_Traeger
                    .panBauteilabmessungen.Location = pBauAbm_Offset_stand_alone
                    ii = 9
                    SetGeometrie_BauteilCtrlsVisible(True, ii)
                    .panBauteilabmessungen.Size = New Size(270, deltaY_GeomElement + ii * deltaY_Numeric)
                    .liLabels(0).Text = My.Resources.frmGeometrie_lblLaenge & ":"
                    .liLabels(1).Text = My.Resources.frmGeometrie_lblHoehe & ":"
                    .liLabels(2).Text = My.Resources.frmGeometrie_lblBreiteOben & ":"
                    .liLabels(3).Text = My.Resources.frmGeometrie_lblBreiteMitte & ":"
                    .liLabels(4).Text = My.Resources.frmGeometrie_lblBreiteUnten & ":"
                    .liLabels(5).Text = My.Resources.frmGeometrie_lblHoeheGurtOben & ":"
                    .liLabels(6).Text = My.Resources.frmGeometrie_lblHoeheGurtUnten & ":"
                    .liLabels(7).Text = My.Resources.frmGeometrie_lblHoeheSchreageOben & ":"
                    .liLabels(8).Text = My.Resources.frmGeometrie_lblHoeheSchreageUnten & ":"
                    .panBauteilabmessungen.Visible = True

                Case cInputData.enElementTyp.Balken_Binder
                    .panBauteilabmessungen.Location = pBauAbm_Offset_stand_alone
                    ii = 12
                    SetGeometrie_BauteilCtrlsVisible(True, ii)
                    .panBauteilabmessungen.Size = New Size(270, deltaY_GeomElement + ii * deltaY_Numeric)
                    .liLabels(0).Text = My.Resources.frmGeometrie_lblLaenge & ":"
                    .liLabels(1).Text = My.Resources.frmGeometrie_lblBinderHoeheStart & ":"
                    .liLabels(2).Text = My.Resources.frmGeometrie_lblBinderHoeheMitte & ":"
                    .liLabels(3).Text = My.Resources.frmGeometrie_lblBinderHoeheEnde & ":"
                    .liLabels(4).Text = My.Resources.frmGeometrie_lblKnickAchse & ":"
                    .liLabels(5).Text = My.Resources.frmGeometrie_lblBreiteOben & ":"
                    .liLabels(6).Text = My.Resources.frmGeometrie_lblBreiteMitte & ":"
                    .liLabels(7).Text = My.Resources.frmGeometrie_lblBreiteUnten & ":"
                    .liLabels(8).Text = My.Resources.frmGeometrie_lblHoeheGurtOben & ":"
                    .liLabels(9).Text = My.Resources.frmGeometrie_lblHoeheGurtUnten & ":"
                    .liLabels(10).Text = My.Resources.frmGeometrie_lblHoeheSchreageOben & ":"
                    .liLabels(11).Text = My.Resources.frmGeometrie_lblHoeheSchreageUnten & ":"
                    .panBauteilabmessungen.Visible = True

                Case cInputData.enElementTyp.Stuetze
                    .panBauteilabmessungen.Location = pBauAbm_Offset_stand_alone
                    ii = 3
                    SetGeometrie_BauteilCtrlsVisible(True, ii)
                    .panBauteilabmessungen.Size = New Size(270, deltaY_GeomElement + ii * deltaY_Numeric)
                    .liLabels(0).Text = My.Resources.frmGeometrie_lblLaenge & ":"
                    .liLabels(1).Text = My.Resources.frmGeometrie_lblBreite & ":"
                    .liLabels(2).Text = My.Resources.frmGeometrie_lblHoehe & ":"
                    .panBauteilabmessungen.Visible = True

                Case cInputData.enElementTyp.Rohr
                    .panBauteilabmessungen.Location = pBauAbm_Offset_stand_alone
                    ii = 3
                    SetGeometrie_BauteilCtrlsVisible(True, ii)
                    .panBauteilabmessungen.Size = New Size(270, deltaY_GeomElement + ii * deltaY_Numeric)
                    .liLabels(0).Text = My.Resources.frmGeometrie_lblDurchmesserAussen & ":"
                    .liLabels(1).Text = My.Resources.frmGeometrie_lblDurchmesserInnen & ":"
                    .liLabels(2).Text = My.Resources.frmGeometrie_lblLaenge & ":"
                    .panBauteilabmessungen.Visible = True

                ' Four fields plus an extra row for the lid mode. The lid-mode label and combo
                ' take the fourth row, and the fourth label and numeric move down one row. With
                ' sff.Y = 1 the panel is 12 + 4 * 26 + 26 = 142 high.
                Case cInputData.enElementTyp.SchachtKasten_Rund

                    .panBauteilabmessungen.Location = pBauAbm_Offset_stand_alone
                    ii = 4
                    SetGeometrie_BauteilCtrlsVisible(True, ii)
                    .panBauteilabmessungen.Size = New Size(270, deltaY_GeomElement + ii * deltaY_Numeric)
                    .liLabels(0).Text = My.Resources.frmGeometrie_lblDurchmesserAussen & ":"
                    .liLabels(1).Text = My.Resources.frmGeometrie_lblDurchmesserInnen & ":"
                    .liLabels(2).Text = My.Resources.frmGeometrie_lblHoehe & ":"
                    .liLabels(3).Text = My.Resources.frmGeometrie_lblDeckelDicke & ":"
                    'Add one line for lblDeckelModus
                    .panBauteilabmessungen.Size = New Size(.panBauteilabmessungen.Size.Width, .panBauteilabmessungen.Size.Height + deltaY_Numeric)
                    .lblDeckelModus.Location = New Point(.liLabels(3).Location.X, .liLabels(3).Location.Y + 3)
                    .cboDeckelModus.Location = New Point(.cboDeckelModus.Location.X, .liLabels(3).Location.Y)
                    .liLabels(3).Location = New Point(.liLabels(3).Location.X, .liLabels(3).Location.Y + deltaY_Numeric + 3)
                    .liNumerics(3).Location = New Point(.liNumerics(3).Location.X, .liNumerics(3).Location.Y + deltaY_Numeric + 2)
                    .lblDeckelModus.Visible = True
                    .cboDeckelModus.Visible = True
                    .panBauteilabmessungen.Visible = True

                ' Same row insertion as the round shaft, but the lid-mode row takes the fifth
                ' field's slot among five fields, so the panel is 12 + 5 * 26 + 26 = 168 high at
                ' sff.Y = 1.
                Case cInputData.enElementTyp.SchachtKasten_Rechteckig

                    .panBauteilabmessungen.Location = pBauAbm_Offset_stand_alone
                    ii = 5
                    SetGeometrie_BauteilCtrlsVisible(True, ii)
                    .panBauteilabmessungen.Size = New Size(270, deltaY_GeomElement + ii * deltaY_Numeric)
                    .liLabels(0).Text = My.Resources.frmGeometrie_lblLaenge & ":"
                    .liLabels(1).Text = My.Resources.frmGeometrie_lblBreite & ":"
                    .liLabels(2).Text = My.Resources.frmGeometrie_lblHoehe & ":"
                    .liLabels(3).Text = My.Resources.frmGeometrie_lblWandDicke & ":"
                    .liLabels(4).Text = My.Resources.frmGeometrie_lblDeckelDicke & ":"
                    'Add one line for lblDeckelModus
                    .panBauteilabmessungen.Size = New Size(.panBauteilabmessungen.Size.Width, .panBauteilabmessungen.Size.Height + deltaY_Numeric)
                    .lblDeckelModus.Location = New Point(.liLabels(4).Location.X, .liLabels(4).Location.Y + 3)
                    .cboDeckelModus.Location = New Point(.cboDeckelModus.Location.X, .liLabels(4).Location.Y)
                    .liLabels(4).Location = New Point(.liLabels(4).Location.X, .liLabels(4).Location.Y + deltaY_Numeric + 3)
                    .liNumerics(4).Location = New Point(.liNumerics(4).Location.X, .liNumerics(4).Location.Y + deltaY_Numeric + 2)
                    .lblDeckelModus.Visible = True
                    .cboDeckelModus.Visible = True
                    .panBauteilabmessungen.Visible = True
            End Select

        End With
    End Sub

    ''' <summary>
    ''' Shows or hides the first ItemCount label and numeric pairs, with the count capped at the
    ''' number of numerics; liLabels must have at least that many entries. The lid-mode controls are
    ''' always hidden, so callers that need them must show them afterwards.
    ''' </summary>
    Private Sub SetGeometrie_BauteilCtrlsVisible(ByVal IsVisible As Boolean, ItemCount As Integer)
        With wGeometrie
            If ItemCount > .liNumerics.Count Then ItemCount = .liNumerics.Count
            For i As Integer = 0 To ItemCount - 1
                .liNumerics(i).Visible = IsVisible
                .liLabels(i).Visible = IsVisible
            Next
            .lblDeckelModus.Visible = False
            .cboDeckelModus.Visible = False
        End With
    End Sub

    ''' <summary>
    ''' Stacks every label and numeric 26 scaled px apart from ptLabelBase and ptNumericBase and
    ''' enables every numeric. For example, at sff.Y = 1 the pair with index 2 sits 52 px below the
    ''' base points. The label loop is bounded by liNumerics.Count.
    ''' </summary>
    Public Sub ResetControlsLocations()

        With wGeometrie
            Dim deltaY_Numeric As Integer = CInt(26 * .sff.Y)

            For i As Integer = 0 To .liNumerics.Count - 1
                .liLabels(i).Location = New Point(.ptLabelBase.X, .ptLabelBase.Y + deltaY_Numeric * i)
            Next

            For i As Integer = 0 To .liNumerics.Count - 1
                .liNumerics(i).Location = New Point(.ptNumericBase.X, .ptNumericBase.Y + deltaY_Numeric * i)
                .liNumerics(i).Enabled = True
            Next
        End With
    End Sub

    Private Sub panBackgroundBottom_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles panBackgroundBottom.Paint

        Dim gr As Graphics = e.Graphics
        Dim p1 As New Pen(SystemColors.ControlDark)
        'Gestrichelt Wenn Windows XP, Durchgehende Linie bei Vista
        'Modify GDI+ Dash Style to simulate Windows XP Separator Lines
        Dim dashValues(3) As Single
        ' A dash pattern of 1 on, 2 off gives a dotted separator, drawn 10 px from the top and
        ' inset 4 px on each side of the panel.
        dashValues(0) = 1 'Dot
        dashValues(1) = 2 ' Space
        dashValues(2) = 1 'Dot
        dashValues(3) = 2 ' Space
        p1.DashPattern = dashValues
        gr.DrawLine(p1, 4, 10, Me.panBackgroundBottom.Width - 4, 10)
        p1.DashStyle = Drawing2D.DashStyle.Solid
        p1.Dispose()

    End Sub

    ''' <summary>
    ''' Sets up the form for display: the tab icons, the tab height, the docked pages, their
    ''' background colour, the scroll position and the calculation-norm list.
    ''' </summary>
    Private Sub frmInput_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.tabMainInput.ImageList = BuildImageListFromResources_imgListAkapit()
        ' Near-white colour that the version check below applies to all six pages.
        Dim bkColor As Color = Color.FromArgb(252, 252, 254)

        ' The tab control is as tall as the stored wAnkeranordnung form height plus the tab header
        ' height.
        tabMainInput.Height = Me.frmAnkeranordnungHeight + tabMainInput.ItemSize.Height

        Call frmMain.DockWinInControl(wGeometrie, tpGeometrie)
        Call frmMain.DockWinInControl(wLastfall, tpLastfall)
        Call frmMain.DockWinInControl(wGewicht, tpGewicht)
        Call frmMain.DockWinInControl(wAnkerauswahl, tpAnkerSystem)
        Call frmMain.DockWinInControl(wAnkeranordnung, tpAnkerAnordnung)
        Call frmMain.DockWinInControl(wAuswahlAllgemein, tpAuswahlAllgemein)

        ' Re-reads the height after docking; the tab height above has already been set from the
        ' value stored when the field was initialised.
        frmAnkeranordnungHeight = frmAnkeranordnung.Height

        Dim sCurrentVersion As String = My.Computer.Info.OSVersion
        ' The part of the OS version string before the first dot is parsed, so "6.1.7601" gives 6.
        ' Above 4 the pages get the light background.
        Dim iMainVersion As Integer = CInt(sCurrentVersion.Split("."c)(0))

        If iMainVersion > 4 Then
            wGeometrie.BackColor = bkColor
            wLastfall.BackColor = bkColor
            wGewicht.BackColor = bkColor
            wAnkerauswahl.BackColor = bkColor
            wAnkeranordnung.BackColor = bkColor
            wAuswahlAllgemein.BackColor = bkColor

        Else
            wGeometrie.BackColor = SystemColors.Control
            wLastfall.BackColor = SystemColors.Control
            wGewicht.BackColor = SystemColors.Control
            wAnkerauswahl.BackColor = SystemColors.Control
            wAnkeranordnung.BackColor = SystemColors.Control
            wAuswahlAllgemein.BackColor = SystemColors.Control

        End If

        ' Starts the middle panel scrolled to the top.
        panBackgroundMiddle.VerticalScroll.Value = CInt(0)

        'Rechenvorschrift
        ImgCboBerechnVorschrift.ImageList = frmSplash.BuildImageListFromResources_imgListNationalFlags

        ImgCboBerechnVorschrift.BeginUpdate()
        ImgCboBerechnVorschrift.Items.Clear()
        ' Enum.GetNames returns the names ordered by underlying value, so position i is also the
        ' image index given to each entry.
        Dim norms As String() = [Enum].GetNames(GetType(cInputData.enCalculationNorm))
        For i As Integer = 0 To norms.GetLength(0) - 1
            'Special layout items
            If norms(i) = "TEST" Then
                ImgCboBerechnVorschrift.Items.Add(New ImageComboItem(norms(i)))
            Else
                ImgCboBerechnVorschrift.Items.Add(New ImageComboItem(norms(i), CType(i, Integer)))
            End If

        Next
        'Do not show norms that are not available yet
        ImgCboBerechnVorschrift.Items.RemoveAt(ImgCboBerechnVorschrift.Items.Count - 1)
        ' Selects the first remaining norm, which needs at least one entry to be left after the
        ' last is removed.
        ImgCboBerechnVorschrift.SelectedIndex = 0
        ImgCboBerechnVorschrift.EndUpdate()

    End Sub


    ''' <summary>
    ''' Draws the same dotted separator 2 px above the bottom of the general-data panel, across the
    ''' full width of the form.
    ''' </summary>
    Private Sub panAllgemPositionsDaten_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles panAllgemPositionsDaten.Paint

        Dim yPos As Integer = Me.panAllgemPositionsDaten.Height - 2
        Dim gr As Graphics = e.Graphics
        Dim p1 As New Pen(SystemColors.ControlDark)
        'Gestrichelt Wenn Windows XP, Durchgehende Linie bei Vista
        'Modify GDI+ Dash Style to simulate Windows XP Separator Lines
        Dim dashValues(3) As Single
        dashValues(0) = 1 'Dot
        dashValues(1) = 2 ' Space
        dashValues(2) = 1 'Dot
        dashValues(3) = 2 ' Space
        p1.DashPattern = dashValues
        gr.DrawLine(p1, 0, yPos, Me.Width, yPos)
        p1.DashStyle = Drawing2D.DashStyle.Solid
        p1.Dispose()

    End Sub

    ''' <summary>
    ''' Stores the new tab name in the shared cPreviewBase.DataSectionName, then raises preview
    ''' events when the tab left or the tab entered matches a section. The conditions are checked in
    ''' order, geometry, weight, then anchor arrangement, and only the first match acts. For
    ''' example, going from tpGewicht to tpAnkerAnordnung follows the weight branch, so the top view
    ''' is invalidated only if loads exist, whatever anchors are placed.
    ''' </summary>
    Private Sub tabMainInput_SelectedIndexChanged(sender As Object, e As EventArgs) Handles tabMainInput.SelectedIndexChanged

        cPreviewBase.DataSectionName = tabMainInput.SelectedTab.Name

        If Me.sDataSectionNameBackup = "tpGeometrie" Or cPreviewBase.DataSectionName = "tpGeometrie" Then

            RaiseEvent InvalidatePreview_TOP()

            Select Case frmMain.DataBox.LocalPosition.InputData.ElementTyp

                Case cInputData.enElementTyp.Wand_Standard,
                     cInputData.enElementTyp.Wand_Sandwich

                    ' Wall types also get the front preview invalidated when the geometry tab is
                    ' involved.
                    RaiseEvent InvalidatePreview_FRONT()

            End Select

        ElseIf Me.sDataSectionNameBackup = "tpGewicht" Or cPreviewBase.DataSectionName = "tpGewicht" Then

            Dim pl As cGeometrie_PlatteStandard = frmMain.DataBox.LocalPosition.InputData.GetCurrentGeometry()
            ' Leaving or entering the weight tab redraws the top view only when point or line
            ' loads exist.
            If pl.Punktlasten.Count > 0 Or pl.Linienlasten.Count > 0 Then
                RaiseEvent InvalidatePreview_TOP()
            End If

        ElseIf Me.sDataSectionNameBackup = "tpAnkerAnordnung" Or cPreviewBase.DataSectionName = "tpAnkerAnordnung" Then
            With frmMain.DataBox.LocalPosition
                ' The anchor tab redraws the top view only when at least one anchor position
                ' exists.
                If .InputData.AnkerLage.Count > 0 Then
                    RaiseEvent InvalidatePreview_TOP()
                End If
            End With
        End If

        ' Stored after the checks so that the next change compares against this tab.
        Me.sDataSectionNameBackup = cPreviewBase.DataSectionName

        ' The page to refill is chosen by tab position: 1 geometry, 2 weight, 3 load case, 4
        ' anchor arrangement, 5 anchor selection. Position 0 refreshes nothing here.
        If tabMainInput.SelectedIndex = 1 Then
            wGeometrie.DoPage()
        ElseIf tabMainInput.SelectedIndex = 2 Then
            wGewicht.DoPage()
        ElseIf tabMainInput.SelectedIndex = 3 Then
            wLastfall.DoPage()
        ElseIf tabMainInput.SelectedIndex = 4 Then
            wAnkeranordnung.DoPage()
        ElseIf tabMainInput.SelectedIndex = 5 Then
            wAnkerauswahl.DoPage()
        End If

    End Sub

    ''' <summary>
    ''' Refills the position name, the count and all six pages from the current data. The numAnzahl
    ''' handler is detached during the refill, so setting Value does not write Anzahl back or raise
    ''' InvalidateProperties. An exception from a page leaves the handler detached.
    ''' </summary>
    Public Sub DoPage()
        Me.RemoveEventHandlers()

        With frmMain.DataBox.LocalPosition.InputData.Allgemein
            Me.txtPositionsName.Text = .Name
            Me.numAnzahl.Value = .Anzahl
        End With

        ' wAuswahlAllgemein is refreshed first, with cboVerwendung as the starting control.
        wAuswahlAllgemein.DoPage(wAuswahlAllgemein.cboVerwendung)
        wGeometrie.DoPage()
        wGewicht.DoPage()
        wLastfall.DoPage()
        wAnkeranordnung.DoPage()
        wAnkerauswahl.DoPage()
        Me.AddEventHandlers()
    End Sub

    ''' <summary>
    ''' Refreshes one page, chosen by the runtime type of frm. Only the type is used, so this form's
    ''' own instance is refreshed even when frm is another instance. An unmatched type refreshes
    ''' nothing, but the handler is still removed and re-added.
    ''' </summary>
    Public Sub DoPage(ByVal frm As System.Windows.Forms.Form)

        Me.RemoveEventHandlers()

        If TypeOf frm Is frmAuswahlAllgemein Then
            wAuswahlAllgemein.DoPage(wAuswahlAllgemein.cboVerwendung)

        ElseIf TypeOf frm Is frmGeometrie Then
            wGeometrie.DoPage()

        ElseIf TypeOf frm Is frmGewicht Then
            wGewicht.DoPage()

        ElseIf TypeOf frm Is frmLastfall Then
            wLastfall.DoPage()

        ElseIf TypeOf frm Is frmAnkeranordnung Then
            wAnkeranordnung.DoPage()

        ElseIf TypeOf frm Is frmAnkerauswahl Then
            wAnkerauswahl.DoPage()
        End If

        Me.AddEventHandlers()
    End Sub

    ''' <summary>
    ''' Must stay paired with RemoveEventHandlers. The constructor attaches the handler once and
    ''' each DoPage removes it before adding it again; adding it twice would run
    ''' numAnzahl_ValueChanged twice per change.
    ''' </summary>
    Private Sub AddEventHandlers()
        AddHandler numAnzahl.ValueChanged, AddressOf numAnzahl_ValueChanged

    End Sub

    ''' <summary>
    ''' Removing a delegate that is not attached does nothing, so this is harmless before the first
    ''' AddHandler.
    ''' </summary>
    Private Sub RemoveEventHandlers()
        RemoveHandler numAnzahl.ValueChanged, AddressOf numAnzahl_ValueChanged

    End Sub

    Private Sub panBackgroundMiddle_Scroll(sender As Object, e As ScrollEventArgs) Handles panBackgroundMiddle.Scroll
        iVertScrollPosition = panBackgroundMiddle.VerticalScroll.Value
    End Sub


    ''' <summary>
    ''' Writes the spinner value into Allgemein.Anzahl and notifies the owner. CType from Decimal to
    ''' Integer rounds half to even, so 2.5 becomes 2; the handler is attached only outside DoPage
    ''' refills.
    ''' </summary>
    Private Sub numAnzahl_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        With frmMain.DataBox.LocalPosition.InputData.Allgemein
            .Anzahl = CType(CType(sender, NumericUpDown).Value, Integer)
            RaiseEvent InvalidateProperties()
        End With
    End Sub

    Private Sub txtPositionsName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Sizes the general-data panel to end 15 px below numAnzahl and places the tab control 13 px
    ''' below that panel. It then attaches the count handler and builds the image lists that the
    ''' element-type handler reads through frmAuswahlAllgemein, so they exist before any
    ''' ElementTypChanged can arrive.
    ''' </summary>
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        Me.panAllgemPositionsDaten.Size = New Size(Me.panAllgemPositionsDaten.Width, numAnzahl.Location.Y + numAnzahl.Height + 15)
        Me.tabMainInput.Location = New Point(Me.tabMainInput.Location.X, Me.panAllgemPositionsDaten.Location.Y + Me.panAllgemPositionsDaten.Height + 13)
        Me.AddEventHandlers()

        frmAuswahlAllgemein.imgListElementTyp_dark_blue = wAuswahlAllgemein.BuildImageListFromResources_imgListElementTyp_dark_blue
        frmAuswahlAllgemein.imgList_Poster = wAuswahlAllgemein.BuildImageListFromResources_imgList_Poster
        frmAuswahlAllgemein.imgListVerwendung = wAuswahlAllgemein.BuildImageListFromResources_imgListVerwendung

    End Sub

#Region "Toolbar"

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
    End Sub

    ''' <summary>
    ''' Raised by btnAdoptPosition.
    ''' </summary>
    Public Event AdoptPosition()
    ''' <summary>
    ''' Raised after numAnzahl changes the stored count.
    ''' </summary>
    Public Event InvalidateProperties()


#End Region

    Private Sub btnAdoptPosition_Click(sender As Object, e As EventArgs) Handles btnAdoptPosition.Click
        RaiseEvent AdoptPosition()
    End Sub


    ''' <summary>
    ''' In automatic anchor mode the anchor positions are computed before the full calculation, so
    ''' the calculation uses them. The anchor arrangement page, tab position 4, is refilled only
    ''' while it is the selected tab, and the whole preview is invalidated afterwards.
    ''' </summary>
    Private Sub btnCalculatePosition_Click(sender As Object, e As EventArgs) Handles btnCalculatePosition.Click
        With frmMain.DataBox
            If .LocalPosition.InputData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.automatisch Then

                .Calculation.CalculateAnchorPositions_AutoMode()

            End If
            .Calculation.Calculate()

            If tabMainInput.SelectedIndex = 4 Then
                wAnkeranordnung.DoPage()
            End If
            RaiseEvent InvalidatePreviewPane()

        End With
    End Sub


    ''' <summary>
    ''' The arguments are the display texts of the selection combo boxes, not enum values.
    ''' </summary>
    Public Event ElementTypChanged(ByVal verwendung As String, ByVal hebendesElement As String, ByVal elementTyp As String)
    Public Event LastfallChanged(ByVal lastfall As String)
    Public Event AnkersystemChanged(ByVal ankersystem As String)
    ''' <summary>
    ''' Raised for the top view: by the geometry and anchor pages and by tab changes that pass the
    ''' checks.
    ''' </summary>
    Public Event InvalidatePreview_TOP()
    Public Event InvalidatePreview_FRONT()
    Public Event InvalidatePreviewPane()
    Public Event InvalidateResults()
    Public Event SelectedAnchorChanged()

End Class
