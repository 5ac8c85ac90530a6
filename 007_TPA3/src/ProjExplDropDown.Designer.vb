<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProjExplDropDown
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.tvProjectExplorer = New TPA3.ProjExplTreeView()
        Me.tsProjectExplorer = New TPA3.ProjExplToolStripBasic()
        Me.SuspendLayout()
        '
        'tvProjectExplorer
        '
        Me.tvProjectExplorer.AllowDrop = True
        Me.tvProjectExplorer.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tvProjectExplorer.DataBox = Nothing
        Me.tvProjectExplorer.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.tvProjectExplorer.HotTracking = True
        Me.tvProjectExplorer.ImageIndex = 0
        Me.tvProjectExplorer.Location = New System.Drawing.Point(0, 25)
        Me.tvProjectExplorer.Name = "tvProjectExplorer"
        Me.tvProjectExplorer.SelectedImageIndex = 0
        Me.tvProjectExplorer.Size = New System.Drawing.Size(235, 275)
        Me.tvProjectExplorer.TabIndex = 1
        '
        'tsProjectExplorer
        '
        Me.tsProjectExplorer.DataBox = Nothing
        Me.tsProjectExplorer.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsProjectExplorer.Location = New System.Drawing.Point(0, 0)
        Me.tsProjectExplorer.Name = "tsProjectExplorer"
        Me.tsProjectExplorer.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.tsProjectExplorer.Size = New System.Drawing.Size(235, 25)
        Me.tsProjectExplorer.Stretch = True
        Me.tsProjectExplorer.TabIndex = 0
        Me.tsProjectExplorer.Text = "ProjExplToolStripBasic1"
        '
        'ProjExplDropDown
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.tvProjectExplorer)
        Me.Controls.Add(Me.tsProjectExplorer)
        Me.Name = "ProjExplDropDown"
        Me.Size = New System.Drawing.Size(235, 300)
        Me.ResumeLayout(False)
        Me.PerformLayout

End Sub
    Friend WithEvents tvProjectExplorer As TPA3.ProjExplTreeView
    Friend WithEvents tsProjectExplorer As TPA3.ProjExplToolStripBasic

End Class
