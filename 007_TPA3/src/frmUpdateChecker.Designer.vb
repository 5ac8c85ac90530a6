<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUpdateChecker
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUpdateChecker))
        Me.cbAutomaticAllowed = New System.Windows.Forms.CheckBox()
        Me.cbAskUser = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'cbAutomaticAllowed
        '
        resources.ApplyResources(Me.cbAutomaticAllowed, "cbAutomaticAllowed")
        Me.cbAutomaticAllowed.Name = "cbAutomaticAllowed"
        Me.cbAutomaticAllowed.UseVisualStyleBackColor = True
        '
        'cbAskUser
        '
        resources.ApplyResources(Me.cbAskUser, "cbAskUser")
        Me.cbAskUser.Name = "cbAskUser"
        Me.cbAskUser.UseVisualStyleBackColor = True
        '
        'frmUpdateChecker
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.cbAskUser)
        Me.Controls.Add(Me.cbAutomaticAllowed)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmUpdateChecker"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents cbAutomaticAllowed As CheckBox
    Friend WithEvents cbAskUser As CheckBox
End Class
