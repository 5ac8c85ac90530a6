<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgPrintSelect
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgPrintSelect))
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.radPartsLists = New System.Windows.Forms.RadioButton()
        Me.radActivePosition = New System.Windows.Forms.RadioButton()
        Me.lblWhatToPrint = New System.Windows.Forms.Label()
        Me.chkInputData = New System.Windows.Forms.CheckBox()
        Me.chkCalculation = New System.Windows.Forms.CheckBox()
        Me.chkAnchorDetails = New System.Windows.Forms.CheckBox()
        Me.chkGraphics_TopView = New System.Windows.Forms.CheckBox()
        Me.chkPartsList_Anchors = New System.Windows.Forms.CheckBox()
        Me.chkPartsList_Positions = New System.Windows.Forms.CheckBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.chkGraphics_FrontView = New System.Windows.Forms.CheckBox()
        Me.chkGraphics_RightView = New System.Windows.Forms.CheckBox()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Name = "btnOK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'radPartsLists
        '
        resources.ApplyResources(Me.radPartsLists, "radPartsLists")
        Me.radPartsLists.Name = "radPartsLists"
        Me.radPartsLists.UseVisualStyleBackColor = True
        '
        'radActivePosition
        '
        resources.ApplyResources(Me.radActivePosition, "radActivePosition")
        Me.radActivePosition.Checked = True
        Me.radActivePosition.Name = "radActivePosition"
        Me.radActivePosition.TabStop = True
        Me.radActivePosition.UseVisualStyleBackColor = True
        '
        'lblWhatToPrint
        '
        resources.ApplyResources(Me.lblWhatToPrint, "lblWhatToPrint")
        Me.lblWhatToPrint.Name = "lblWhatToPrint"
        '
        'chkInputData
        '
        resources.ApplyResources(Me.chkInputData, "chkInputData")
        Me.chkInputData.Checked = True
        Me.chkInputData.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkInputData.Name = "chkInputData"
        Me.chkInputData.UseVisualStyleBackColor = True
        '
        'chkCalculation
        '
        resources.ApplyResources(Me.chkCalculation, "chkCalculation")
        Me.chkCalculation.Checked = True
        Me.chkCalculation.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCalculation.Name = "chkCalculation"
        Me.chkCalculation.UseVisualStyleBackColor = True
        '
        'chkAnchorDetails
        '
        resources.ApplyResources(Me.chkAnchorDetails, "chkAnchorDetails")
        Me.chkAnchorDetails.Checked = True
        Me.chkAnchorDetails.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAnchorDetails.Name = "chkAnchorDetails"
        Me.chkAnchorDetails.UseVisualStyleBackColor = True
        '
        'chkGraphics_TopView
        '
        resources.ApplyResources(Me.chkGraphics_TopView, "chkGraphics_TopView")
        Me.chkGraphics_TopView.Checked = True
        Me.chkGraphics_TopView.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkGraphics_TopView.Name = "chkGraphics_TopView"
        Me.chkGraphics_TopView.UseVisualStyleBackColor = True
        '
        'chkPartsList_Anchors
        '
        resources.ApplyResources(Me.chkPartsList_Anchors, "chkPartsList_Anchors")
        Me.chkPartsList_Anchors.Name = "chkPartsList_Anchors"
        Me.chkPartsList_Anchors.UseVisualStyleBackColor = True
        '
        'chkPartsList_Positions
        '
        resources.ApplyResources(Me.chkPartsList_Positions, "chkPartsList_Positions")
        Me.chkPartsList_Positions.Name = "chkPartsList_Positions"
        Me.chkPartsList_Positions.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.printer01
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Panel1.Controls.Add(Me.PictureBox1)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'chkGraphics_FrontView
        '
        resources.ApplyResources(Me.chkGraphics_FrontView, "chkGraphics_FrontView")
        Me.chkGraphics_FrontView.Checked = True
        Me.chkGraphics_FrontView.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkGraphics_FrontView.Name = "chkGraphics_FrontView"
        Me.chkGraphics_FrontView.UseVisualStyleBackColor = True
        '
        'chkGraphics_RightView
        '
        resources.ApplyResources(Me.chkGraphics_RightView, "chkGraphics_RightView")
        Me.chkGraphics_RightView.Checked = True
        Me.chkGraphics_RightView.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkGraphics_RightView.Name = "chkGraphics_RightView"
        Me.chkGraphics_RightView.UseVisualStyleBackColor = True
        '
        'dlgPrintSelect
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.chkGraphics_RightView)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.chkGraphics_TopView)
        Me.Controls.Add(Me.chkPartsList_Positions)
        Me.Controls.Add(Me.chkPartsList_Anchors)
        Me.Controls.Add(Me.chkAnchorDetails)
        Me.Controls.Add(Me.chkCalculation)
        Me.Controls.Add(Me.chkInputData)
        Me.Controls.Add(Me.radActivePosition)
        Me.Controls.Add(Me.radPartsLists)
        Me.Controls.Add(Me.lblWhatToPrint)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.chkGraphics_FrontView)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgPrintSelect"
        Me.ShowInTaskbar = False
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents radPartsLists As System.Windows.Forms.RadioButton
    Friend WithEvents radActivePosition As System.Windows.Forms.RadioButton
    Friend WithEvents lblWhatToPrint As System.Windows.Forms.Label
    Friend WithEvents chkInputData As System.Windows.Forms.CheckBox
    Friend WithEvents chkCalculation As System.Windows.Forms.CheckBox
    Friend WithEvents chkAnchorDetails As System.Windows.Forms.CheckBox
    Friend WithEvents chkGraphics_TopView As System.Windows.Forms.CheckBox
    Friend WithEvents chkPartsList_Anchors As System.Windows.Forms.CheckBox
    Friend WithEvents chkPartsList_Positions As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents chkGraphics_FrontView As System.Windows.Forms.CheckBox
    Friend WithEvents chkGraphics_RightView As System.Windows.Forms.CheckBox
End Class
