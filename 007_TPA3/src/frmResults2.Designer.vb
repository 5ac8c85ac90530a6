<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmResults2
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmResults2))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.lstResults = New System.Windows.Forms.ListView()
        Me.colNum = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colValue = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colResult = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.btnFullResults = New System.Windows.Forms.Button()
        Me.dgvResults = New System.Windows.Forms.DataGridView()
        Me.panResultsList = New System.Windows.Forms.Panel()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblTrenn3 = New System.Windows.Forms.Label()
        Me.lblTrenn2 = New System.Windows.Forms.Label()
        Me.lblTrenn1 = New System.Windows.Forms.Label()
        Me.link4 = New System.Windows.Forms.LinkLabel()
        Me.link3 = New System.Windows.Forms.LinkLabel()
        Me.link2 = New System.Windows.Forms.LinkLabel()
        Me.link1 = New System.Windows.Forms.LinkLabel()
        Me.lblAnkertyp_Value = New System.Windows.Forms.Label()
        Me.lblAnkersystem_Value = New System.Windows.Forms.Label()
        Me.lblAnkertyp = New System.Windows.Forms.Label()
        Me.lblAnkersystem = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        CType(Me.dgvResults, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panResultsList.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lstResults
        '
        resources.ApplyResources(Me.lstResults, "lstResults")
        Me.lstResults.BackColor = System.Drawing.SystemColors.Window
        Me.lstResults.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstResults.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colNum, Me.colValue, Me.colResult})
        Me.lstResults.FullRowSelect = True
        Me.lstResults.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lstResults.Name = "lstResults"
        Me.lstResults.UseCompatibleStateImageBehavior = False
        Me.lstResults.View = System.Windows.Forms.View.Details
        '
        'colNum
        '
        resources.ApplyResources(Me.colNum, "colNum")
        '
        'colValue
        '
        resources.ApplyResources(Me.colValue, "colValue")
        '
        'colResult
        '
        resources.ApplyResources(Me.colResult, "colResult")
        '
        'btnFullResults
        '
        resources.ApplyResources(Me.btnFullResults, "btnFullResults")
        Me.btnFullResults.Name = "btnFullResults"
        Me.btnFullResults.UseVisualStyleBackColor = True
        '
        'dgvResults
        '
        Me.dgvResults.AllowUserToAddRows = False
        Me.dgvResults.AllowUserToDeleteRows = False
        Me.dgvResults.AllowUserToOrderColumns = True
        Me.dgvResults.AllowUserToResizeRows = False
        Me.dgvResults.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvResults.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvResults.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvResults.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvResults.DefaultCellStyle = DataGridViewCellStyle2
        resources.ApplyResources(Me.dgvResults, "dgvResults")
        Me.dgvResults.MultiSelect = False
        Me.dgvResults.Name = "dgvResults"
        Me.dgvResults.ReadOnly = True
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvResults.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgvResults.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'panResultsList
        '
        Me.panResultsList.Controls.Add(Me.lstResults)
        resources.ApplyResources(Me.panResultsList, "panResultsList")
        Me.panResultsList.Name = "panResultsList"
        '
        'SplitContainer1
        '
        resources.ApplyResources(Me.SplitContainer1, "SplitContainer1")
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.SplitContainer1.Panel1.Controls.Add(Me.Panel1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblAnkertyp_Value)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblAnkersystem_Value)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblAnkertyp)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblAnkersystem)
        Me.SplitContainer1.Panel1.Controls.Add(Me.PictureBox1)
        resources.ApplyResources(Me.SplitContainer1.Panel1, "SplitContainer1.Panel1")
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.dgvResults)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnFullResults)
        Me.SplitContainer1.Panel2.Controls.Add(Me.panResultsList)
        '
        'Panel1
        '
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.Controls.Add(Me.lblTrenn3)
        Me.Panel1.Controls.Add(Me.lblTrenn2)
        Me.Panel1.Controls.Add(Me.lblTrenn1)
        Me.Panel1.Controls.Add(Me.link4)
        Me.Panel1.Controls.Add(Me.link3)
        Me.Panel1.Controls.Add(Me.link2)
        Me.Panel1.Controls.Add(Me.link1)
        Me.Panel1.Name = "Panel1"
        '
        'lblTrenn3
        '
        resources.ApplyResources(Me.lblTrenn3, "lblTrenn3")
        Me.lblTrenn3.BackColor = System.Drawing.Color.Transparent
        Me.lblTrenn3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTrenn3.Name = "lblTrenn3"
        '
        'lblTrenn2
        '
        resources.ApplyResources(Me.lblTrenn2, "lblTrenn2")
        Me.lblTrenn2.BackColor = System.Drawing.Color.Transparent
        Me.lblTrenn2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTrenn2.Name = "lblTrenn2"
        '
        'lblTrenn1
        '
        resources.ApplyResources(Me.lblTrenn1, "lblTrenn1")
        Me.lblTrenn1.BackColor = System.Drawing.Color.Transparent
        Me.lblTrenn1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTrenn1.Name = "lblTrenn1"
        '
        'link4
        '
        resources.ApplyResources(Me.link4, "link4")
        Me.link4.LinkBehavior = System.Windows.Forms.LinkBehavior.NeverUnderline
        Me.link4.Name = "link4"
        Me.link4.TabStop = True
        Me.link4.VisitedLinkColor = System.Drawing.Color.Blue
        '
        'link3
        '
        resources.ApplyResources(Me.link3, "link3")
        Me.link3.LinkBehavior = System.Windows.Forms.LinkBehavior.NeverUnderline
        Me.link3.Name = "link3"
        Me.link3.TabStop = True
        Me.link3.VisitedLinkColor = System.Drawing.Color.Blue
        '
        'link2
        '
        resources.ApplyResources(Me.link2, "link2")
        Me.link2.LinkBehavior = System.Windows.Forms.LinkBehavior.NeverUnderline
        Me.link2.Name = "link2"
        Me.link2.TabStop = True
        Me.link2.VisitedLinkColor = System.Drawing.Color.Blue
        '
        'link1
        '
        resources.ApplyResources(Me.link1, "link1")
        Me.link1.LinkBehavior = System.Windows.Forms.LinkBehavior.NeverUnderline
        Me.link1.Name = "link1"
        Me.link1.TabStop = True
        Me.link1.VisitedLinkColor = System.Drawing.Color.Blue
        '
        'lblAnkertyp_Value
        '
        resources.ApplyResources(Me.lblAnkertyp_Value, "lblAnkertyp_Value")
        Me.lblAnkertyp_Value.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblAnkertyp_Value.Name = "lblAnkertyp_Value"
        '
        'lblAnkersystem_Value
        '
        resources.ApplyResources(Me.lblAnkersystem_Value, "lblAnkersystem_Value")
        Me.lblAnkersystem_Value.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblAnkersystem_Value.Name = "lblAnkersystem_Value"
        '
        'lblAnkertyp
        '
        resources.ApplyResources(Me.lblAnkertyp, "lblAnkertyp")
        Me.lblAnkertyp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAnkertyp.Name = "lblAnkertyp"
        '
        'lblAnkersystem
        '
        resources.ApplyResources(Me.lblAnkersystem, "lblAnkersystem")
        Me.lblAnkersystem.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAnkersystem.Name = "lblAnkersystem"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'frmResults2
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.SplitContainer1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmResults2"
        CType(Me.dgvResults, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panResultsList.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lstResults As System.Windows.Forms.ListView
    Friend WithEvents colResult As System.Windows.Forms.ColumnHeader
    Friend WithEvents colValue As System.Windows.Forms.ColumnHeader
    Friend WithEvents colNum As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnFullResults As System.Windows.Forms.Button
    Friend WithEvents dgvResults As System.Windows.Forms.DataGridView
    Friend WithEvents panResultsList As System.Windows.Forms.Panel
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblAnkersystem As System.Windows.Forms.Label
    Friend WithEvents lblAnkertyp_Value As System.Windows.Forms.Label
    Friend WithEvents lblAnkersystem_Value As System.Windows.Forms.Label
    Friend WithEvents lblAnkertyp As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents link1 As System.Windows.Forms.LinkLabel
    Friend WithEvents lblTrenn3 As System.Windows.Forms.Label
    Friend WithEvents lblTrenn2 As System.Windows.Forms.Label
    Friend WithEvents lblTrenn1 As System.Windows.Forms.Label
    Friend WithEvents link4 As System.Windows.Forms.LinkLabel
    Friend WithEvents link3 As System.Windows.Forms.LinkLabel
    Friend WithEvents link2 As System.Windows.Forms.LinkLabel
End Class
