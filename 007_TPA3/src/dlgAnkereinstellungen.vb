' Dialog for choosing Lastaufnahmemittel_Hulsenanker on the input data of frmMain's current
' LocalPosition. On Load, DoPage checks the radio button for the stored value. btnOK writes the
' checked option back and closes the dialog.
Imports SellaVia.code.Language
Public Class dlgAnkereinstellungen
    ''' <summary>
    ''' Read once, when the dialog instance is created, so a later switch of LocalPosition is not
    ''' seen by this instance.
    ''' </summary>
    Dim inputData As cInputData = frmMain.DataBox.LocalPosition.InputData


    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click
        ' If no option is checked, the stored value is left unchanged.
        If radAnkerschlaufe.Checked Then
            inputData.Lastaufnahmemittel_Hulsenanker = cInputData.enLastaufnahmemittel_Hulsenanker.Ankerschlaufe
        ElseIf radKombiKopf.Checked Then
            inputData.Lastaufnahmemittel_Hulsenanker = cInputData.enLastaufnahmemittel_Hulsenanker.CombiKopf
        ElseIf radPerfektKopf.Checked Then
            inputData.Lastaufnahmemittel_Hulsenanker = cInputData.enLastaufnahmemittel_Hulsenanker.PerfektKopf
        ElseIf radAdapter.Checked Then
            inputData.Lastaufnahmemittel_Hulsenanker = cInputData.enLastaufnahmemittel_Hulsenanker.AdapterUnivKupplung
        End If
        Me.Close()
    End Sub

    Public Sub DoPage()
        Select Case inputData.Lastaufnahmemittel_Hulsenanker
            Case cInputData.enLastaufnahmemittel_Hulsenanker.Ankerschlaufe
                ' If AnkerVerwendung is neither of these two, no button gets checked here.
                If inputData.AnkerVerwendung = cInputData.enAnkerVerwendung.Transportanker Then
                    radAnkerschlaufe.Checked = True
                ElseIf inputData.AnkerVerwendung = cInputData.enAnkerVerwendung.Aufstellanker Then
                    ' Ankerschlaufe is not offered for Aufstellanker: the button is hidden, the
                    ' form shrinks by 25 pixels, and the value becomes CombiKopf right away, even
                    ' if OK is never pressed.
                    radAnkerschlaufe.Visible = False
                    Me.Size = New Size(Me.Width, Me.Height - 25)
                    inputData.Lastaufnahmemittel_Hulsenanker = cInputData.enLastaufnahmemittel_Hulsenanker.CombiKopf
                    radKombiKopf.Checked = True
                End If
            Case cInputData.enLastaufnahmemittel_Hulsenanker.CombiKopf
                radKombiKopf.Checked = True
            Case cInputData.enLastaufnahmemittel_Hulsenanker.PerfektKopf
                radPerfektKopf.Checked = True
            Case cInputData.enLastaufnahmemittel_Hulsenanker.AdapterUnivKupplung
                radAdapter.Checked = True
        End Select
    End Sub

    Private Sub dlgAnkereinstellungen_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        DoPage()
    End Sub
End Class
