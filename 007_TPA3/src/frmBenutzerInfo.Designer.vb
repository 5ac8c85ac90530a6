<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBenutzerInfo
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBenutzerInfo))
        Me.lblAdresse = New System.Windows.Forms.Label()
        Me.txtAdresse_Zeile2 = New System.Windows.Forms.TextBox()
        Me.txtAdresse_Zeile1 = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'lblAdresse
        '
        resources.ApplyResources(Me.lblAdresse, "lblAdresse")
        Me.lblAdresse.Name = "lblAdresse"
        '
        'txtAdresse_Zeile2
        '
        resources.ApplyResources(Me.txtAdresse_Zeile2, "txtAdresse_Zeile2")
        Me.txtAdresse_Zeile2.Name = "txtAdresse_Zeile2"
        '
        'txtAdresse_Zeile1
        '
        resources.ApplyResources(Me.txtAdresse_Zeile1, "txtAdresse_Zeile1")
        Me.txtAdresse_Zeile1.Name = "txtAdresse_Zeile1"
        '
        'frmBenutzerInfo
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblAdresse)
        Me.Controls.Add(Me.txtAdresse_Zeile2)
        Me.Controls.Add(Me.txtAdresse_Zeile1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmBenutzerInfo"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblAdresse As Label
    Friend WithEvents txtAdresse_Zeile2 As TextBox
    Friend WithEvents txtAdresse_Zeile1 As TextBox
End Class
