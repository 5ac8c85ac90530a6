''' <summary>
''' On OK, copies the two numeric fields into cPrinting as Single values, then closes the dialog.
''' </summary>
Public Class dlgPrintImageSettings

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        cPrinting.ScaleFactor = CSng(numScaleFactor.Value)
        cPrinting.ImageResolution = CSng(numImageResolution.Value)
        Me.Close()
    End Sub
End Class
