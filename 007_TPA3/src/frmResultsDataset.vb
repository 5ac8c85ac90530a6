Public Class frmResultsDataset

#Region "'Sub New'"

    Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.dgvResults.DataSource = frmMain.DataBox.LocalPosition.Results.dsSelAnchors_Ankerdetails
        ' Binds the grid to the SelectedAnchors table within that data set.
        Me.dgvResults.DataMember = "SelectedAnchors"

    End Sub

#End Region

End Class
