Namespace Global.SellaVia

    ''' <summary>
    ''' Shows an RTF change log read-only in a modal window.
    ''' </summary>
    Public Class frmLog
        Inherits Form

        ''' <summary>
        ''' Filled and read-only, so the log can be scrolled and copied but not edited.
        ''' </summary>
        Private ReadOnly rtbLog As New RichTextBox With {.Dock = DockStyle.Fill, .ReadOnly = True}

        Public Sub New()
            Text = Application.ProductName & " - Protokoll"
            Size = New Size(750, 550)
            StartPosition = FormStartPosition.CenterParent
            Controls.Add(rtbLog)
        End Sub

        Public Sub Display(ByVal logFilePath As String)
            ' LoadFile expects RTF and throws an ArgumentException for other content. ShowDialog
            ' then blocks until the window is closed.
            rtbLog.LoadFile(logFilePath, RichTextBoxStreamType.RichText)
            ShowDialog()
        End Sub

    End Class

End Namespace
