''' <summary>
''' Shows the anchor results in a list and a data grid, and keeps the grid in step with the anchor
''' chosen in the shared input data. The constructor docks the controls, hides the grid and binds it
''' through RestoreDataSourceOfResultsTable, which picks the dataset by the current details view
''' mode and reselects the stored anchor marking. Clicking a grid row reverses that path: it writes
''' the row's marking and index back and raises SelectedAnchorChanged. The link labels are laid out
''' in a row, and only the clicked one is highlighted.
''' </summary>
Public Class frmResults2

    Private Sub lstResults_Resize(sender As Object, e As System.EventArgs) Handles lstResults.Resize
        lstResults.Columns(1).Width = 222
        ' Column 2 takes the remaining width, e.g. a list 600 wide gives 600 - 222 - 24 = 354.
        lstResults.Columns(2).Width = (lstResults.Width - lstResults.Columns(1).Width) - 24
    End Sub

    Public Event SelectedAnchorChanged()

    Private Sub btnFullResults_Click(sender As System.Object, e As System.EventArgs) Handles btnFullResults.Click
        ' A new dialog is created on each click and shown modally, so this form waits until it
        ' closes.
        Dim frmResultsDataset As New frmResultsDataset
        frmResultsDataset.ShowDialog()
    End Sub

    Sub New()
        MyBase.New()

        ' InitializeComponent must run first, because every later step reads or moves the
        ' designer's controls.
        Me.InitializeComponent()
        Me.SetResultsMenuLocation()
        Me.lstResults.Dock = DockStyle.Fill
        Me.panResultsList.Dock = DockStyle.Fill
        Me.dgvResults.Dock = DockStyle.Fill
        Me.dgvResults.Visible = False


        Me.RestoreDataSourceOfResultsTable()

    End Sub

    Sub RestoreDataSourceOfResultsTable()
        With frmMain.DataBox.LocalPosition.Results
            Me.dgvResults.DataSource = Nothing
            ' If the mode matches neither case, DataSource stays Nothing and the selection step
            ' below is skipped.
            Select Case cResultsDisplay.DetailsViewMode
                Case cResultsDisplay.enDetailsViewMode.vergleich_ankerabmessungen : Me.dgvResults.DataSource = .dsSelAnchors_Ankerdetails
                Case cResultsDisplay.enDetailsViewMode.vergleich_bewehrung : Me.dgvResults.DataSource = .dsSelAnchors_Bewehrung
            End Select
            Me.dgvResults.DataMember = "SelectedAnchors"
            cResultsDisplay.SetColumnHeaders(Me.dgvResults)

            If (Not dgvResults.DataSource Is Nothing) Then
                Dim SelectedAnchor_dsTable As DataTable = .dsSelAnchors_Ankerdetails.Tables("SelectedAnchors")
                Dim FullColumnName As String = cResultsDisplay.GetFullColumnName(SelectedAnchor_dsTable, "Artikelbezeichnung", 0)
                Dim sSelectedAncherMarking As String = frmMain.DataBox.LocalPosition.InputData.SelectedAnchorMarking

                ' Rows are matched by position, so each table index is also used as the grid row
                ' index.
                For index = 0 To SelectedAnchor_dsTable.Rows.Count - 1
                    ' Equals compares the cell object with the string, so a null or non-string
                    ' cell never matches.
                    If (SelectedAnchor_dsTable.Rows(index).Item(FullColumnName).Equals(sSelectedAncherMarking)) Then
                        Me.dgvResults.Rows(index).Selected = True
                    End If
                Next

            End If


        End With
    End Sub

    Private Sub dgvResults_Click(sender As Object, e As System.EventArgs) Handles dgvResults.Click


        ' Stops when the grid is empty or has no selected row, so SelectedRows(0) is never read
        ' when nothing exists.
        If (Me.dgvResults.Rows.Count > 0 AndAlso Me.dgvResults.SelectedRows.Count > 0) Then
            With frmMain.DataBox.LocalPosition.Results
                Dim SelIndex As Integer = Me.dgvResults.SelectedRows(0).Index

                Dim SelectedAnchorAnkerDetails_dsTable As DataTable = .dsSelAnchors_Ankerdetails.Tables("SelectedAnchors")
                Dim SelectedAnchorBewehrung_dsTable As DataTable = .dsSelAnchors_Bewehrung.Tables("SelectedAnchors")
                Dim FullColumnNameAnkerDetails As String = cResultsDisplay.GetFullColumnName(SelectedAnchorAnkerDetails_dsTable, "Artikelbezeichnung", 0)
                Dim FullColumnNameBewehrung As String = cResultsDisplay.GetFullColumnName(SelectedAnchorBewehrung_dsTable, "Artikelbezeichnung", 0)

                With frmMain.DataBox.LocalPosition.InputData
                    Select Case cResultsDisplay.DetailsViewMode
                        Case cResultsDisplay.enDetailsViewMode.vergleich_ankerabmessungen : .SelectedAnchorMarking = CStr(SelectedAnchorAnkerDetails_dsTable.Rows(SelIndex).Item(FullColumnNameAnkerDetails))
                        Case cResultsDisplay.enDetailsViewMode.vergleich_bewehrung : .SelectedAnchorMarking = CStr(SelectedAnchorBewehrung_dsTable.Rows(SelIndex).Item(FullColumnNameBewehrung))
                        ' Any other mode leaves without changing the marking or index and without
                        ' raising the event.
                        Case Else
                            Exit Sub
                    End Select
                    ' The marking and index are stored before the event, so its handlers read the
                    ' new selection.
                    frmMain.AnchorSelIndex = SelIndex


                    RaiseEvent SelectedAnchorChanged()
                End With
            End With
        End If
    End Sub

    Private Sub SetResultsMenuLocation()
        ' Each label is placed at the right edge of the one before, on link1's top, so the order
        ' of these lines matters.
        lblTrenn1.Location = New Point(Me.link1.Location.X + Me.link1.Width, Me.link1.Top)
        link2.Location = New Point(lblTrenn1.Right, Me.link1.Top)
        lblTrenn2.Location = New Point(link2.Right, Me.link1.Top)
        link3.Location = New Point(lblTrenn2.Right, Me.link1.Top)
        lblTrenn3.Location = New Point(link3.Right, Me.link1.Top)
        link4.Location = New Point(lblTrenn3.Right, Me.link1.Top)
    End Sub

    Private Sub link1_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles link4.LinkClicked, link3.LinkClicked, link2.LinkClicked, link1.LinkClicked

        ' All four links share this handler, so the sender tells which one was clicked.
        Dim senderLink As LinkLabel = CType(sender, LinkLabel)

        ' Resetting all four before colouring the sender leaves exactly one link highlighted.
        link1.LinkColor = Color.Blue
        link2.LinkColor = Color.Blue
        link3.LinkColor = Color.Blue
        link4.LinkColor = Color.Blue
        senderLink.LinkColor = Color.OrangeRed


    End Sub
End Class
