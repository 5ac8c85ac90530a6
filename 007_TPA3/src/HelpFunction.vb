Namespace Global.SellaVia

    Public NotInheritable Class HelpFunction

        ''' <summary>
        ''' Embeds a form in a container, filling it. The same as frmMain.DockWinInControl, which
        ''' does the work.
        ''' </summary>
        Public Shared Sub DockWinInControl(ByVal frm As Form, ByVal container As Control)
            Global.TPA3.My.Forms.frmMain.DockWinInControl(frm, container)
        End Sub

    End Class

End Namespace
