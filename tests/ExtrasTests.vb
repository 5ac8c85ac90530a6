Imports Xunit

Public Class ExtrasTests

    ''' <summary>
    ''' Hilfe › Protokoll shows LOG\Log-TPA_DE.rtf (culture de-DE) from the program folder; it
    ''' ships with the build and frmLog loads it.
    ''' </summary>
    <Fact>
    Public Sub ChangeLog_ShipsAndLoads()
        Using fLog As New SellaVia.frmLog
            AddHandler fLog.Shown, Sub() fLog.Close()
            fLog.Display(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "LOG\Log-TPA_DE.rtf"))
        End Using
    End Sub

End Class
