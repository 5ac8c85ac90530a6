<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPreview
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
        Me.panTOP = New System.Windows.Forms.Panel()
        Me.panRIGHT = New System.Windows.Forms.Panel()
        Me.panISO = New System.Windows.Forms.Panel()
        Me.picPreviewNotAvailable = New System.Windows.Forms.PictureBox()
        Me.radOptionalView3 = New System.Windows.Forms.RadioButton()
        Me.radOptionalView2 = New System.Windows.Forms.RadioButton()
        Me.radOptionalView1 = New System.Windows.Forms.RadioButton()
        Me.panFRONT = New System.Windows.Forms.Panel()
        Me.panISO.SuspendLayout()
        CType(Me.picPreviewNotAvailable, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'panTOP
        '
        Me.panTOP.BackColor = System.Drawing.Color.White
        Me.panTOP.Location = New System.Drawing.Point(12, 12)
        Me.panTOP.Name = "panTOP"
        Me.panTOP.Size = New System.Drawing.Size(117, 100)
        Me.panTOP.TabIndex = 0
        Me.panTOP.Visible = False
        '
        'panRIGHT
        '
        Me.panRIGHT.BackColor = System.Drawing.Color.White
        Me.panRIGHT.Location = New System.Drawing.Point(163, 12)
        Me.panRIGHT.Name = "panRIGHT"
        Me.panRIGHT.Size = New System.Drawing.Size(117, 100)
        Me.panRIGHT.TabIndex = 0
        Me.panRIGHT.Visible = False
        '
        'panISO
        '
        Me.panISO.BackColor = System.Drawing.Color.White
        Me.panISO.Controls.Add(Me.picPreviewNotAvailable)
        Me.panISO.Controls.Add(Me.radOptionalView3)
        Me.panISO.Controls.Add(Me.radOptionalView2)
        Me.panISO.Controls.Add(Me.radOptionalView1)
        Me.panISO.Location = New System.Drawing.Point(163, 154)
        Me.panISO.Name = "panISO"
        Me.panISO.Size = New System.Drawing.Size(117, 100)
        Me.panISO.TabIndex = 0
        Me.panISO.Visible = False
        '
        'picPreviewNotAvailable
        '
        Me.picPreviewNotAvailable.Image = My.Resources.Resources.PreviewNotAvailable
        Me.picPreviewNotAvailable.Location = New System.Drawing.Point(45, 40)
        Me.picPreviewNotAvailable.Name = "picPreviewNotAvailable"
        Me.picPreviewNotAvailable.Size = New System.Drawing.Size(32, 32)
        Me.picPreviewNotAvailable.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picPreviewNotAvailable.TabIndex = 1
        Me.picPreviewNotAvailable.TabStop = False
        Me.picPreviewNotAvailable.Visible = False
        '
        'radOptionalView3
        '
        Me.radOptionalView3.Appearance = System.Windows.Forms.Appearance.Button
        Me.radOptionalView3.BackColor = System.Drawing.Color.White
        Me.radOptionalView3.FlatAppearance.BorderColor = System.Drawing.SystemColors.ControlDark
        Me.radOptionalView3.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.radOptionalView3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.radOptionalView3.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.radOptionalView3.Location = New System.Drawing.Point(69, 3)
        Me.radOptionalView3.Name = "radOptionalView3"
        Me.radOptionalView3.Size = New System.Drawing.Size(32, 20)
        Me.radOptionalView3.TabIndex = 0
        Me.radOptionalView3.Text = "?"
        Me.radOptionalView3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.radOptionalView3.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.radOptionalView3.UseVisualStyleBackColor = False
        '
        'radOptionalView2
        '
        Me.radOptionalView2.Appearance = System.Windows.Forms.Appearance.Button
        Me.radOptionalView2.BackColor = System.Drawing.Color.White
        Me.radOptionalView2.FlatAppearance.BorderColor = System.Drawing.SystemColors.ControlDark
        Me.radOptionalView2.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.radOptionalView2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.radOptionalView2.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.radOptionalView2.Location = New System.Drawing.Point(36, 3)
        Me.radOptionalView2.Name = "radOptionalView2"
        Me.radOptionalView2.Size = New System.Drawing.Size(32, 20)
        Me.radOptionalView2.TabIndex = 0
        Me.radOptionalView2.Text = "?"
        Me.radOptionalView2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.radOptionalView2.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.radOptionalView2.UseVisualStyleBackColor = False
        '
        'radOptionalView1
        '
        Me.radOptionalView1.Appearance = System.Windows.Forms.Appearance.Button
        Me.radOptionalView1.BackColor = System.Drawing.Color.White
        Me.radOptionalView1.Checked = True
        Me.radOptionalView1.FlatAppearance.BorderColor = System.Drawing.SystemColors.ControlDark
        Me.radOptionalView1.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.radOptionalView1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.radOptionalView1.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.radOptionalView1.Location = New System.Drawing.Point(3, 3)
        Me.radOptionalView1.Name = "radOptionalView1"
        Me.radOptionalView1.Size = New System.Drawing.Size(32, 20)
        Me.radOptionalView1.TabIndex = 0
        Me.radOptionalView1.TabStop = True
        Me.radOptionalView1.Text = "?"
        Me.radOptionalView1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.radOptionalView1.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.radOptionalView1.UseVisualStyleBackColor = False
        '
        'panFRONT
        '
        Me.panFRONT.BackColor = System.Drawing.Color.White
        Me.panFRONT.Location = New System.Drawing.Point(12, 154)
        Me.panFRONT.Name = "panFRONT"
        Me.panFRONT.Size = New System.Drawing.Size(117, 100)
        Me.panFRONT.TabIndex = 0
        Me.panFRONT.Visible = False
        '
        'frmPreview
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(292, 266)
        Me.Controls.Add(Me.panFRONT)
        Me.Controls.Add(Me.panISO)
        Me.Controls.Add(Me.panRIGHT)
        Me.Controls.Add(Me.panTOP)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmPreview"
        Me.Text = "frmPreview"
        Me.panISO.ResumeLayout(False)
        CType(Me.picPreviewNotAvailable, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panTOP As System.Windows.Forms.Panel
    Friend WithEvents panRIGHT As System.Windows.Forms.Panel
    Friend WithEvents panISO As System.Windows.Forms.Panel
    Friend WithEvents panFRONT As System.Windows.Forms.Panel
    Friend WithEvents radOptionalView1 As System.Windows.Forms.RadioButton
    Friend WithEvents radOptionalView2 As System.Windows.Forms.RadioButton
    Friend WithEvents radOptionalView3 As System.Windows.Forms.RadioButton
    Friend WithEvents picPreviewNotAvailable As System.Windows.Forms.PictureBox
End Class
