' Shows calculation results, comparison tables of selectable anchors and parts lists. It switches
' between a list view with an anchor picture, a data grid and an error strip at the top.
' UpdateResults is the entry point: with no current position it hides the panels. Otherwise
' cResultsDisplay fills the list, picture and error label, SetResultsPanel_v1 picks the visible
' controls from ResultsViewMode, DetailsViewMode and the error code, and
' RestoreDataSourceOfResultsTable rebinds dgvResults. Clicking a comparison row writes the chosen
' anchor into the input data and raises SelectedAnchorChanged. Results and input are read through
' frmMain.DataBox.LocalPosition.
Imports TPA3.cResultsDisplay

''' <summary>
''' Anchor images and view modes are kept in cResultsDisplay. The form holds only layout numbers and
''' the help text.
''' </summary>
Public Class frmResults


  'Methoden-Übersicht:

  'Declarations
  'Function       BuildImageListFromResources_imgListErrorIcons
  'Function       BuildImageListFromResources_imgListAnchors
  'Sub            SetAppStrings
  'Sub            New
  'Sub            TuneDataGridView
  'Sub            RestoreDataSourceOfResultsTable
  'Sub            dgvResults_Click
  'Sub            TabControl1_DrawItem
  'Sub            SetResultsPanel_v1
  'Sub            SetResultsPanel_v2
  'Sub            UpdateResults
  'Sub            UpdateCalcResultsTable
  'Sub            panResultsList_SizeChanged
  'Sub            lblErrorText_ClientSizeChanged
  'Sub            linkErrorInfo_LinkClicked
  'Sub            panErrors_Paint


  Private liInfoText_NoAnchorSelected As New List(Of String)
  ''' <summary>
  ''' Smallest width lstResults may take. panResultsList_SizeChanged grows the list beyond it but
  ''' resets to it when the panel is too narrow.
  ''' </summary>
  Private widthMIN_List As Single = 580
  ''' <summary>
  ''' Column 1 width. The list width minus this gives column 2 when the list is widened, so it must
  ''' match the 220 assigned to column 1 in New and UpdateCalcResultsTable.
  ''' </summary>
  Private Const widthMIN_Col1 As Single = 220
  ''' <summary>
  ''' Column 2 width at minimum list width: 580 - 220 = 360, so both columns fill exactly
  ''' widthMIN_List.
  ''' </summary>
  Private widthMIN_Col2 As Single = 360
  ''' <summary>
  ''' Horizontal space kept free between panResults' width and the list width.
  ''' </summary>
  Private ListOffset As Integer = 64

  Private tblCalcResults As New DataTable("CalcResults")
  ''' <summary>
  ''' Label height for which panErrors was last sized. Starting at 0 makes the first label size
  ''' change always resize the panel.
  ''' </summary>
  Private errorPanelHeight As Integer = 0
  ''' <summary>
  ''' Extra height added to the error label's height to get the panel height, half above and half
  ''' below the centred label.
  ''' </summary>
  Private errorPanelOffset As Integer = 16

  ''' <summary>
  ''' Raised only after a comparison row click has stored the new anchor marking and
  ''' frmMain.AnchorSelIndex.
  ''' </summary>
  Public Event SelectedAnchorChanged()


  ''' <summary>
  ''' Icons are looked up by position through lblErrorIcon.ImageIndex, so the Add order (0 to 3)
  ''' must stay in step with the index values used for it.
  ''' </summary>
  Private Function BuildImageListFromResources_imgListErrorIcons() As ImageList
    'erzeuge neue ImageList
    Dim imgList As New ImageList
    'füge Grafiken beliebig hinzu
    With imgList.Images
      .Add(My.Resources.Complete_OK_26x26)
      .Add(My.Resources.CriticalError_26x26)
      .Add(My.Resources.Information_26x26)
      .Add(My.Resources.Warning_26x26)
    End With
    Return imgList
  End Function


  ''' <summary>
  ''' Images are keyed by name, so lookups go by these strings rather than by position. The list is
  ''' handed to cResultsDisplay in New.
  ''' </summary>
  Private Function BuildImageListFromResources_imgListAnchors() As ImageList
    'erzeuge neue ImageList
    Dim imgList As New ImageList
    'füge Grafiken beliebig hinzu
    With imgList.Images
      .Add("LANLADEX_Magazinrohranker_6070_", My.Resources.LANLADEX_Magazinrohranker_6070_)
      .Add("LANLADEX_Aufstellanker_6006_", My.Resources.LANLADEX_Aufstellanker_6006_)
      .Add("LANLADEX_Doppelkopfanker_6000_D", My.Resources.LANLADEX_Doppelkopfanker_6000_D)
      .Add("LANLADEX_DSM_Anker_6073_", My.Resources.LANLADEX_DSM_Anker_6073_)
      .Add("LANLADEX_Gekropfte_KK_Anker_6002_", My.Resources.LANLADEX_Gekropfte_KK_Anker_6002_)
      .Add("LANLADEX_KK_Stabanker_gekropft_6052_", My.Resources.LANLADEX_KK_Stabanker_gekropft_6052_)
      .Add("LANLADEX_Kugelkopf_Augenanker_6001_", My.Resources.LANLADEX_Kugelkopf_Augenanker_6001_)
      .Add("LANLADEX_Kugelkopf_Plattenanker_6010_", My.Resources.LANLADEX_Kugelkopf_Plattenanker_6010_)
      .Add("LANLADEX_Kugelkopf_Stabanker_6050_", My.Resources.LANLADEX_Kugelkopf_Stabanker_6050_)
      .Add("LANLADEX_Kugelkopfanker_6000_", My.Resources.LANLADEX_Kugelkopfanker_6000_)
      .Add("Blank", My.Resources.Blank)
      .Add("Hulsen_Stabanker_6319_", My.Resources.Hulsen_Stabanker_6319_)
      .Add("Obvotra_Aufstellanker_TPA_FA", My.Resources.Obvotra_Aufstellanker_TPA_FA)
      .Add("Obvotra_Aufstellanker_TPA_FE", My.Resources.Obvotra_Aufstellanker_TPA_FE)
      .Add("Obvotra_Doppelkopfanker_TPA_FD", My.Resources.Obvotra_Doppelkopfanker_TPA_FD)
      .Add("Obvotra_Flachfussanker_TPA_FF", My.Resources.Obvotra_Flachfussanker_TPA_FF)
      .Add("Obvotra_Garagenanker_TPA_FG", My.Resources.Obvotra_Garagenanker_TPA_FG)
      .Add("Obvotra_Plattenanker_TPA_FP", My.Resources.Obvotra_Plattenanker_TPA_FP)
      .Add("Obvotra_Sandwichanker_TPA_FX", My.Resources.Obvotra_Sandwichanker_TPA_FX)
      .Add("Obvotra_Spreizanker_TPA_FS", My.Resources.Obvotra_Spreizanker_TPA_FS)
      .Add("Obvotra_Universallanker_TPA_FU", My.Resources.Obvotra_Universallanker_TPA_FU)
      .Add("Obvotra_Zweilochanker_TPA_FZ", My.Resources.Obvotra_Zweilochanker_TPA_FZ)
      .Add("HD_HD_Anker_6360_", My.Resources.HD_HD_Anker_6360_)
      .Add("HD_HD_Anker_6360k_", My.Resources.HD_HD_Anker_6360k_)
      .Add("HD_HD_Hebehulse_6376", My.Resources.HD_HD_Hebehulse_6376)
      .Add("HD_HD_Plattenanker_6370", My.Resources.HD_HD_Plattenanker_6370)
      .Add("HD_HD_Stabanker_6361", My.Resources.HD_HD_Stabanker_6361)
      .Add("Hulsen_Combianker_6351_", My.Resources.Hulsen_Combianker_6351_)
      .Add("Hulsen_Hebehulse_6372_", My.Resources.Hulsen_Hebehulse_6372_)
      .Add("Hulsen_Hulsenplattenanker_6346_", My.Resources.Hulsen_Hulsenplattenanker_6346_)
      .Add("Hulsen_Kronenanker_6380_", My.Resources.Hulsen_Kronenanker_6380_)
      .Add("LANLADEX_DKR_Anker_6003_", My.Resources.LANLADEX_DKR_Anker_6003_)
    End With

    ' Every image is served from the list at 144×144 pixels whatever its source size.
    imgList.ImageSize = New Size(144, 144)

    Return imgList
  End Function


  ''' <summary>
  ''' Builds the help lines shown by linkErrorInfo_LinkClicked for the "no anchor selected" error.
  ''' The list is cleared first so repeated calls don't append duplicates. Empty strings act as
  ''' blank lines between an intro, four numbered causes with indented "&gt;&gt;" tips, and a
  ''' closing line.
  ''' </summary>
  Private Sub SetAppStrings()
    'Info-Text zusammensetzen (Begründungen, wenn kein Anker ausgewählt ist):
    liInfoText_NoAnchorSelected.Clear()
    liInfoText_NoAnchorSelected.Add(My.Resources.frmResults_Infotext_NoAnchorSelected_Line01)
    liInfoText_NoAnchorSelected.Add("")
    liInfoText_NoAnchorSelected.Add(My.Resources.frmResults_Infotext_NoAnchorSelected_Line02)
    liInfoText_NoAnchorSelected.Add("")
    liInfoText_NoAnchorSelected.Add("1. " & My.Resources.frmResults_Infotext_NoAnchorSelected_Line03_AnkerlastZuHoch)
    liInfoText_NoAnchorSelected.Add("      >> " & My.Resources.frmResults_Infotext_NoAnchorSelected_Line04_AnkerlastZuHoch_Tip1)
    liInfoText_NoAnchorSelected.Add("      >> " & My.Resources.frmResults_Infotext_NoAnchorSelected_Line05_AnkerlastZuHoch_Tip2)
    liInfoText_NoAnchorSelected.Add("      >> " & My.Resources.frmResults_Infotext_NoAnchorSelected_Line06_AnkerlastZuHoch_Tip3)
    liInfoText_NoAnchorSelected.Add("      >> " & My.Resources.frmResults_Infotext_NoAnchorSelected_Line07_AnkerlastZuHoch_Tip4)
    liInfoText_NoAnchorSelected.Add("")
    liInfoText_NoAnchorSelected.Add("2. " & My.Resources.frmResults_Infotext_NoAnchorSelected_Line08_RandabstandZuKlein)
    liInfoText_NoAnchorSelected.Add("      >> " & My.Resources.frmResults_Infotext_NoAnchorSelected_Line09_RandabstandZuKlein_Tip1)
    liInfoText_NoAnchorSelected.Add("")
    liInfoText_NoAnchorSelected.Add("3. " & My.Resources.frmResults_Infotext_NoAnchorSelected_Line10_AchsabstandZuKlein)
    liInfoText_NoAnchorSelected.Add("      >> " & My.Resources.frmResults_Infotext_NoAnchorSelected_Line11_AchsabstandZuKlein_Tip1)
    liInfoText_NoAnchorSelected.Add("")
    liInfoText_NoAnchorSelected.Add("4. " & My.Resources.frmResults_Infotext_NoAnchorSelected_Line12_BauteildickeZuKlein)
    liInfoText_NoAnchorSelected.Add("      >> " & My.Resources.frmResults_Infotext_NoAnchorSelected_Line13_BauteildickeZuKlein_Tip1)
    liInfoText_NoAnchorSelected.Add("")
    liInfoText_NoAnchorSelected.Add(My.Resources.frmResults_Infotext_NoAnchorSelected_Line14)
  End Sub


  Private Sub lstResults_Resize(sender As Object, e As EventArgs) Handles lstResults.Resize
    ' Keeps the anchor picture directly under the list whenever the list changes height.
    picAnchor.Location = New Point(picAnchor.Location.X, lstResults.Location.Y + lstResults.Height)
  End Sub


  ''' <summary>
  ''' The dialog is disposed explicitly because a form shown with ShowDialog is only hidden, not
  ''' disposed, when closed.
  ''' </summary>
  Private Sub btnFullResults_Click(sender As Object, e As EventArgs)
    Dim frmFullResults As New frmResultsDataset
    frmFullResults.ShowDialog()
    frmFullResults.Dispose()
  End Sub


  ''' <summary>
  ''' InitializeComponent must run first, because everything after it sizes, docks or binds designer
  ''' controls. The constructor also binds dgvResults, which in currentPosition mode needs
  ''' frmMain.DataBox.LocalPosition to exist already.
  ''' </summary>
  Public Sub New()
    InitializeComponent()
    lblErrorIcon.ImageList = BuildImageListFromResources_imgListErrorIcons()

    Me.SetAppStrings()

    'calculate width of link label text:
    Dim myGraphics As Graphics = Me.CreateGraphics
    ' Link width is the measured text width plus 16 px. For example, text measuring 84.3 px gives
    ' CInt(100.3) = 100.
    linkErrorInfo.Width = CInt(myGraphics.MeasureString(linkErrorInfo.Text, linkErrorInfo.Font).Width + 16)
    myGraphics.Dispose()
    ' The error text takes the remaining panel width less an 8 px gap, and the link sits 8 px to
    ' its right. For example, panel 700, label at X 40, link 100 gives a label 552 wide and the
    ' link at 600.
    lblErrorText.Width = panErrors.Width - lblErrorText.Location.X - linkErrorInfo.Width - 8
    linkErrorInfo.Location = New Point(lblErrorText.Right + 8, linkErrorInfo.Location.Y)

    '...und Spaltenbreiten regeln:
    lstResults.Width = CInt(widthMIN_List)
    ' Columns 1 and 2 (220 + 360) together fill the 580 px list width.
    lstResults.Columns(1).Width = 220
    lstResults.Columns(2).Width = CInt(widthMIN_Col2)

    'Zuweisen und Regeln aller gedockter child-Fenster:
    panErrors.Dock = DockStyle.Top
    lblDockHelper.Dock = DockStyle.Top
    panResults.Dock = DockStyle.Fill
    dgvResults.Dock = DockStyle.Fill
    dgvCalcResults.Dock = DockStyle.Fill

    ' Both grids stay hidden until SetResultsPanel_v1 or SetResultsPanel_v2 decides what to show.
    dgvResults.Visible = False
    dgvCalcResults.Visible = False
    RestoreDataSourceOfResultsTable(dgvResults)

    ' Shared assignment: cResultsDisplay draws anchor pictures from this list for every caller.
    cResultsDisplay.imgList = BuildImageListFromResources_imgListAnchors
  End Sub


  ''' <summary>
  ''' Lets the grid measure content widths, then fixes them and applies limits. Parts lists get at
  ''' least 80 px, plus 20 px for "Ankersystem", "Bestell-Nr" and "Lastgruppe_t". Other views are
  ''' clamped to 80–160 px, plus 20 for "Lastgruppe_t". For example, a measured 45 becomes 80, and a
  ''' 150 "Lastgruppe_t" becomes 170.
  ''' </summary>
  Private Shared Sub TuneDataGridView(ByRef dgv As DataGridView)
    dgv.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
    Dim ColumnWithList As New List(Of Integer)
    dgv.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
    ' Widths are read while AllCells sizing is active, so they reflect the cell contents.
    For i As Integer = 0 To dgv.Columns.Count - 1
      ColumnWithList.Add(dgv.Columns(i).Width)
    Next
    Dim headerheight As Integer
    ' Auto sizing is switched off before assigning, so the widths set below stay instead of being
    ' recomputed and the user can drag columns.
    dgv.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
    If cResultsDisplay.ResultsViewMode = enResultsViewMode.partsList Then
      For i As Integer = 0 To ColumnWithList.Count - 1
        dgv.Columns(i).Width = ColumnWithList(i)
        If dgv.Columns(i).Width < 80 Then
          dgv.Columns(i).Width = 80
        End If
        If dgv.Columns(i).Name = "Ankersystem" Then
          dgv.Columns(i).Width += 20
        End If
        If dgv.Columns(i).Name = "Bestell-Nr" Then
          dgv.Columns(i).Width += 20
        End If
        If dgv.Columns(i).Name = "Lastgruppe_t" Then
          dgv.Columns(i).Width += 20
        End If
      Next
    Else
      For i As Integer = 0 To ColumnWithList.Count - 1
        dgv.Columns(i).Width = ColumnWithList(i)
        If dgv.Columns(i).Width > 160 Then
          dgv.Columns(i).Width = 160
        ElseIf dgv.Columns(i).Width < 80 Then
          dgv.Columns(i).Width = 80
        End If
        If dgv.Columns(i).Name = "Lastgruppe_t" Then
          dgv.Columns(i).Width += 20
        End If
      Next
    End If
    ' Header height is taken while it is still auto sized. It is then made user-resizable but
    ' never lower than 36 px.
    headerheight = dgv.ColumnHeadersHeight
    dgv.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.EnableResizing
    If headerheight < 36 Then
      dgv.ColumnHeadersHeight = 36
    Else
      dgv.ColumnHeadersHeight = headerheight
    End If

  End Sub


  ''' <summary>
  ''' Unbinds first, so the grid is empty for any mode not handled here (dataList, or a
  ''' currentPosition detail mode other than the two comparisons). Centre alignment is reset before
  ''' binding. Headers and widths are set after binding, because SetColumnHeaders and
  ''' TuneDataGridView work on the bound columns.
  ''' </summary>
  Public Shared Sub RestoreDataSourceOfResultsTable(ByRef dgv As DataGridView)

    dgv.DataSource = Nothing
    dgv.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
    dgv.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

    Select Case ResultsViewMode

      Case enResultsViewMode.currentPosition

        Dim res As cResults = frmMain.DataBox.LocalPosition.Results

        Select Case DetailsViewMode

          Case cResultsDisplay.enDetailsViewMode.vergleich_ankerabmessungen
            dgv.DataSource = res.dsSelAnchors_Ankerdetails

          Case cResultsDisplay.enDetailsViewMode.vergleich_bewehrung
            dgv.DataSource = res.dsSelAnchors_Bewehrung

        End Select

        ' Both comparison datasets are read through the same table name, "SelectedAnchors".
        dgv.DataMember = "SelectedAnchors"

        'Spaltenüberschriften des dgvData setzen
        cResultsDisplay.SetColumnHeaders(dgv)

        TuneDataGridView(dgv)

        If Not dgv.DataSource Is Nothing Then
          ' Row matching always uses the Ankerdetails table even when the grid shows the Bewehrung
          ' dataset. It relies on both listing the anchors in the same order as the grid rows.
          Dim tbl0 As DataTable = res.dsSelAnchors_Ankerdetails.Tables("SelectedAnchors")
          Dim columnname_ArtBez As String = GetFullColumnName(tbl0, "Artikelbezeichnung", 0)
          Dim AnchorMarking As String = frmMain.DataBox.LocalPosition.InputData.SelectedAnchorMarking
          Dim Rowcount As Integer = tbl0.Rows.Count
          ' Mono keeps the row selected on binding when another row is selected below, so only the
          ' marked anchor's row stays selected for dgvResults_Click.
          dgv.ClearSelection()
          ' If matching or selecting throws, the grid is left unbound rather than half selected.
          Try
            For k As Integer = 0 To Rowcount - 1
              ' Equals compares the boxed cell value with the marking string, so a DBNull or
              ' non-string cell never matches.
              If tbl0.Rows(k).Item(columnname_ArtBez).Equals(AnchorMarking) Then
                dgv.Rows(k).Selected = True
              End If
            Next
          Catch ex As Exception
            dgv.DataSource = Nothing
          End Try


        End If
        res = Nothing


      Case enResultsViewMode.partsList

        Dim res As cResults = frmMain.DataBox.LocalPosition.Results
        Select Case DetailsViewMode
          Case enDetailsViewMode.stueckliste_artikel
            dgv.DataSource = res.Listing.dsListing
            dgv.DataMember = "Stueckliste_Artikel"
            'Spaltenüberschriften des dgvData setzen
            cResultsDisplay.SetColumnHeaders(dgv)
            TuneDataGridView(dgv)
            ' Text columns are left aligned by position (0, 1, 3 here; 0, 1, 2, 4 below), which
            ' depends on the column order of each listing table.
            dgv.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

          Case enDetailsViewMode.steuckliste_positionen
            dgv.DataSource = res.Listing.dsListing
            dgv.DataMember = "Stueckliste_Positionen"
            'Spaltenüberschriften des dgvData setzen
            cResultsDisplay.SetColumnHeaders(dgv)
            TuneDataGridView(dgv)
            dgv.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

        End Select

        res = Nothing

      ' Nothing is bound for the data list, so the grid keeps the Nothing data source set at the
      ' top.
      Case enResultsViewMode.dataList

    End Select
  End Sub


  ''' <summary>
  ''' Whichever grid raised the click, the selection is read from dgvResults. Only the comparison
  ''' views change the selected anchor.
  ''' </summary>
  Private Sub dgvResults_Click(sender As Object, e As EventArgs) Handles dgvResults.Click, dgvPrintResults.Click
    'welche Zeile wurde selektiert? szenariospeziell
    Select Case ResultsViewMode

      Case enResultsViewMode.currentPosition

        If dgvResults.SelectedRows.Count > 0 Then
          Dim res As cResults = frmMain.DataBox.LocalPosition.Results
          Dim inp As cInputData = frmMain.DataBox.LocalPosition.InputData
          ' The grid row index is used directly as a table row index, so the grid rows must be in
          ' table order (for example, not re-sorted).
          Dim selRowIndex As Integer = dgvResults.SelectedRows(0).Index

          'je nach Ansicht die richtigen Inhalte als "Ankeranzeige" setzen:
          Dim tbl_Ankerdetails As DataTable = res.dsSelAnchors_Ankerdetails.Tables("SelectedAnchors")
          Dim tbl_Bewehrung As DataTable = res.dsSelAnchors_Bewehrung.Tables("SelectedAnchors")
          Dim columnname_ArtBez_AnkDetails As String = GetFullColumnName(tbl_Ankerdetails, "Artikelbezeichnung", 0)
          Dim columnname_ArtBez_Bewehrung As String = GetFullColumnName(tbl_Bewehrung, "Artikelbezeichnung", 0)


          Select Case DetailsViewMode
            Case enDetailsViewMode.vergleich_ankerabmessungen
              inp.SelectedAnchorMarking = CStr(tbl_Ankerdetails.Rows(selRowIndex).Item(columnname_ArtBez_AnkDetails))
            Case enDetailsViewMode.vergleich_bewehrung
              inp.SelectedAnchorMarking = CStr(tbl_Bewehrung.Rows(selRowIndex).Item(columnname_ArtBez_Bewehrung))
            ' Other detail modes leave the marking, AnchorSelIndex and the event untouched.
            Case Else
              Exit Sub
          End Select

          ' The index is stored after the marking so that listeners of SelectedAnchorChanged see
          ' both values updated.
          frmMain.AnchorSelIndex = selRowIndex

          'Ereignis auslösen: "SelectedAnchorChanged"
          RaiseEvent SelectedAnchorChanged()

        End If

    End Select
  End Sub


  Private Sub TabControl1_DrawItem(sender As Object, e As DrawItemEventArgs)
    'assign new text and figure out which page of the tab control is selected.
    Dim tabctrl = DirectCast(sender, TabControl)
    Dim gfx As Graphics = e.Graphics
    ' Draws each tab's caption in black inside its bounds. This only takes effect when the tab
    ' control is owner-drawn and wired to this handler.
    gfx.DrawString(tabctrl.TabPages(e.Index).Text, e.Font, Brushes.Black, e.Bounds)
  End Sub


  Private Sub UpdateResultsViewModeCaption()
    ' Caption is three spaces, the translated result mode, " / ", then the translated detail mode,
    ' both looked up by enum name via ToString.
    lblResultsViewMode.Text = "   " & cResultsDisplay.GetUebersetzung_enResultsViewMode(ResultsViewMode.ToString) & "  /  " & cResultsDisplay.GetUebersetzung_enDetailsViewMode(DetailsViewMode.ToString)
  End Sub


  ''' <summary>
  ''' Sets visibility for the current modes. The list is shown and the error strip is hidden with a
  ''' Window background by default. Any Exit Sub below skips the caption update and the Last*
  ''' bookkeeping, and leaves that background in place.
  ''' </summary>
  Private Sub SetResultsPanel_v1()

    Dim dBox As cDataBox = frmMain.DataBox

    'alte Anzeige auf Null setzen, um neuen Tab mit der ScrollBar schön einstellen zu können
    If LastDetailsViewMode <> DetailsViewMode Then
      panResults.AutoScrollPosition = New Point(0, 0)
      panResults.Invalidate()
    End If

    lstResults.Visible = True
    panErrors.BackColor = SystemColors.Window
    panErrors.Visible = False

    Select Case ResultsViewMode

      Case enResultsViewMode.currentPosition

        'Anzeigen festlegen in Abhängigkeit vom Systemzustand:
        'Ergebnisse aufgrund Fehler?

        'Fehlertext setzen und anzeigen
        If ErrorCode <> enErrorCode.none Then
          If ErrorCode = enErrorCode.noAnchorSelected Then
            linkErrorInfo.Visible = True
          Else
            linkErrorInfo.Visible = False
          End If

          panErrors.Visible = True
        End If

        ' With an input error the list is emptied rather than showing stale results.
        If ErrorCode = enErrorCode.inputError Then
          lstResults.BeginUpdate()
          lstResults.Items.Clear()
          lstResults.EndUpdate()
        End If

        'Bei Systemzustandswechsel Anzeige an den oberen Rand bringen u. FehlerAnzeige ggf. ausblenden:
        If ((LastErrorCode = enErrorCode.none And ErrorCode = enErrorCode.none) Or
            (LastErrorCode <> enErrorCode.none And ErrorCode <> enErrorCode.none)) = False Then

          'neuer Zustand ist etwas anderes als vorher, also auf "top" zurücksetzen:
          panResults.VerticalScroll.Value = 0

          ' Reached only when the state flipped between error and no error (the test is an
          ' exclusive or written as Not(both none Or both not none)). For example, previous none
          ' and now noAnchorSelected scrolls to the top and shows the error strip and the dock
          ' helper.
          If ErrorCode = enErrorCode.none Then
            panErrors.Visible = False
            lblDockHelper.Visible = False
          Else
            panErrors.Visible = True
            lblDockHelper.Visible = True
          End If

        End If

        ' The list-based views (calculations, anchor details) use panResults, and only anchor
        ' details shows the picture. The comparison views swap panResults for the grid.
        Select Case DetailsViewMode
          Case enDetailsViewMode.berechnungen
            lblDockHelper.Visible = True
            dgvResults.Visible = False
            panResults.Visible = True
            picAnchor.Visible = False

          Case enDetailsViewMode.ankerdetails
            lblDockHelper.Visible = True
            dgvResults.Visible = False
            panResults.Visible = True
            picAnchor.Visible = True

          Case enDetailsViewMode.vergleich_ankerabmessungen
            lblDockHelper.Visible = False
            panResults.Visible = False
            dgvResults.Visible = True

          Case enDetailsViewMode.vergleich_bewehrung
            lblDockHelper.Visible = False
            panResults.Visible = False
            dgvResults.Visible = True

          Case Else
            Exit Sub

        End Select


      Case enResultsViewMode.dataList
        'Übergabe an dgvData:
        '- Datasource
        panErrors.Visible = False

        ' Both data list variants use the same panel layout; any other detail mode aborts.
        Select Case DetailsViewMode
          Case enDetailsViewMode.datenliste_aktuellePosition, enDetailsViewMode.datenliste_allePositionen  '<- nutzt die gleiche Eingabemaske!
            'you made it!!
          Case Else
            Exit Sub
        End Select

        dgvResults.Visible = False
        picAnchor.Visible = False
        lblDockHelper.Visible = True
        panResults.Visible = True


      Case enResultsViewMode.partsList
        'Übergabe an dgvData:
        '- Datasource
        'Denn: es gibt nur die Ansicht in der Tabelle, nix daneben!

        panErrors.Visible = False

        Select Case DetailsViewMode
          Case enDetailsViewMode.stueckliste_artikel, enDetailsViewMode.steuckliste_positionen
            'you made it!!
          Case Else
            Exit Sub
        End Select

        ' Parts lists show only the grid, with nothing beside it.
        lblDockHelper.Visible = False
        panResults.Visible = False
        dgvResults.Visible = True

    End Select

    ' Remembered so the next call can detect detail-view changes and error/no-error transitions.
    LastErrorCode = ErrorCode
    LastDetailsViewMode = DetailsViewMode

    'Titelzeile setzen
    UpdateResultsViewModeCaption()

    ' Final background of the error strip once a layout has been chosen.
    panErrors.BackColor = SystemColors.Info

    dBox = Nothing

  End Sub


  ''' <summary>
  ''' Alternative layout that hides everything first and shows grids only. dgvCalcResults replaces
  ''' panResults for calculations, anchor details and data lists. Error transitions toggle only the
  ''' error strip, with no scroll reset.
  ''' </summary>
  Private Sub SetResultsPanel_v2()
    Dim dBox As cDataBox = frmMain.DataBox
    panResults.Visible = False
    dgvResults.Visible = False
    dgvCalcResults.Visible = False
    lblDockHelper.Visible = False

    Select Case ResultsViewMode

      Case enResultsViewMode.currentPosition

        'Steuerung der Anzeigen in Abhängigkeit vom Systemzustand:
        'Ergebnisse aufgrund Fehler?

        'Fehlertext setzen und Fehlerpanel anzeigen
        If ErrorCode <> enErrorCode.none Then
          lblDockHelper.Visible = True
          panErrors.Visible = True
          If ErrorCode = enErrorCode.noAnchorSelected Then
            linkErrorInfo.Visible = True
          Else
            linkErrorInfo.Visible = False
          End If
        End If

        'Bei Systemzustandswechsel Fehler-PANEL ggf. anpassen
        If ((LastErrorCode = enErrorCode.none And ErrorCode = enErrorCode.none) Or
            (LastErrorCode <> enErrorCode.none And ErrorCode <> enErrorCode.none)) = False Then

          ' Same exclusive-or transition test as in SetResultsPanel_v1. Here it only shows or
          ' hides the error strip.
          If ErrorCode = enErrorCode.none Then
            panErrors.Visible = False
          Else
            panErrors.Visible = True
          End If

        End If

        Select Case DetailsViewMode
          Case enDetailsViewMode.berechnungen, enDetailsViewMode.ankerdetails
            dgvCalcResults.Visible = True

          Case enDetailsViewMode.vergleich_ankerabmessungen, enDetailsViewMode.vergleich_bewehrung
            dgvResults.Visible = True

          Case Else
            Exit Sub

        End Select

      Case enResultsViewMode.dataList
        'Übergabe an dgvData:
        '- Datasource
        panErrors.Visible = False

        Select Case DetailsViewMode
          Case enDetailsViewMode.datenliste_aktuellePosition, enDetailsViewMode.datenliste_allePositionen  '<- nutzt die gleiche Eingabemaske!
            'you made it!!
          Case Else
            Exit Sub
        End Select

        dgvCalcResults.Visible = True

      Case enResultsViewMode.partsList
        'Übergabe an dgvData:
        '- Datasource
        'Denn: es gibt nur die Ansicht in der Tabelle, nix daneben!

        panErrors.Visible = False

        Select Case DetailsViewMode
          Case enDetailsViewMode.stueckliste_artikel, enDetailsViewMode.steuckliste_positionen
            'you made it!!
          Case Else
            Exit Sub
        End Select

        dgvResults.Visible = True

    End Select

    LastErrorCode = ErrorCode
    LastDetailsViewMode = DetailsViewMode

    'Titelzeile setzen
    UpdateResultsViewModeCaption()

    dBox = Nothing

  End Sub


  ''' <summary>
  ''' Guarded on CurrentPosition, while the display code reads LocalPosition. The order matters:
  ''' cResultsDisplay fills the controls first, SetResultsPanel_v1 then picks what is visible, and
  ''' the grid is rebound last for the current modes.
  ''' </summary>
  Public Sub UpdateResults()
    'dies muss die DatenBox liefern:

    'Check, ob überhaupt was berechnet ist!!
    If frmMain.DataBox.CurrentPosition Is Nothing Then
      'wenn nicht, -> nix tun -> Panels ausschalten:
      lblDockHelper.Visible = False
      ' With nothing calculated, all result panels are hidden and only the caption is refreshed.
      panErrors.Visible = False
      panResults.Visible = False
      dgvResults.Visible = False
      UpdateResultsViewModeCaption()

    Else
      'Anzeigen anpassen
      cResultsDisplay.UpdateResults(lstResults, picAnchor, lblErrorText, lblErrorIcon.ImageIndex)
      SetResultsPanel_v1()
      RestoreDataSourceOfResultsTable(dgvResults)
      Me.Invalidate()

    End If

  End Sub


  ''' <summary>
  ''' Copies sub-items 1 and 2 of each list item into table columns 0 and 1. For example, sub-items
  ''' ["", "Load", "12 kN"] become the row ("Load", "12 kN"). A missing sub-item or column is
  ''' swallowed and leaves that cell at its default.
  ''' </summary>
  Private Sub UpdateCalcResultsTable(lv As ListView, ByRef tbl As DataTable)
    tbl.Rows.Clear()

    For Each item As ListViewItem In lv.Items
      Dim newRow As DataRow = tbl.NewRow
      For i As Integer = 0 To 1
        Try
          newRow(i) = item.SubItems(i + 1).Text
        Catch ex As Exception

        End Try
      Next
      tbl.Rows.Add(newRow)
    Next

    ' Setting Nothing first forces a full rebind even when the same table instance is assigned
    ' again.
    dgvCalcResults.DataSource = Nothing
    dgvCalcResults.DataSource = tbl
    With dgvCalcResults
      ' Grid row i is styled from list item i, so the table must keep the list's order. Selection
      ' colours equal the normal colours, so selecting a row shows no highlight.
      For i As Integer = 0 To lv.Items.Count - 1
        .Rows(i).DefaultCellStyle.Padding = New Padding(24, 0, 0, 0)
        .Rows(i).DefaultCellStyle.Font = lv.Items(i).Font
        .Rows(i).DefaultCellStyle.ForeColor = lv.Items(i).ForeColor
        .Rows(i).DefaultCellStyle.SelectionForeColor = .Rows(i).DefaultCellStyle.ForeColor
        .Rows(i).DefaultCellStyle.SelectionBackColor = .Rows(i).DefaultCellStyle.BackColor
      Next
    End With
    ' Same 220/360 split as the list view columns.
    dgvCalcResults.Columns(0).Width = 220
    dgvCalcResults.Columns(1).Width = CInt(widthMIN_Col2)
  End Sub


  Private Sub panResultsList_SizeChanged(sender As Object, e As EventArgs) Handles panResults.SizeChanged
    ' For example, a panel 900 wide gives 836 > 580, so the list becomes 836 and column 2 becomes
    ' 836 - 220 = 616. A panel 600 wide gives 536, so the list resets to 580 and column 2 to 360.
    If panResults.Size.Width - ListOffset > widthMIN_List Then
      'vergrößern:
      lstResults.Size = New Size(panResults.Size.Width - ListOffset, lstResults.Height)
      'und Spaltenbreiten anpassen
      lstResults.Columns(2).Width = CInt(lstResults.Width - widthMIN_Col1)
    Else
      'wenn weniger als widthMin wird einfach zurückgesetzt!
      lstResults.Size = New Size(CInt(widthMIN_List), lstResults.Height)
      lstResults.Columns(2).Width = CInt(widthMIN_Col2)
    End If
    ' Relayouts the panel so its scroll range follows the new list size.
    panResults.PerformLayout()
  End Sub


  '2013-05-10
  '  im ListView lstResults wurde in den Designereinstellungen für die .GridLine Eigenschaft "True" gesetzt -> Warum?
  '  Scheinbar bewirkt das wegschalten der Gridlines: "Im Vergleich zu ausgeschalteten GridLines sehe ich einen Unterschied der Größe der ListView (etwa 10px breiter)."
  '  Was zumindest bei sichtbarer VScrollbar stimmt, deshalb werden diese nun verborgen.



  Private Sub lblErrorText_ClientSizeChanged(sender As Object, e As EventArgs) Handles lblErrorText.ClientSizeChanged
    'wenn der Text mehr als 1 Zeile hoch ist (also im Fehlerfall sich ggf. die PANELHEIGHT gegenüber der Remanenten PANELHEIGHT geändert hat,
    'so müssen alle horizontalen Texte und Bilder neu positioniert und das PANEL innerhalb der Form auf SIZE = 0 (größer 0 falls Text größer als 1 Zeile) gezogen werden

    If lblErrorText.Height <> errorPanelHeight Then
      'set new size to panErrors (Width remains, Height is taken from lblErrorText:
      panErrors.Size = New Size(panErrors.Width, lblErrorText.Height + errorPanelOffset)

      'Texte und Bilder neu positionieren (nur die vertikalen Positionen)
      lblErrorIcon.Top = CInt((panErrors.Height - lblErrorIcon.Height) / 2)
      ' Vertical centring inside the panel. With a 40 px label the panel becomes 56 px and the
      ' label top is (56 - 40) / 2 = 8, always half of errorPanelOffset.
      lblErrorText.Top = CInt((panErrors.Height - lblErrorText.Height) / 2)
      linkErrorInfo.Top = CInt((panErrors.Height - linkErrorInfo.Height) / 2)

      'neue PanelHeight setzen (als "remanente" Variable):
      errorPanelHeight = lblErrorText.Height

    End If

    ' Runs on every client size change, not only height changes, so the link follows the label's
    ' right edge when its width changes too.
    linkErrorInfo.Left = lblErrorText.Right + 8

  End Sub


  ''' <summary>
  ''' Only the noAnchorSelected case fills the help form's title and lines. For an input error the
  ''' dialog opens with nothing set here.
  ''' </summary>
  Private Sub linkErrorInfo_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles linkErrorInfo.LinkClicked
    Dim frmInfo As New frmHelp

    'HELP-Form einstellen und zuweisen:
    Select Case ErrorCode

      Case enErrorCode.inputError

      Case enErrorCode.noAnchorSelected
        frmInfo.InfoTitle = lblErrorText.Text
        frmInfo.InfoTextLines = liInfoText_NoAnchorSelected

    End Select
    'Help-Form anzeigen
    frmInfo.ShowDialog()
    ' The modal help form is disposed explicitly after it closes.
    frmInfo.Dispose()
  End Sub


  Private Sub panErrors_Paint(sender As Object, e As PaintEventArgs) Handles panErrors.Paint
    'PANEL mit Linie abgrenzen
    With e.Graphics
      ' Draws a light gray separator along the panel's bottom pixel row (Height - 1) across its
      ' width. The pen is disposed right after use.
      Dim olderror As New Pen(Color.FromArgb(220, 220, 220))
      .DrawLine(olderror, 1, panErrors.Height - 1, panErrors.Width - 1, panErrors.Height - 1)
      olderror.Dispose()
    End With
  End Sub

End Class
