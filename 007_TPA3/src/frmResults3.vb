Imports SellaVia.Localization
Imports SellaVia.Logging
Imports System.Drawing
Imports SellaVia
Imports SellaVia.Foundation
Imports System.Data


Public Class frmResults3

    ''' <summary>
    ''' The event carries no data; handlers read SelectedAnchorMarking and frmMain.AnchorSelIndex.
    ''' </summary>
    Public Event SelectedAnchorChanged()

    ''' <summary>
    ''' Ereignisbehandlung für den Zustand der Spaltenbreite nach einer Größenänderung der Liste
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub lstResults_Resize(sender As Object, e As System.EventArgs) Handles lstResults.Resize
        'Ergebnisliste für optimale Aufteilung der Listenbreite wieder auf Ausgangszustand bringen
        lstResults.Columns(1).Width = 222
        ' The last column takes the remaining width: for a list 500 wide, 500 - 222 - 24 = 254.
        lstResults.Columns(2).Width = lstResults.Width - lstResults.Columns(1).Width - 24
    End Sub

    ''' <summary>
    ''' Ereignisbehandlung beim Klick auf "Gesamtergebnisse..."-Button. Öffnet das Formular zur Anzeige aller Ergebnisse 
    ''' in Tabellenform
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnFullResults_Click(sender As Object, e As System.EventArgs) Handles btnFullResults.Click

        Dim frmResultsDataSet As New frmResultsDataset
        frmResultsDataSet.ShowDialog()

    End Sub

    ''' <summary>
    ''' Instanziierung eines Ergebnisformulars (3. Generation)
    ''' Es stehen zwei Darstellungsarten zur Auswahl: Listenansicht und Tabellenansicht.
    ''' Jede Darstellungsart hat zwei Modes:
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu
        lstResults.Dock = DockStyle.Fill 'Kontrollelement soll gesamten ausfüllen
        panResultsList.Dock = DockStyle.Fill 'Kontrollelement soll gesamten ausfüllen
        dgvResults.Dock = DockStyle.Fill 'Kontrollelement soll gesamten ausfüllen
        ' The list view is shown first; the grid is bound here but stays hidden.
        dgvResults.Visible = False
        RestoreDataSourceOfResultsTable() 'DataSource wiederherstellen

        'Farbe des Beschriftungslabels setzen
        lblAnkertyp.ForeColor = Color.FromArgb(30, 30, 30)

    End Sub

    ''' <summary>
    ''' DataSource des Datagrid wiederherstellen: Je nach Detailansicht wird eine andere ResultTabelle eingebunden
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub RestoreDataSourceOfResultsTable()
        Dim myResults As cResults = frmMain.DataBox.LocalPosition.Results
        ' The grid is unbound first, so an unmatched view mode leaves it empty and the reselection
        ' below is skipped.
        dgvResults.DataSource = Nothing 'reset data source for datagrid view 

        Select Case cResultsDisplay.DetailsViewMode
            Case cResultsDisplay.enDetailsViewMode.vergleich_ankerabmessungen
                dgvResults.DataSource = myResults.dsSelAnchors_Ankerdetails
            Case cResultsDisplay.enDetailsViewMode.vergleich_bewehrung
                dgvResults.DataSource = myResults.dsSelAnchors_Bewehrung
        End Select
        ' Both datasets name their table "SelectedAnchors", so one DataMember serves either mode.
        dgvResults.DataMember = "SelectedAnchors" 'DataMember eingeben

        'Spaltenüberschriften neu einlesen
        cResultsDisplay.SetColumnHeaders(dgvResults)

        '0815 - Wenn Tabelle leer, Abbruch
        If dgvResults.DataSource IsNot Nothing Then

            ' Anker, der am Schluss ausgewählt war, zurück auswählen
            Dim WorkTable As DataTable = myResults.dsSelAnchors_Ankerdetails.Tables("SelectedAnchors")
            ' The match always uses the anchor-details table, whatever the view mode, and its row
            ' positions are used as grid row indices, so both tables must list anchors in the same
            ' order.
            Dim ArtBezColName As String = cResultsDisplay.GetFullColumnName(WorkTable, "Artikelbezeichnung", 0)

            'ausgewählten Anker aktuellen ausgewähltenAnker angleichen
            Dim SelAnc As String = frmMain.DataBox.LocalPosition.InputData.SelectedAnchorMarking
            Dim loops As Integer
            For loops = 0 To WorkTable.Rows.Count - 1
                ' If no row carries the current marking, the grid keeps its default selection.
                If WorkTable.Rows(loops)(ArtBezColName).Equals(SelAnc) Then dgvResults.Rows(loops).Selected = True
            Next loops
        End If
        myResults = Nothing
    End Sub

    ''' <summary>
    ''' Das Anklicken einer Zeile stellt eine Änderung des ausgewählten Ankers dar und muss an das Hauptformular weiterübergeben werden
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub dgvResults_Click(sender As Object, e As System.EventArgs) Handles dgvResults.Click
        'Prüfen, ob eine Zeile angeklickt wurde
        Dim lCount As Integer = Me.dgvResults.Rows.Count

        ' This guards SelectedRows(0) against an empty grid.
        If lCount > 0 AndAlso Me.dgvResults.SelectedRows.Count > 0 Then
            Dim myResults As cResults = frmMain.DataBox.LocalPosition.Results
            Dim myInputData As cInputData = frmMain.DataBox.LocalPosition.InputData
            ' This index is used as the row number in both tables, so grid rows must stay in table
            ' order.
            Dim SelectedRowIndex As Integer = Me.dgvResults.SelectedRows(0).Index
            Dim WorkTableAnchorDetails As DataTable = myResults.dsSelAnchors_Ankerdetails.Tables("SelectedAnchors")
            Dim WorkTableReinforcement As DataTable = myResults.dsSelAnchors_Bewehrung.Tables("SelectedAnchors")
            Dim ArtBezColNameAnchorDetails As String = cResultsDisplay.GetFullColumnName(WorkTableAnchorDetails, "Artikelbezeichnung", 0)
            Dim ArtBezColNameReinforcement As String = cResultsDisplay.GetFullColumnName(WorkTableReinforcement, "Artikelbezeichnung", 0)

            'Fallunterscheidung: Pro Darstellungsmöglichkeit ist der Anker aufgrund verschiedener Spalten ermittelbar
            Select Case cResultsDisplay.DetailsViewMode
                Case cResultsDisplay.enDetailsViewMode.vergleich_ankerabmessungen
                    myInputData.SelectedAnchorMarking = CStr(WorkTableAnchorDetails.Rows(SelectedRowIndex)(ArtBezColNameAnchorDetails))
                Case cResultsDisplay.enDetailsViewMode.vergleich_bewehrung
                    myInputData.SelectedAnchorMarking = CStr(WorkTableReinforcement.Rows(SelectedRowIndex)(ArtBezColNameReinforcement))
                Case Else
                    ' An unknown mode leaves the marking, AnchorSelIndex and the event untouched.
                    Exit Sub
            End Select

            'Index des selektierten Ankers speichern
            frmMain.AnchorSelIndex = SelectedRowIndex

            ' This is raised only after the marking and index are stored, so handlers read the new
            ' anchor.
            RaiseEvent SelectedAnchorChanged()
        End If

    End Sub

    ''' <summary>
    ''' The line is drawn at Height - 1 so it stays inside the panel's client area.
    ''' </summary>
    Private Sub SplitContainer1_Panel1_Paint(sender As Object, e As PaintEventArgs) Handles SplitContainer1.Panel1.Paint
        Dim panel = CType(sender, Panel) ' Get a reference to the panel painted.
        Dim g = e.Graphics ' Get reference to the Graphics object to paint with.

        'underline at bottom panel
        g.DrawLine(Pens.LightGray, 0, panel.Height - 1, _
                    panel.Width, panel.Height - 1)
    End Sub
End Class
