''' <summary>
''' Disables the automatic-allowed checkbox while ask-user is ticked and re-enables it when
''' unticked, without changing whether it is checked.
''' </summary>
Public Class frmUpdateChecker
    Private Sub cbAskUser_CheckedChanged(sender As Object, e As EventArgs) Handles cbAskUser.CheckedChanged
        If cbAskUser.Checked Then
            Me.cbAutomaticAllowed.Enabled = False
        Else
            Me.cbAutomaticAllowed.Enabled = True
        End If
    End Sub
End Class
