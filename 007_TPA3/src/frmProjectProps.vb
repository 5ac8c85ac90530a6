''' <summary>
''' Shows and edits the general project data held in frmMain.DataBox.AllgemProjektDaten. DoPage
''' copies each stored value into its text box, and one shared TextChanged handler writes every edit
''' straight back to the matching field, so there is no separate save step. Setting Text in DoPage
''' raises TextChanged when the text differs, so loading also writes each value back unchanged.
''' </summary>
Public Class frmProjectProps

    ''' <summary>
    ''' The company and project names each span two boxes, fed from elements 0 and 1 of their
    ''' arrays.
    ''' </summary>
    Sub DoPage()
        Dim ap = frmMain.DataBox.AllgemProjektDaten
        txtErsteller_Firma1.Text = ap.Ersteller_Firma(0)
        txtErsteller_Firma2.Text = ap.Ersteller_Firma(1)
        txtErsteller_Bearbeiter.Text = ap.Ersteller_Bearbeiter
        txtErsteller_TelNummer.Text = ap.Ersteller_TelNummer
        txtProjekt_Projektname1.Text = ap.Projekt_Projektname(0)
        txtProjekt_Projektname2.Text = ap.Projekt_Projektname(1)
        txtProjekt_Ort.Text = ap.Projekt_Ort
        txtProjekt_Bauteil.Text = ap.Projekt_Bauteil
        txtProjekt_Projektnummer.Text = ap.Projekt_Projektnummer
        txtBeschreibung.Text = ap.Beschreibung
    End Sub

    Private Sub txtProjekt_TextChanged(sender As Object, e As EventArgs) Handles _
        txtProjekt_Projektnummer.TextChanged,
        txtProjekt_Bauteil.TextChanged,
        txtProjekt_Ort.TextChanged,
        txtProjekt_Projektname2.TextChanged,
        txtProjekt_Projektname1.TextChanged,
        txtBeschreibung.TextChanged,
        txtErsteller_Bearbeiter.TextChanged,
        txtErsteller_TelNummer.TextChanged,
        txtErsteller_Firma1.TextChanged,
        txtErsteller_Firma2.TextChanged

        ' The cast holds because only the ten text boxes listed above are wired to this handler.
        Dim tb = DirectCast(sender, TextBox)
        With frmMain.DataBox.AllgemProjektDaten
            ' Each box is routed to its field by its control name; a name that matches no case
            ' falls to Case Else and changes nothing.
            Select Case tb.Name

                Case txtErsteller_Firma1.Name
                    .Ersteller_Firma(0) = tb.Text
                Case txtErsteller_Firma2.Name
                    .Ersteller_Firma(1) = tb.Text
                Case txtErsteller_Bearbeiter.Name
                    .Ersteller_Bearbeiter = tb.Text
                Case txtErsteller_TelNummer.Name
                    .Ersteller_TelNummer = tb.Text
                Case txtProjekt_Projektname1.Name
                    .Projekt_Projektname(0) = tb.Text
                Case txtProjekt_Projektname2.Name
                    .Projekt_Projektname(1) = tb.Text
                Case txtProjekt_Ort.Name
                    .Projekt_Ort = tb.Text
                Case txtProjekt_Bauteil.Name
                    .Projekt_Bauteil = tb.Text
                Case txtProjekt_Projektnummer.Name
                    .Projekt_Projektnummer = tb.Text
                Case txtBeschreibung.Name
                    .Beschreibung = tb.Text
                Case Else
            End Select
        End With

    End Sub

    ''' <summary>
    ''' DoPage is not called here, so the boxes stay empty until a caller runs it.
    ''' </summary>
    Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub
End Class
