Imports Xunit

Public Class ExtrasTests

    ''' <summary>
    ''' Hilfe › Protokoll shows LOG\Log-TPA_DE.rtf (culture de-DE) or LOG\Log-TPA_EN.rtf from the
    ''' program folder; both ship with the build and frmLog loads them.
    ''' </summary>
    <Theory>
    <InlineData("DE")>
    <InlineData("EN")>
    Public Sub ChangeLog_ShipsAndLoads(language As String)
        Using fLog As New SellaVia.frmLog
            AddHandler fLog.Shown, Sub() fLog.Close()
            fLog.Display(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "LOG\Log-TPA_" & language & ".rtf"))
        End Using
    End Sub

End Class
