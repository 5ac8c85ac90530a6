<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgPrintImageSettings
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Me.Label1 = New System.Windows.Forms.Label
        Me.numScaleFactor = New System.Windows.Forms.NumericUpDown
        Me.Label2 = New System.Windows.Forms.Label
        Me.numImageResolution = New System.Windows.Forms.NumericUpDown
        Me.btnOK = New System.Windows.Forms.Button
        CType(Me.numScaleFactor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numImageResolution, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(21, 27)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Scale factor"
        '
        'numScaleFactor
        '
        Me.numScaleFactor.DecimalPlaces = 1
        Me.numScaleFactor.Location = New System.Drawing.Point(160, 23)
        Me.numScaleFactor.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.numScaleFactor.Name = "numScaleFactor"
        Me.numScaleFactor.Size = New System.Drawing.Size(120, 20)
        Me.numScaleFactor.TabIndex = 1
        Me.numScaleFactor.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(21, 53)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(84, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Image resolution"
        '
        'numImageResolution
        '
        Me.numImageResolution.Location = New System.Drawing.Point(160, 49)
        Me.numImageResolution.Maximum = New Decimal(New Integer() {2400, 0, 0, 0})
        Me.numImageResolution.Name = "numImageResolution"
        Me.numImageResolution.Size = New System.Drawing.Size(120, 20)
        Me.numImageResolution.TabIndex = 1
        Me.numImageResolution.Value = New Decimal(New Integer() {300, 0, 0, 0})
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(160, 92)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(120, 23)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'dlgPrintImageSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(292, 127)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.numImageResolution)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.numScaleFactor)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "dlgPrintImageSettings"
        Me.Text = "PrintImageSettings"
        CType(Me.numScaleFactor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numImageResolution, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents numScaleFactor As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents numImageResolution As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnOK As System.Windows.Forms.Button
End Class
