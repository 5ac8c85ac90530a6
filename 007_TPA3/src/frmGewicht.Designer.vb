<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGewicht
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGewicht))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.lblTitelbalken = New System.Windows.Forms.Label()
        Me.lblSpezGewicht = New System.Windows.Forms.Label()
        Me.lblPointLoads = New System.Windows.Forms.Label()
        Me.numSpezGewicht = New System.Windows.Forms.NumericUpDown()
        Me.btnAddPointLoad = New System.Windows.Forms.Button()
        Me.btnRemovePointLoad = New System.Windows.Forms.Button()
        Me.dgvPointLoads = New System.Windows.Forms.DataGridView()
        Me.btnShowList = New System.Windows.Forms.Button()
        Me.panPunktlasten = New System.Windows.Forms.Panel()
        Me.radSchicht3 = New System.Windows.Forms.RadioButton()
        Me.radSchicht1 = New System.Windows.Forms.RadioButton()
        Me.btnDownPointLoad = New System.Windows.Forms.Button()
        Me.btnUpPointLoad = New System.Windows.Forms.Button()
        Me.panSpezGewicht = New System.Windows.Forms.Panel()
        Me.dgvSpezGewichte = New System.Windows.Forms.DataGridView()
        Me.lblSpezGewicht_Wandschichten = New System.Windows.Forms.Label()
        Me.panLinienlasten = New System.Windows.Forms.Panel()
        Me.btnDownLinearLoad = New System.Windows.Forms.Button()
        Me.btnUpLinearLoad = New System.Windows.Forms.Button()
        Me.lblLinearLoads = New System.Windows.Forms.Label()
        Me.btnRemoveLinearLoad = New System.Windows.Forms.Button()
        Me.dgvLinearLoads = New System.Windows.Forms.DataGridView()
        Me.btnAddLinearLoad = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.numSpezGewicht, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvPointLoads, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panPunktlasten.SuspendLayout()
        Me.panSpezGewicht.SuspendLayout()
        CType(Me.dgvSpezGewichte, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panLinienlasten.SuspendLayout()
        CType(Me.dgvLinearLoads, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblTitelbalken
        '
        Me.lblTitelbalken.BackColor = System.Drawing.SystemColors.ActiveCaption
        resources.ApplyResources(Me.lblTitelbalken, "lblTitelbalken")
        Me.lblTitelbalken.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblTitelbalken.Name = "lblTitelbalken"
        '
        'lblSpezGewicht
        '
        resources.ApplyResources(Me.lblSpezGewicht, "lblSpezGewicht")
        Me.lblSpezGewicht.Name = "lblSpezGewicht"
        '
        'lblPointLoads
        '
        resources.ApplyResources(Me.lblPointLoads, "lblPointLoads")
        Me.lblPointLoads.Name = "lblPointLoads"
        '
        'numSpezGewicht
        '
        Me.numSpezGewicht.DecimalPlaces = 1
        resources.ApplyResources(Me.numSpezGewicht, "numSpezGewicht")
        Me.numSpezGewicht.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.numSpezGewicht.Name = "numSpezGewicht"
        '
        'btnAddPointLoad
        '
        resources.ApplyResources(Me.btnAddPointLoad, "btnAddPointLoad")
        Me.btnAddPointLoad.Name = "btnAddPointLoad"
        Me.btnAddPointLoad.UseVisualStyleBackColor = True
        '
        'btnRemovePointLoad
        '
        resources.ApplyResources(Me.btnRemovePointLoad, "btnRemovePointLoad")
        Me.btnRemovePointLoad.Name = "btnRemovePointLoad"
        Me.btnRemovePointLoad.UseVisualStyleBackColor = True
        '
        'dgvPointLoads
        '
        Me.dgvPointLoads.AllowUserToAddRows = False
        Me.dgvPointLoads.AllowUserToDeleteRows = False
        Me.dgvPointLoads.AllowUserToResizeColumns = False
        Me.dgvPointLoads.AllowUserToResizeRows = False
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvPointLoads.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvPointLoads.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvPointLoads.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvPointLoads.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.Format = "N0"
        DataGridViewCellStyle2.NullValue = Nothing
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvPointLoads.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgvPointLoads.GridColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.dgvPointLoads, "dgvPointLoads")
        Me.dgvPointLoads.MultiSelect = False
        Me.dgvPointLoads.Name = "dgvPointLoads"
        Me.dgvPointLoads.RowHeadersVisible = False
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgvPointLoads.RowsDefaultCellStyle = DataGridViewCellStyle3
        Me.dgvPointLoads.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvPointLoads.RowTemplate.Height = 20
        Me.dgvPointLoads.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'btnShowList
        '
        resources.ApplyResources(Me.btnShowList, "btnShowList")
        Me.btnShowList.Name = "btnShowList"
        Me.btnShowList.UseVisualStyleBackColor = True
        '
        'panPunktlasten
        '
        resources.ApplyResources(Me.panPunktlasten, "panPunktlasten")
        Me.panPunktlasten.Controls.Add(Me.radSchicht3)
        Me.panPunktlasten.Controls.Add(Me.radSchicht1)
        Me.panPunktlasten.Controls.Add(Me.btnDownPointLoad)
        Me.panPunktlasten.Controls.Add(Me.btnUpPointLoad)
        Me.panPunktlasten.Controls.Add(Me.lblPointLoads)
        Me.panPunktlasten.Controls.Add(Me.btnShowList)
        Me.panPunktlasten.Controls.Add(Me.btnRemovePointLoad)
        Me.panPunktlasten.Controls.Add(Me.dgvPointLoads)
        Me.panPunktlasten.Controls.Add(Me.btnAddPointLoad)
        Me.panPunktlasten.Name = "panPunktlasten"
        '
        'radSchicht3
        '
        resources.ApplyResources(Me.radSchicht3, "radSchicht3")
        Me.radSchicht3.Image = My.Resources.WallLayer_No3
        Me.radSchicht3.Name = "radSchicht3"
        Me.radSchicht3.UseVisualStyleBackColor = True
        '
        'radSchicht1
        '
        resources.ApplyResources(Me.radSchicht1, "radSchicht1")
        Me.radSchicht1.Checked = True
        Me.radSchicht1.Name = "radSchicht1"
        Me.radSchicht1.TabStop = True
        Me.radSchicht1.UseVisualStyleBackColor = True
        '
        'btnDownPointLoad
        '
        resources.ApplyResources(Me.btnDownPointLoad, "btnDownPointLoad")
        Me.btnDownPointLoad.Name = "btnDownPointLoad"
        Me.ToolTip1.SetToolTip(Me.btnDownPointLoad, resources.GetString("btnDownPointLoad.ToolTip"))
        Me.btnDownPointLoad.UseVisualStyleBackColor = True
        '
        'btnUpPointLoad
        '
        resources.ApplyResources(Me.btnUpPointLoad, "btnUpPointLoad")
        Me.btnUpPointLoad.Name = "btnUpPointLoad"
        Me.ToolTip1.SetToolTip(Me.btnUpPointLoad, resources.GetString("btnUpPointLoad.ToolTip"))
        Me.btnUpPointLoad.UseVisualStyleBackColor = True
        '
        'panSpezGewicht
        '
        Me.panSpezGewicht.Controls.Add(Me.dgvSpezGewichte)
        Me.panSpezGewicht.Controls.Add(Me.lblSpezGewicht_Wandschichten)
        resources.ApplyResources(Me.panSpezGewicht, "panSpezGewicht")
        Me.panSpezGewicht.Name = "panSpezGewicht"
        '
        'dgvSpezGewichte
        '
        Me.dgvSpezGewichte.AllowUserToAddRows = False
        Me.dgvSpezGewichte.AllowUserToDeleteRows = False
        Me.dgvSpezGewichte.AllowUserToResizeColumns = False
        Me.dgvSpezGewichte.AllowUserToResizeRows = False
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvSpezGewichte.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvSpezGewichte.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvSpezGewichte.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvSpezGewichte.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.Format = "N1"
        DataGridViewCellStyle5.NullValue = Nothing
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvSpezGewichte.DefaultCellStyle = DataGridViewCellStyle5
        Me.dgvSpezGewichte.GridColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.dgvSpezGewichte, "dgvSpezGewichte")
        Me.dgvSpezGewichte.MultiSelect = False
        Me.dgvSpezGewichte.Name = "dgvSpezGewichte"
        Me.dgvSpezGewichte.RowHeadersVisible = False
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgvSpezGewichte.RowsDefaultCellStyle = DataGridViewCellStyle6
        Me.dgvSpezGewichte.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvSpezGewichte.RowTemplate.Height = 20
        Me.dgvSpezGewichte.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'lblSpezGewicht_Wandschichten
        '
        resources.ApplyResources(Me.lblSpezGewicht_Wandschichten, "lblSpezGewicht_Wandschichten")
        Me.lblSpezGewicht_Wandschichten.Name = "lblSpezGewicht_Wandschichten"
        '
        'panLinienlasten
        '
        resources.ApplyResources(Me.panLinienlasten, "panLinienlasten")
        Me.panLinienlasten.Controls.Add(Me.btnDownLinearLoad)
        Me.panLinienlasten.Controls.Add(Me.btnUpLinearLoad)
        Me.panLinienlasten.Controls.Add(Me.lblLinearLoads)
        Me.panLinienlasten.Controls.Add(Me.btnRemoveLinearLoad)
        Me.panLinienlasten.Controls.Add(Me.dgvLinearLoads)
        Me.panLinienlasten.Controls.Add(Me.btnAddLinearLoad)
        Me.panLinienlasten.Name = "panLinienlasten"
        '
        'btnDownLinearLoad
        '
        resources.ApplyResources(Me.btnDownLinearLoad, "btnDownLinearLoad")
        Me.btnDownLinearLoad.Name = "btnDownLinearLoad"
        Me.ToolTip1.SetToolTip(Me.btnDownLinearLoad, resources.GetString("btnDownLinearLoad.ToolTip"))
        Me.btnDownLinearLoad.UseVisualStyleBackColor = True
        '
        'btnUpLinearLoad
        '
        resources.ApplyResources(Me.btnUpLinearLoad, "btnUpLinearLoad")
        Me.btnUpLinearLoad.Name = "btnUpLinearLoad"
        Me.ToolTip1.SetToolTip(Me.btnUpLinearLoad, resources.GetString("btnUpLinearLoad.ToolTip"))
        Me.btnUpLinearLoad.UseVisualStyleBackColor = True
        '
        'lblLinearLoads
        '
        resources.ApplyResources(Me.lblLinearLoads, "lblLinearLoads")
        Me.lblLinearLoads.Name = "lblLinearLoads"
        '
        'btnRemoveLinearLoad
        '
        resources.ApplyResources(Me.btnRemoveLinearLoad, "btnRemoveLinearLoad")
        Me.btnRemoveLinearLoad.Name = "btnRemoveLinearLoad"
        Me.btnRemoveLinearLoad.UseVisualStyleBackColor = True
        '
        'dgvLinearLoads
        '
        Me.dgvLinearLoads.AllowUserToAddRows = False
        Me.dgvLinearLoads.AllowUserToDeleteRows = False
        Me.dgvLinearLoads.AllowUserToResizeRows = False
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvLinearLoads.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle7
        Me.dgvLinearLoads.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvLinearLoads.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvLinearLoads.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle8.Format = "N0"
        DataGridViewCellStyle8.NullValue = Nothing
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvLinearLoads.DefaultCellStyle = DataGridViewCellStyle8
        Me.dgvLinearLoads.GridColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.dgvLinearLoads, "dgvLinearLoads")
        Me.dgvLinearLoads.MultiSelect = False
        Me.dgvLinearLoads.Name = "dgvLinearLoads"
        Me.dgvLinearLoads.RowHeadersVisible = False
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgvLinearLoads.RowsDefaultCellStyle = DataGridViewCellStyle9
        Me.dgvLinearLoads.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvLinearLoads.RowTemplate.Height = 20
        Me.dgvLinearLoads.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'btnAddLinearLoad
        '
        resources.ApplyResources(Me.btnAddLinearLoad, "btnAddLinearLoad")
        Me.btnAddLinearLoad.Name = "btnAddLinearLoad"
        Me.btnAddLinearLoad.UseVisualStyleBackColor = True
        '
        'frmGewicht
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.panPunktlasten)
        Me.Controls.Add(Me.panLinienlasten)
        Me.Controls.Add(Me.panSpezGewicht)
        Me.Controls.Add(Me.lblSpezGewicht)
        Me.Controls.Add(Me.numSpezGewicht)
        Me.Controls.Add(Me.lblTitelbalken)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmGewicht"
        Me.ShowInTaskbar = False
        CType(Me.numSpezGewicht, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvPointLoads, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panPunktlasten.ResumeLayout(False)
        Me.panSpezGewicht.ResumeLayout(False)
        CType(Me.dgvSpezGewichte, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panLinienlasten.ResumeLayout(False)
        CType(Me.dgvLinearLoads, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblTitelbalken As System.Windows.Forms.Label
    Friend WithEvents lblSpezGewicht As System.Windows.Forms.Label
    Friend WithEvents lblPointLoads As System.Windows.Forms.Label
    Friend WithEvents numSpezGewicht As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnAddPointLoad As System.Windows.Forms.Button
    Friend WithEvents btnRemovePointLoad As System.Windows.Forms.Button
    Friend WithEvents dgvPointLoads As System.Windows.Forms.DataGridView
    Friend WithEvents btnShowList As System.Windows.Forms.Button
    Friend WithEvents panPunktlasten As System.Windows.Forms.Panel
    Friend WithEvents btnDownPointLoad As System.Windows.Forms.Button
    Friend WithEvents btnUpPointLoad As System.Windows.Forms.Button
    Friend WithEvents panSpezGewicht As System.Windows.Forms.Panel
    Friend WithEvents dgvSpezGewichte As System.Windows.Forms.DataGridView
    Friend WithEvents lblSpezGewicht_Wandschichten As System.Windows.Forms.Label
    Friend WithEvents radSchicht3 As RadioButton
    Friend WithEvents radSchicht1 As RadioButton
    Friend WithEvents panLinienlasten As Panel
    Friend WithEvents btnDownLinearLoad As Button
    Friend WithEvents btnUpLinearLoad As Button
    Friend WithEvents lblLinearLoads As Label
    Friend WithEvents btnRemoveLinearLoad As Button
    Friend WithEvents dgvLinearLoads As DataGridView
    Friend WithEvents btnAddLinearLoad As Button
    Friend WithEvents ToolTip1 As ToolTip
End Class
