<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmDatenverwaltung
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDatenverwaltung))
        Me.lblDefaultPositionName = New System.Windows.Forms.Label()
        Me.txtDefaultCompName = New System.Windows.Forms.TextBox()
        Me.txtDefaultPositionName = New System.Windows.Forms.TextBox()
        Me.lblDefaultCompName = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblDefaultPositionName
        '
        resources.ApplyResources(Me.lblDefaultPositionName, "lblDefaultPositionName")
        Me.lblDefaultPositionName.Name = "lblDefaultPositionName"
        '
        'txtDefaultCompName
        '
        resources.ApplyResources(Me.txtDefaultCompName, "txtDefaultCompName")
        Me.txtDefaultCompName.Name = "txtDefaultCompName"
        '
        'txtDefaultPositionName
        '
        resources.ApplyResources(Me.txtDefaultPositionName, "txtDefaultPositionName")
        Me.txtDefaultPositionName.Name = "txtDefaultPositionName"
        '
        'lblDefaultCompName
        '
        resources.ApplyResources(Me.lblDefaultCompName, "lblDefaultCompName")
        Me.lblDefaultCompName.Name = "lblDefaultCompName"
        '
        'frmDatenverwaltung
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblDefaultPositionName)
        Me.Controls.Add(Me.txtDefaultCompName)
        Me.Controls.Add(Me.txtDefaultPositionName)
        Me.Controls.Add(Me.lblDefaultCompName)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmDatenverwaltung"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblDefaultPositionName As Label
    Friend WithEvents txtDefaultCompName As TextBox
    Friend WithEvents txtDefaultPositionName As TextBox
    Friend WithEvents lblDefaultCompName As Label
End Class
