<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGeometrie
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGeometrie))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.num_A = New System.Windows.Forms.NumericUpDown()
        Me.num_B = New System.Windows.Forms.NumericUpDown()
        Me.num_C = New System.Windows.Forms.NumericUpDown()
        Me.lbl_A = New System.Windows.Forms.Label()
        Me.lbl_B = New System.Windows.Forms.Label()
        Me.lbl_C = New System.Windows.Forms.Label()
        Me.btnRemoveOpening = New System.Windows.Forms.Button()
        Me.btnAddOpening = New System.Windows.Forms.Button()
        Me.lblTitelbalken = New System.Windows.Forms.Label()
        Me.btnShowListOpenings = New System.Windows.Forms.Button()
        Me.dgvAussparungen = New System.Windows.Forms.DataGridView()
        Me.panAussparungen = New System.Windows.Forms.Panel()
        Me.btnCopyOpenning = New System.Windows.Forms.Button()
        Me.radOpenningLayer = New System.Windows.Forms.RadioButton()
        Me.radOpenningWall = New System.Windows.Forms.RadioButton()
        Me.lblAussparungen1 = New System.Windows.Forms.Label()
        Me.lblAussparungen = New meldeFen.LabelWithLine()
        Me.btnDownOpening = New System.Windows.Forms.Button()
        Me.btnUpOpening = New System.Windows.Forms.Button()
        Me.chkAussparungenDeckungsgleich = New System.Windows.Forms.CheckBox()
        Me.panBauteilabmessungen = New System.Windows.Forms.Panel()
        Me.lblDeckelModus = New System.Windows.Forms.Label()
        Me.cboDeckelModus = New System.Windows.Forms.ComboBox()
        Me.lblBauteilabmessungen = New meldeFen.LabelWithLine()
        Me.num_M = New System.Windows.Forms.NumericUpDown()
        Me.num_L = New System.Windows.Forms.NumericUpDown()
        Me.lbl_M = New System.Windows.Forms.Label()
        Me.num_K = New System.Windows.Forms.NumericUpDown()
        Me.lbl_L = New System.Windows.Forms.Label()
        Me.num_J = New System.Windows.Forms.NumericUpDown()
        Me.lbl_K = New System.Windows.Forms.Label()
        Me.num_I = New System.Windows.Forms.NumericUpDown()
        Me.lbl_J = New System.Windows.Forms.Label()
        Me.num_H = New System.Windows.Forms.NumericUpDown()
        Me.lbl_I = New System.Windows.Forms.Label()
        Me.num_G = New System.Windows.Forms.NumericUpDown()
        Me.lbl_H = New System.Windows.Forms.Label()
        Me.num_F = New System.Windows.Forms.NumericUpDown()
        Me.lbl_G = New System.Windows.Forms.Label()
        Me.num_E = New System.Windows.Forms.NumericUpDown()
        Me.lbl_F = New System.Windows.Forms.Label()
        Me.num_D = New System.Windows.Forms.NumericUpDown()
        Me.lbl_E = New System.Windows.Forms.Label()
        Me.lbl_D = New System.Windows.Forms.Label()
        Me.panWandSchichten = New System.Windows.Forms.Panel()
        Me.lblWandschichten_Legende = New System.Windows.Forms.Label()
        Me.dgvWandSchichten = New System.Windows.Forms.DataGridView()
        Me.lblGesamtDicke_Value = New System.Windows.Forms.Label()
        Me.lblGesamtDicke = New System.Windows.Forms.Label()
        Me.lblWandSchichten1 = New System.Windows.Forms.Label()
        Me.lblWandSchichten = New meldeFen.LabelWithLine()
        Me.btnDownWandSchicht = New System.Windows.Forms.Button()
        Me.btnUpWandSchicht = New System.Windows.Forms.Button()
        Me.btnSchowListWandSchichten = New System.Windows.Forms.Button()
        Me.btnRemoveWandSchicht = New System.Windows.Forms.Button()
        Me.btnAddWandSchicht = New System.Windows.Forms.Button()
        Me.chkWandschichtenDeckungsgleich = New System.Windows.Forms.CheckBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.panWandSandwich_Optionen = New System.Windows.Forms.Panel()
        Me.lblAppNotice = New System.Windows.Forms.Label()
        CType(Me.num_A, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.num_B, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.num_C, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvAussparungen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panAussparungen.SuspendLayout()
        Me.panBauteilabmessungen.SuspendLayout()
        CType(Me.num_M, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.num_L, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.num_K, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.num_J, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.num_I, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.num_H, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.num_G, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.num_F, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.num_E, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.num_D, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panWandSchichten.SuspendLayout()
        CType(Me.dgvWandSchichten, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panWandSandwich_Optionen.SuspendLayout()
        Me.SuspendLayout()
        '
        'num_A
        '
        resources.ApplyResources(Me.num_A, "num_A")
        Me.num_A.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.num_A.Name = "num_A"
        '
        'num_B
        '
        resources.ApplyResources(Me.num_B, "num_B")
        Me.num_B.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.num_B.Name = "num_B"
        '
        'num_C
        '
        resources.ApplyResources(Me.num_C, "num_C")
        Me.num_C.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.num_C.Name = "num_C"
        '
        'lbl_A
        '
        resources.ApplyResources(Me.lbl_A, "lbl_A")
        Me.lbl_A.Name = "lbl_A"
        '
        'lbl_B
        '
        resources.ApplyResources(Me.lbl_B, "lbl_B")
        Me.lbl_B.Name = "lbl_B"
        '
        'lbl_C
        '
        resources.ApplyResources(Me.lbl_C, "lbl_C")
        Me.lbl_C.Name = "lbl_C"
        '
        'btnRemoveOpening
        '
        resources.ApplyResources(Me.btnRemoveOpening, "btnRemoveOpening")
        Me.btnRemoveOpening.Name = "btnRemoveOpening"
        Me.btnRemoveOpening.UseVisualStyleBackColor = True
        '
        'btnAddOpening
        '
        resources.ApplyResources(Me.btnAddOpening, "btnAddOpening")
        Me.btnAddOpening.Name = "btnAddOpening"
        Me.btnAddOpening.UseVisualStyleBackColor = True
        '
        'lblTitelbalken
        '
        Me.lblTitelbalken.BackColor = System.Drawing.SystemColors.ActiveCaption
        resources.ApplyResources(Me.lblTitelbalken, "lblTitelbalken")
        Me.lblTitelbalken.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblTitelbalken.Name = "lblTitelbalken"
        '
        'btnShowListOpenings
        '
        resources.ApplyResources(Me.btnShowListOpenings, "btnShowListOpenings")
        Me.btnShowListOpenings.Name = "btnShowListOpenings"
        Me.btnShowListOpenings.UseVisualStyleBackColor = True
        '
        'dgvAussparungen
        '
        Me.dgvAussparungen.AllowUserToAddRows = False
        Me.dgvAussparungen.AllowUserToDeleteRows = False
        Me.dgvAussparungen.AllowUserToResizeColumns = False
        Me.dgvAussparungen.AllowUserToResizeRows = False
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvAussparungen.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvAussparungen.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvAussparungen.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvAussparungen.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvAussparungen.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.Format = "N0"
        DataGridViewCellStyle3.NullValue = Nothing
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvAussparungen.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgvAussparungen.GridColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.dgvAussparungen, "dgvAussparungen")
        Me.dgvAussparungen.MultiSelect = False
        Me.dgvAussparungen.Name = "dgvAussparungen"
        Me.dgvAussparungen.RowHeadersVisible = False
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgvAussparungen.RowsDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvAussparungen.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.dgvAussparungen.RowTemplate.Height = 20
        Me.dgvAussparungen.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'panAussparungen
        '
        Me.panAussparungen.Controls.Add(Me.btnCopyOpenning)
        Me.panAussparungen.Controls.Add(Me.radOpenningLayer)
        Me.panAussparungen.Controls.Add(Me.radOpenningWall)
        Me.panAussparungen.Controls.Add(Me.lblAussparungen1)
        Me.panAussparungen.Controls.Add(Me.lblAussparungen)
        Me.panAussparungen.Controls.Add(Me.btnDownOpening)
        Me.panAussparungen.Controls.Add(Me.btnUpOpening)
        Me.panAussparungen.Controls.Add(Me.btnShowListOpenings)
        Me.panAussparungen.Controls.Add(Me.dgvAussparungen)
        Me.panAussparungen.Controls.Add(Me.btnRemoveOpening)
        Me.panAussparungen.Controls.Add(Me.btnAddOpening)
        resources.ApplyResources(Me.panAussparungen, "panAussparungen")
        Me.panAussparungen.Name = "panAussparungen"
        '
        'btnCopyOpenning
        '
        Me.btnCopyOpenning.Image = My.Resources.CopyElement21
        resources.ApplyResources(Me.btnCopyOpenning, "btnCopyOpenning")
        Me.btnCopyOpenning.Name = "btnCopyOpenning"
        Me.ToolTip1.SetToolTip(Me.btnCopyOpenning, resources.GetString("btnCopyOpenning.ToolTip"))
        Me.btnCopyOpenning.UseVisualStyleBackColor = True
        '
        'radOpenningLayer
        '
        resources.ApplyResources(Me.radOpenningLayer, "radOpenningLayer")
        Me.radOpenningLayer.Name = "radOpenningLayer"
        Me.radOpenningLayer.UseVisualStyleBackColor = True
        '
        'radOpenningWall
        '
        Me.radOpenningWall.Checked = True
        resources.ApplyResources(Me.radOpenningWall, "radOpenningWall")
        Me.radOpenningWall.Name = "radOpenningWall"
        Me.radOpenningWall.TabStop = True
        Me.radOpenningWall.UseVisualStyleBackColor = True
        '
        'lblAussparungen1
        '
        resources.ApplyResources(Me.lblAussparungen1, "lblAussparungen1")
        Me.lblAussparungen1.Name = "lblAussparungen1"
        '
        'lblAussparungen
        '
        Me.lblAussparungen.Bevel = True
        Me.lblAussparungen.BevelColor = System.Drawing.Color.White
        resources.ApplyResources(Me.lblAussparungen, "lblAussparungen")
        Me.lblAussparungen.ForeColor = System.Drawing.Color.DimGray
        Me.lblAussparungen.LineColor = System.Drawing.SystemColors.ControlDark
        Me.lblAussparungen.Name = "lblAussparungen"
        '
        'btnDownOpening
        '
        resources.ApplyResources(Me.btnDownOpening, "btnDownOpening")
        Me.btnDownOpening.Name = "btnDownOpening"
        Me.ToolTip1.SetToolTip(Me.btnDownOpening, resources.GetString("btnDownOpening.ToolTip"))
        Me.btnDownOpening.UseVisualStyleBackColor = True
        '
        'btnUpOpening
        '
        resources.ApplyResources(Me.btnUpOpening, "btnUpOpening")
        Me.btnUpOpening.Name = "btnUpOpening"
        Me.ToolTip1.SetToolTip(Me.btnUpOpening, resources.GetString("btnUpOpening.ToolTip"))
        Me.btnUpOpening.UseVisualStyleBackColor = True
        '
        'chkAussparungenDeckungsgleich
        '
        Me.chkAussparungenDeckungsgleich.Checked = True
        Me.chkAussparungenDeckungsgleich.CheckState = System.Windows.Forms.CheckState.Checked
        resources.ApplyResources(Me.chkAussparungenDeckungsgleich, "chkAussparungenDeckungsgleich")
        Me.chkAussparungenDeckungsgleich.Name = "chkAussparungenDeckungsgleich"
        Me.chkAussparungenDeckungsgleich.UseVisualStyleBackColor = True
        '
        'panBauteilabmessungen
        '
        Me.panBauteilabmessungen.Controls.Add(Me.lblDeckelModus)
        Me.panBauteilabmessungen.Controls.Add(Me.cboDeckelModus)
        Me.panBauteilabmessungen.Controls.Add(Me.lblBauteilabmessungen)
        Me.panBauteilabmessungen.Controls.Add(Me.num_A)
        Me.panBauteilabmessungen.Controls.Add(Me.num_B)
        Me.panBauteilabmessungen.Controls.Add(Me.num_M)
        Me.panBauteilabmessungen.Controls.Add(Me.num_L)
        Me.panBauteilabmessungen.Controls.Add(Me.lbl_M)
        Me.panBauteilabmessungen.Controls.Add(Me.num_K)
        Me.panBauteilabmessungen.Controls.Add(Me.lbl_L)
        Me.panBauteilabmessungen.Controls.Add(Me.num_J)
        Me.panBauteilabmessungen.Controls.Add(Me.lbl_K)
        Me.panBauteilabmessungen.Controls.Add(Me.num_I)
        Me.panBauteilabmessungen.Controls.Add(Me.lbl_J)
        Me.panBauteilabmessungen.Controls.Add(Me.num_H)
        Me.panBauteilabmessungen.Controls.Add(Me.lbl_I)
        Me.panBauteilabmessungen.Controls.Add(Me.num_G)
        Me.panBauteilabmessungen.Controls.Add(Me.lbl_H)
        Me.panBauteilabmessungen.Controls.Add(Me.num_F)
        Me.panBauteilabmessungen.Controls.Add(Me.lbl_G)
        Me.panBauteilabmessungen.Controls.Add(Me.num_E)
        Me.panBauteilabmessungen.Controls.Add(Me.lbl_F)
        Me.panBauteilabmessungen.Controls.Add(Me.num_D)
        Me.panBauteilabmessungen.Controls.Add(Me.lbl_E)
        Me.panBauteilabmessungen.Controls.Add(Me.num_C)
        Me.panBauteilabmessungen.Controls.Add(Me.lbl_D)
        Me.panBauteilabmessungen.Controls.Add(Me.lbl_C)
        Me.panBauteilabmessungen.Controls.Add(Me.lbl_A)
        Me.panBauteilabmessungen.Controls.Add(Me.lbl_B)
        resources.ApplyResources(Me.panBauteilabmessungen, "panBauteilabmessungen")
        Me.panBauteilabmessungen.Name = "panBauteilabmessungen"
        '
        'lblDeckelModus
        '
        resources.ApplyResources(Me.lblDeckelModus, "lblDeckelModus")
        Me.lblDeckelModus.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDeckelModus.Name = "lblDeckelModus"
        '
        'cboDeckelModus
        '
        Me.cboDeckelModus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cboDeckelModus, "cboDeckelModus")
        Me.cboDeckelModus.FormattingEnabled = True
        Me.cboDeckelModus.Name = "cboDeckelModus"
        '
        'lblBauteilabmessungen
        '
        Me.lblBauteilabmessungen.Bevel = True
        Me.lblBauteilabmessungen.BevelColor = System.Drawing.Color.White
        resources.ApplyResources(Me.lblBauteilabmessungen, "lblBauteilabmessungen")
        Me.lblBauteilabmessungen.ForeColor = System.Drawing.Color.DimGray
        Me.lblBauteilabmessungen.LineColor = System.Drawing.SystemColors.ControlDark
        Me.lblBauteilabmessungen.Name = "lblBauteilabmessungen"
        '
        'num_M
        '
        resources.ApplyResources(Me.num_M, "num_M")
        Me.num_M.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.num_M.Name = "num_M"
        '
        'num_L
        '
        resources.ApplyResources(Me.num_L, "num_L")
        Me.num_L.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.num_L.Name = "num_L"
        '
        'lbl_M
        '
        resources.ApplyResources(Me.lbl_M, "lbl_M")
        Me.lbl_M.Name = "lbl_M"
        '
        'num_K
        '
        resources.ApplyResources(Me.num_K, "num_K")
        Me.num_K.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.num_K.Name = "num_K"
        '
        'lbl_L
        '
        resources.ApplyResources(Me.lbl_L, "lbl_L")
        Me.lbl_L.Name = "lbl_L"
        '
        'num_J
        '
        resources.ApplyResources(Me.num_J, "num_J")
        Me.num_J.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.num_J.Name = "num_J"
        '
        'lbl_K
        '
        resources.ApplyResources(Me.lbl_K, "lbl_K")
        Me.lbl_K.Name = "lbl_K"
        '
        'num_I
        '
        resources.ApplyResources(Me.num_I, "num_I")
        Me.num_I.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.num_I.Name = "num_I"
        '
        'lbl_J
        '
        resources.ApplyResources(Me.lbl_J, "lbl_J")
        Me.lbl_J.Name = "lbl_J"
        '
        'num_H
        '
        resources.ApplyResources(Me.num_H, "num_H")
        Me.num_H.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.num_H.Name = "num_H"
        '
        'lbl_I
        '
        resources.ApplyResources(Me.lbl_I, "lbl_I")
        Me.lbl_I.Name = "lbl_I"
        '
        'num_G
        '
        resources.ApplyResources(Me.num_G, "num_G")
        Me.num_G.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.num_G.Name = "num_G"
        '
        'lbl_H
        '
        resources.ApplyResources(Me.lbl_H, "lbl_H")
        Me.lbl_H.Name = "lbl_H"
        '
        'num_F
        '
        resources.ApplyResources(Me.num_F, "num_F")
        Me.num_F.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.num_F.Name = "num_F"
        '
        'lbl_G
        '
        resources.ApplyResources(Me.lbl_G, "lbl_G")
        Me.lbl_G.Name = "lbl_G"
        '
        'num_E
        '
        resources.ApplyResources(Me.num_E, "num_E")
        Me.num_E.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.num_E.Name = "num_E"
        '
        'lbl_F
        '
        resources.ApplyResources(Me.lbl_F, "lbl_F")
        Me.lbl_F.Name = "lbl_F"
        '
        'num_D
        '
        resources.ApplyResources(Me.num_D, "num_D")
        Me.num_D.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.num_D.Name = "num_D"
        '
        'lbl_E
        '
        resources.ApplyResources(Me.lbl_E, "lbl_E")
        Me.lbl_E.Name = "lbl_E"
        '
        'lbl_D
        '
        resources.ApplyResources(Me.lbl_D, "lbl_D")
        Me.lbl_D.Name = "lbl_D"
        '
        'panWandSchichten
        '
        resources.ApplyResources(Me.panWandSchichten, "panWandSchichten")
        Me.panWandSchichten.Controls.Add(Me.lblWandschichten_Legende)
        Me.panWandSchichten.Controls.Add(Me.dgvWandSchichten)
        Me.panWandSchichten.Controls.Add(Me.lblGesamtDicke_Value)
        Me.panWandSchichten.Controls.Add(Me.lblGesamtDicke)
        Me.panWandSchichten.Controls.Add(Me.lblWandSchichten1)
        Me.panWandSchichten.Controls.Add(Me.lblWandSchichten)
        Me.panWandSchichten.Controls.Add(Me.btnDownWandSchicht)
        Me.panWandSchichten.Controls.Add(Me.btnUpWandSchicht)
        Me.panWandSchichten.Controls.Add(Me.btnSchowListWandSchichten)
        Me.panWandSchichten.Controls.Add(Me.btnRemoveWandSchicht)
        Me.panWandSchichten.Controls.Add(Me.btnAddWandSchicht)
        Me.panWandSchichten.Name = "panWandSchichten"
        '
        'lblWandschichten_Legende
        '
        resources.ApplyResources(Me.lblWandschichten_Legende, "lblWandschichten_Legende")
        Me.lblWandschichten_Legende.Name = "lblWandschichten_Legende"
        '
        'dgvWandSchichten
        '
        Me.dgvWandSchichten.AllowUserToAddRows = False
        Me.dgvWandSchichten.AllowUserToDeleteRows = False
        Me.dgvWandSchichten.AllowUserToResizeColumns = False
        Me.dgvWandSchichten.AllowUserToResizeRows = False
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvWandSchichten.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle5
        Me.dgvWandSchichten.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvWandSchichten.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvWandSchichten.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.dgvWandSchichten.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle7.Format = "N0"
        DataGridViewCellStyle7.NullValue = Nothing
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvWandSchichten.DefaultCellStyle = DataGridViewCellStyle7
        Me.dgvWandSchichten.GridColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.dgvWandSchichten, "dgvWandSchichten")
        Me.dgvWandSchichten.MultiSelect = False
        Me.dgvWandSchichten.Name = "dgvWandSchichten"
        Me.dgvWandSchichten.RowHeadersVisible = False
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgvWandSchichten.RowsDefaultCellStyle = DataGridViewCellStyle8
        Me.dgvWandSchichten.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.dgvWandSchichten.RowTemplate.Height = 20
        Me.dgvWandSchichten.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'lblGesamtDicke_Value
        '
        resources.ApplyResources(Me.lblGesamtDicke_Value, "lblGesamtDicke_Value")
        Me.lblGesamtDicke_Value.Name = "lblGesamtDicke_Value"
        '
        'lblGesamtDicke
        '
        resources.ApplyResources(Me.lblGesamtDicke, "lblGesamtDicke")
        Me.lblGesamtDicke.Name = "lblGesamtDicke"
        '
        'lblWandSchichten1
        '
        resources.ApplyResources(Me.lblWandSchichten1, "lblWandSchichten1")
        Me.lblWandSchichten1.Name = "lblWandSchichten1"
        '
        'lblWandSchichten
        '
        Me.lblWandSchichten.Bevel = True
        Me.lblWandSchichten.BevelColor = System.Drawing.Color.White
        resources.ApplyResources(Me.lblWandSchichten, "lblWandSchichten")
        Me.lblWandSchichten.ForeColor = System.Drawing.Color.DimGray
        Me.lblWandSchichten.LineColor = System.Drawing.SystemColors.ControlDark
        Me.lblWandSchichten.Name = "lblWandSchichten"
        '
        'btnDownWandSchicht
        '
        resources.ApplyResources(Me.btnDownWandSchicht, "btnDownWandSchicht")
        Me.btnDownWandSchicht.Name = "btnDownWandSchicht"
        Me.ToolTip1.SetToolTip(Me.btnDownWandSchicht, resources.GetString("btnDownWandSchicht.ToolTip"))
        Me.btnDownWandSchicht.UseVisualStyleBackColor = True
        '
        'btnUpWandSchicht
        '
        resources.ApplyResources(Me.btnUpWandSchicht, "btnUpWandSchicht")
        Me.btnUpWandSchicht.Name = "btnUpWandSchicht"
        Me.ToolTip1.SetToolTip(Me.btnUpWandSchicht, resources.GetString("btnUpWandSchicht.ToolTip"))
        Me.btnUpWandSchicht.UseVisualStyleBackColor = True
        '
        'btnSchowListWandSchichten
        '
        resources.ApplyResources(Me.btnSchowListWandSchichten, "btnSchowListWandSchichten")
        Me.btnSchowListWandSchichten.Name = "btnSchowListWandSchichten"
        Me.btnSchowListWandSchichten.UseVisualStyleBackColor = True
        '
        'btnRemoveWandSchicht
        '
        resources.ApplyResources(Me.btnRemoveWandSchicht, "btnRemoveWandSchicht")
        Me.btnRemoveWandSchicht.Name = "btnRemoveWandSchicht"
        Me.btnRemoveWandSchicht.UseVisualStyleBackColor = True
        '
        'btnAddWandSchicht
        '
        resources.ApplyResources(Me.btnAddWandSchicht, "btnAddWandSchicht")
        Me.btnAddWandSchicht.Name = "btnAddWandSchicht"
        Me.btnAddWandSchicht.UseVisualStyleBackColor = True
        '
        'chkWandschichtenDeckungsgleich
        '
        Me.chkWandschichtenDeckungsgleich.Checked = True
        Me.chkWandschichtenDeckungsgleich.CheckState = System.Windows.Forms.CheckState.Checked
        resources.ApplyResources(Me.chkWandschichtenDeckungsgleich, "chkWandschichtenDeckungsgleich")
        Me.chkWandschichtenDeckungsgleich.Name = "chkWandschichtenDeckungsgleich"
        Me.ToolTip1.SetToolTip(Me.chkWandschichtenDeckungsgleich, resources.GetString("chkWandschichtenDeckungsgleich.ToolTip"))
        Me.chkWandschichtenDeckungsgleich.UseVisualStyleBackColor = True
        '
        'panWandSandwich_Optionen
        '
        Me.panWandSandwich_Optionen.Controls.Add(Me.chkWandschichtenDeckungsgleich)
        Me.panWandSandwich_Optionen.Controls.Add(Me.chkAussparungenDeckungsgleich)
        resources.ApplyResources(Me.panWandSandwich_Optionen, "panWandSandwich_Optionen")
        Me.panWandSandwich_Optionen.Name = "panWandSandwich_Optionen"
        '
        'lblAppNotice
        '
        resources.ApplyResources(Me.lblAppNotice, "lblAppNotice")
        Me.lblAppNotice.Name = "lblAppNotice"
        '
        'frmGeometrie
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.panWandSchichten)
        Me.Controls.Add(Me.lblAppNotice)
        Me.Controls.Add(Me.panBauteilabmessungen)
        Me.Controls.Add(Me.panWandSandwich_Optionen)
        Me.Controls.Add(Me.panAussparungen)
        Me.Controls.Add(Me.lblTitelbalken)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmGeometrie"
        Me.ShowInTaskbar = False
        CType(Me.num_A, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.num_B, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.num_C, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvAussparungen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panAussparungen.ResumeLayout(False)
        Me.panBauteilabmessungen.ResumeLayout(False)
        CType(Me.num_M, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.num_L, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.num_K, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.num_J, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.num_I, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.num_H, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.num_G, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.num_F, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.num_E, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.num_D, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panWandSchichten.ResumeLayout(False)
        CType(Me.dgvWandSchichten, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panWandSandwich_Optionen.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents num_A As System.Windows.Forms.NumericUpDown
    Friend WithEvents num_B As System.Windows.Forms.NumericUpDown
    Friend WithEvents num_C As System.Windows.Forms.NumericUpDown
    Friend WithEvents lbl_A As System.Windows.Forms.Label
    Friend WithEvents lbl_B As System.Windows.Forms.Label
    Friend WithEvents lbl_C As System.Windows.Forms.Label
    Friend WithEvents btnRemoveOpening As System.Windows.Forms.Button
    Friend WithEvents btnAddOpening As System.Windows.Forms.Button
    Friend WithEvents lblTitelbalken As System.Windows.Forms.Label
    Friend WithEvents lblBauteilabmessungen As meldeFen.LabelWithLine
    Friend WithEvents lblAussparungen As meldeFen.LabelWithLine
    Friend WithEvents btnShowListOpenings As System.Windows.Forms.Button
    Friend WithEvents dgvAussparungen As System.Windows.Forms.DataGridView
    Friend WithEvents panAussparungen As System.Windows.Forms.Panel
    Friend WithEvents btnDownOpening As System.Windows.Forms.Button
    Friend WithEvents btnUpOpening As System.Windows.Forms.Button
    Friend WithEvents panBauteilabmessungen As System.Windows.Forms.Panel
    Friend WithEvents num_D As System.Windows.Forms.NumericUpDown
    Friend WithEvents lbl_D As System.Windows.Forms.Label
    Friend WithEvents num_M As System.Windows.Forms.NumericUpDown
    Friend WithEvents num_L As System.Windows.Forms.NumericUpDown
    Friend WithEvents lbl_M As System.Windows.Forms.Label
    Friend WithEvents num_K As System.Windows.Forms.NumericUpDown
    Friend WithEvents lbl_L As System.Windows.Forms.Label
    Friend WithEvents num_J As System.Windows.Forms.NumericUpDown
    Friend WithEvents lbl_K As System.Windows.Forms.Label
    Friend WithEvents num_I As System.Windows.Forms.NumericUpDown
    Friend WithEvents lbl_J As System.Windows.Forms.Label
    Friend WithEvents num_H As System.Windows.Forms.NumericUpDown
    Friend WithEvents lbl_I As System.Windows.Forms.Label
    Friend WithEvents num_G As System.Windows.Forms.NumericUpDown
    Friend WithEvents lbl_H As System.Windows.Forms.Label
    Friend WithEvents num_F As System.Windows.Forms.NumericUpDown
    Friend WithEvents lbl_G As System.Windows.Forms.Label
    Friend WithEvents num_E As System.Windows.Forms.NumericUpDown
    Friend WithEvents lbl_F As System.Windows.Forms.Label
    Friend WithEvents lbl_E As System.Windows.Forms.Label
    Friend WithEvents panWandSchichten As System.Windows.Forms.Panel
    Friend WithEvents lblWandSchichten As meldeFen.LabelWithLine
    Friend WithEvents btnDownWandSchicht As System.Windows.Forms.Button
    Friend WithEvents btnUpWandSchicht As System.Windows.Forms.Button
    Friend WithEvents btnSchowListWandSchichten As System.Windows.Forms.Button
    Friend WithEvents dgvWandSchichten As System.Windows.Forms.DataGridView
    Friend WithEvents btnRemoveWandSchicht As System.Windows.Forms.Button
    Friend WithEvents btnAddWandSchicht As System.Windows.Forms.Button
    Friend WithEvents chkWandschichtenDeckungsgleich As System.Windows.Forms.CheckBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents chkAussparungenDeckungsgleich As System.Windows.Forms.CheckBox
    Friend WithEvents lblWandSchichten1 As System.Windows.Forms.Label
    Friend WithEvents lblAussparungen1 As System.Windows.Forms.Label
    Friend WithEvents lblDeckelModus As System.Windows.Forms.Label
    Friend WithEvents cboDeckelModus As System.Windows.Forms.ComboBox
    Friend WithEvents radOpenningLayer As System.Windows.Forms.RadioButton
    Friend WithEvents radOpenningWall As System.Windows.Forms.RadioButton
    Friend WithEvents lblGesamtDicke_Value As System.Windows.Forms.Label
    Friend WithEvents lblGesamtDicke As System.Windows.Forms.Label
    Friend WithEvents btnCopyOpenning As System.Windows.Forms.Button
    Friend WithEvents panWandSandwich_Optionen As System.Windows.Forms.Panel
    Friend WithEvents lblAppNotice As Label
    Friend WithEvents lblWandschichten_Legende As Label
End Class
