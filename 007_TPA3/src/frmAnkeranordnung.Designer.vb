<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAnkeranordnung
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAnkeranordnung))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.lblAnkeranzahl = New System.Windows.Forms.Label()
        Me.cboAnkerAnzahl = New System.Windows.Forms.ComboBox()
        Me.lblGehaengeTyp = New System.Windows.Forms.Label()
        Me.cboAusgleichswippe = New System.Windows.Forms.ComboBox()
        Me.lblAusgleichswippe = New System.Windows.Forms.Label()
        Me.cboTraverseRichtung = New System.Windows.Forms.ComboBox()
        Me.lblTraverseRichtung = New System.Windows.Forms.Label()
        Me.numSeilneigungswinkel = New System.Windows.Forms.NumericUpDown()
        Me.cboAnordnungsModus = New System.Windows.Forms.ComboBox()
        Me.lblAnkerLage = New System.Windows.Forms.Label()
        Me.panAnkeranordnung = New System.Windows.Forms.Panel()
        Me.panAnkerSymetrie = New System.Windows.Forms.Panel()
        Me.radAnkerSymetrie_Voll = New System.Windows.Forms.RadioButton()
        Me.radAnkerSymetrie_Frei = New System.Windows.Forms.RadioButton()
        Me.radAnkerSymetrie_X = New System.Windows.Forms.RadioButton()
        Me.radAnkerSymetrie_Y = New System.Windows.Forms.RadioButton()
        Me.chkAnkerSymmetrisch = New System.Windows.Forms.CheckBox()
        Me.btnAutoAnordnung = New System.Windows.Forms.Button()
        Me.btnAnordnungsRichtung = New System.Windows.Forms.Button()
        Me.dgvAnkerLage = New System.Windows.Forms.DataGridView()
        Me.lblAnordnungsModus = New System.Windows.Forms.Label()
        Me.panGehaenge = New System.Windows.Forms.Panel()
        Me.lblSeilneigungswinkel = New System.Windows.Forms.Label()
        Me.cboGehaengeTyp = New System.Windows.Forms.ComboBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblTitelbalken = New System.Windows.Forms.Label()
        Me.panAnordnungTyp = New System.Windows.Forms.Panel()
        Me.lblAnordnungsPrinzip = New System.Windows.Forms.Label()
        Me.cboAnordnungsPrinzip = New System.Windows.Forms.ComboBox()
        Me.picAnordnungsPrinzip = New System.Windows.Forms.PictureBox()
        Me.lblGehaenge = New meldeFen.LabelWithLine()
        Me.lblAnkeranordnung = New meldeFen.LabelWithLine()
        Me.EnAnordnungsModusBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        CType(Me.numSeilneigungswinkel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panAnkeranordnung.SuspendLayout()
        Me.panAnkerSymetrie.SuspendLayout()
        CType(Me.dgvAnkerLage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panGehaenge.SuspendLayout()
        Me.panAnordnungTyp.SuspendLayout()
        CType(Me.picAnordnungsPrinzip, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EnAnordnungsModusBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblAnkeranzahl
        '
        resources.ApplyResources(Me.lblAnkeranzahl, "lblAnkeranzahl")
        Me.lblAnkeranzahl.Name = "lblAnkeranzahl"
        '
        'cboAnkerAnzahl
        '
        Me.cboAnkerAnzahl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cboAnkerAnzahl, "cboAnkerAnzahl")
        Me.cboAnkerAnzahl.FormattingEnabled = True
        Me.cboAnkerAnzahl.Items.AddRange(New Object() {resources.GetString("cboAnkerAnzahl.Items"), resources.GetString("cboAnkerAnzahl.Items1"), resources.GetString("cboAnkerAnzahl.Items2"), resources.GetString("cboAnkerAnzahl.Items3")})
        Me.cboAnkerAnzahl.Name = "cboAnkerAnzahl"
        '
        'lblGehaengeTyp
        '
        resources.ApplyResources(Me.lblGehaengeTyp, "lblGehaengeTyp")
        Me.lblGehaengeTyp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblGehaengeTyp.Name = "lblGehaengeTyp"
        '
        'cboAusgleichswippe
        '
        Me.cboAusgleichswippe.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cboAusgleichswippe, "cboAusgleichswippe")
        Me.cboAusgleichswippe.FormattingEnabled = True
        Me.cboAusgleichswippe.Name = "cboAusgleichswippe"
        '
        'lblAusgleichswippe
        '
        resources.ApplyResources(Me.lblAusgleichswippe, "lblAusgleichswippe")
        Me.lblAusgleichswippe.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAusgleichswippe.Name = "lblAusgleichswippe"
        '
        'cboTraverseRichtung
        '
        Me.cboTraverseRichtung.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cboTraverseRichtung, "cboTraverseRichtung")
        Me.cboTraverseRichtung.FormattingEnabled = True
        Me.cboTraverseRichtung.Name = "cboTraverseRichtung"
        '
        'lblTraverseRichtung
        '
        resources.ApplyResources(Me.lblTraverseRichtung, "lblTraverseRichtung")
        Me.lblTraverseRichtung.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTraverseRichtung.Name = "lblTraverseRichtung"
        '
        'numSeilneigungswinkel
        '
        Me.numSeilneigungswinkel.DecimalPlaces = 1
        resources.ApplyResources(Me.numSeilneigungswinkel, "numSeilneigungswinkel")
        Me.numSeilneigungswinkel.Maximum = New Decimal(New Integer() {60, 0, 0, 0})
        Me.numSeilneigungswinkel.Name = "numSeilneigungswinkel"
        '
        'cboAnordnungsModus
        '
        Me.cboAnordnungsModus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cboAnordnungsModus, "cboAnordnungsModus")
        Me.cboAnordnungsModus.FormattingEnabled = True
        Me.cboAnordnungsModus.Name = "cboAnordnungsModus"
        '
        'lblAnkerLage
        '
        resources.ApplyResources(Me.lblAnkerLage, "lblAnkerLage")
        Me.lblAnkerLage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAnkerLage.Name = "lblAnkerLage"
        '
        'panAnkeranordnung
        '
        resources.ApplyResources(Me.panAnkeranordnung, "panAnkeranordnung")
        Me.panAnkeranordnung.Controls.Add(Me.panAnkerSymetrie)
        Me.panAnkeranordnung.Controls.Add(Me.chkAnkerSymmetrisch)
        Me.panAnkeranordnung.Controls.Add(Me.btnAutoAnordnung)
        Me.panAnkeranordnung.Controls.Add(Me.btnAnordnungsRichtung)
        Me.panAnkeranordnung.Controls.Add(Me.dgvAnkerLage)
        Me.panAnkeranordnung.Controls.Add(Me.cboAnkerAnzahl)
        Me.panAnkeranordnung.Controls.Add(Me.lblAnordnungsModus)
        Me.panAnkeranordnung.Controls.Add(Me.lblAnkeranzahl)
        Me.panAnkeranordnung.Controls.Add(Me.cboAnordnungsModus)
        Me.panAnkeranordnung.Controls.Add(Me.lblAnkerLage)
        Me.panAnkeranordnung.Name = "panAnkeranordnung"
        '
        'panAnkerSymetrie
        '
        Me.panAnkerSymetrie.Controls.Add(Me.radAnkerSymetrie_Voll)
        Me.panAnkerSymetrie.Controls.Add(Me.radAnkerSymetrie_Frei)
        Me.panAnkerSymetrie.Controls.Add(Me.radAnkerSymetrie_X)
        Me.panAnkerSymetrie.Controls.Add(Me.radAnkerSymetrie_Y)
        resources.ApplyResources(Me.panAnkerSymetrie, "panAnkerSymetrie")
        Me.panAnkerSymetrie.Name = "panAnkerSymetrie"
        '
        'radAnkerSymetrie_Voll
        '
        resources.ApplyResources(Me.radAnkerSymetrie_Voll, "radAnkerSymetrie_Voll")
        Me.radAnkerSymetrie_Voll.FlatAppearance.BorderSize = 0
        Me.radAnkerSymetrie_Voll.FlatAppearance.CheckedBackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.radAnkerSymetrie_Voll.Image = My.Resources.Resources.AnkerSymetrie
        Me.radAnkerSymetrie_Voll.Name = "radAnkerSymetrie_Voll"
        Me.ToolTip1.SetToolTip(Me.radAnkerSymetrie_Voll, resources.GetString("radAnkerSymetrie_Voll.ToolTip"))
        Me.radAnkerSymetrie_Voll.UseVisualStyleBackColor = True
        '
        'radAnkerSymetrie_Frei
        '
        resources.ApplyResources(Me.radAnkerSymetrie_Frei, "radAnkerSymetrie_Frei")
        Me.radAnkerSymetrie_Frei.FlatAppearance.BorderSize = 0
        Me.radAnkerSymetrie_Frei.FlatAppearance.CheckedBackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.radAnkerSymetrie_Frei.Image = My.Resources.Resources.AnkerSymetrie_Frei3
        Me.radAnkerSymetrie_Frei.Name = "radAnkerSymetrie_Frei"
        Me.ToolTip1.SetToolTip(Me.radAnkerSymetrie_Frei, resources.GetString("radAnkerSymetrie_Frei.ToolTip"))
        Me.radAnkerSymetrie_Frei.UseVisualStyleBackColor = True
        '
        'radAnkerSymetrie_X
        '
        resources.ApplyResources(Me.radAnkerSymetrie_X, "radAnkerSymetrie_X")
        Me.radAnkerSymetrie_X.FlatAppearance.BorderSize = 0
        Me.radAnkerSymetrie_X.FlatAppearance.CheckedBackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.radAnkerSymetrie_X.Image = My.Resources.Resources.AnkerSymetrie_X2
        Me.radAnkerSymetrie_X.Name = "radAnkerSymetrie_X"
        Me.ToolTip1.SetToolTip(Me.radAnkerSymetrie_X, resources.GetString("radAnkerSymetrie_X.ToolTip"))
        Me.radAnkerSymetrie_X.UseVisualStyleBackColor = True
        '
        'radAnkerSymetrie_Y
        '
        resources.ApplyResources(Me.radAnkerSymetrie_Y, "radAnkerSymetrie_Y")
        Me.radAnkerSymetrie_Y.FlatAppearance.BorderSize = 0
        Me.radAnkerSymetrie_Y.FlatAppearance.CheckedBackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.radAnkerSymetrie_Y.Image = My.Resources.Resources.AnkerSymetrie_Y2
        Me.radAnkerSymetrie_Y.Name = "radAnkerSymetrie_Y"
        Me.ToolTip1.SetToolTip(Me.radAnkerSymetrie_Y, resources.GetString("radAnkerSymetrie_Y.ToolTip"))
        Me.radAnkerSymetrie_Y.UseVisualStyleBackColor = True
        '
        'chkAnkerSymmetrisch
        '
        Me.chkAnkerSymmetrisch.Checked = True
        Me.chkAnkerSymmetrisch.CheckState = System.Windows.Forms.CheckState.Checked
        resources.ApplyResources(Me.chkAnkerSymmetrisch, "chkAnkerSymmetrisch")
        Me.chkAnkerSymmetrisch.Name = "chkAnkerSymmetrisch"
        Me.ToolTip1.SetToolTip(Me.chkAnkerSymmetrisch, resources.GetString("chkAnkerSymmetrisch.ToolTip"))
        Me.chkAnkerSymmetrisch.UseVisualStyleBackColor = True
        '
        'btnAutoAnordnung
        '
        resources.ApplyResources(Me.btnAutoAnordnung, "btnAutoAnordnung")
        Me.btnAutoAnordnung.Name = "btnAutoAnordnung"
        Me.btnAutoAnordnung.UseVisualStyleBackColor = True
        '
        'btnAnordnungsRichtung
        '
        Me.btnAnordnungsRichtung.Image = My.Resources.Resources.Anordnung_Horizontal
        resources.ApplyResources(Me.btnAnordnungsRichtung, "btnAnordnungsRichtung")
        Me.btnAnordnungsRichtung.Name = "btnAnordnungsRichtung"
        Me.ToolTip1.SetToolTip(Me.btnAnordnungsRichtung, resources.GetString("btnAnordnungsRichtung.ToolTip"))
        Me.btnAnordnungsRichtung.UseVisualStyleBackColor = True
        '
        'dgvAnkerLage
        '
        Me.dgvAnkerLage.AllowUserToAddRows = False
        Me.dgvAnkerLage.AllowUserToDeleteRows = False
        Me.dgvAnkerLage.AllowUserToResizeColumns = False
        Me.dgvAnkerLage.AllowUserToResizeRows = False
        Me.dgvAnkerLage.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvAnkerLage.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvAnkerLage.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Arial", 9.0!)
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.Format = "N0"
        DataGridViewCellStyle1.NullValue = Nothing
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvAnkerLage.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgvAnkerLage.GridColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.dgvAnkerLage, "dgvAnkerLage")
        Me.dgvAnkerLage.MultiSelect = False
        Me.dgvAnkerLage.Name = "dgvAnkerLage"
        Me.dgvAnkerLage.RowHeadersVisible = False
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgvAnkerLage.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvAnkerLage.RowTemplate.Height = 20
        Me.dgvAnkerLage.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'lblAnordnungsModus
        '
        resources.ApplyResources(Me.lblAnordnungsModus, "lblAnordnungsModus")
        Me.lblAnordnungsModus.Name = "lblAnordnungsModus"
        '
        'panGehaenge
        '
        resources.ApplyResources(Me.panGehaenge, "panGehaenge")
        Me.panGehaenge.Controls.Add(Me.numSeilneigungswinkel)
        Me.panGehaenge.Controls.Add(Me.lblGehaengeTyp)
        Me.panGehaenge.Controls.Add(Me.cboAusgleichswippe)
        Me.panGehaenge.Controls.Add(Me.lblSeilneigungswinkel)
        Me.panGehaenge.Controls.Add(Me.lblAusgleichswippe)
        Me.panGehaenge.Controls.Add(Me.cboGehaengeTyp)
        Me.panGehaenge.Controls.Add(Me.cboTraverseRichtung)
        Me.panGehaenge.Controls.Add(Me.lblTraverseRichtung)
        Me.panGehaenge.Name = "panGehaenge"
        '
        'lblSeilneigungswinkel
        '
        resources.ApplyResources(Me.lblSeilneigungswinkel, "lblSeilneigungswinkel")
        Me.lblSeilneigungswinkel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSeilneigungswinkel.Name = "lblSeilneigungswinkel"
        '
        'cboGehaengeTyp
        '
        Me.cboGehaengeTyp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cboGehaengeTyp, "cboGehaengeTyp")
        Me.cboGehaengeTyp.FormattingEnabled = True
        Me.cboGehaengeTyp.Name = "cboGehaengeTyp"
        '
        'lblTitelbalken
        '
        Me.lblTitelbalken.BackColor = System.Drawing.SystemColors.ActiveCaption
        resources.ApplyResources(Me.lblTitelbalken, "lblTitelbalken")
        Me.lblTitelbalken.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblTitelbalken.Name = "lblTitelbalken"
        '
        'panAnordnungTyp
        '
        resources.ApplyResources(Me.panAnordnungTyp, "panAnordnungTyp")
        Me.panAnordnungTyp.Controls.Add(Me.lblAnordnungsPrinzip)
        Me.panAnordnungTyp.Controls.Add(Me.cboAnordnungsPrinzip)
        Me.panAnordnungTyp.Controls.Add(Me.picAnordnungsPrinzip)
        Me.panAnordnungTyp.Name = "panAnordnungTyp"
        '
        'lblAnordnungsPrinzip
        '
        resources.ApplyResources(Me.lblAnordnungsPrinzip, "lblAnordnungsPrinzip")
        Me.lblAnordnungsPrinzip.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAnordnungsPrinzip.Name = "lblAnordnungsPrinzip"
        '
        'cboAnordnungsPrinzip
        '
        Me.cboAnordnungsPrinzip.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cboAnordnungsPrinzip, "cboAnordnungsPrinzip")
        Me.cboAnordnungsPrinzip.FormattingEnabled = True
        Me.cboAnordnungsPrinzip.Name = "cboAnordnungsPrinzip"
        '
        'picAnordnungsPrinzip
        '
        Me.picAnordnungsPrinzip.BackColor = System.Drawing.Color.Transparent
        Me.picAnordnungsPrinzip.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.picAnordnungsPrinzip, "picAnordnungsPrinzip")
        Me.picAnordnungsPrinzip.Name = "picAnordnungsPrinzip"
        Me.picAnordnungsPrinzip.TabStop = False
        '
        'lblGehaenge
        '
        Me.lblGehaenge.Bevel = True
        Me.lblGehaenge.BevelColor = System.Drawing.Color.White
        resources.ApplyResources(Me.lblGehaenge, "lblGehaenge")
        Me.lblGehaenge.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblGehaenge.LineColor = System.Drawing.SystemColors.ControlDark
        Me.lblGehaenge.Name = "lblGehaenge"
        '
        'lblAnkeranordnung
        '
        Me.lblAnkeranordnung.Bevel = True
        Me.lblAnkeranordnung.BevelColor = System.Drawing.Color.White
        resources.ApplyResources(Me.lblAnkeranordnung, "lblAnkeranordnung")
        Me.lblAnkeranordnung.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAnkeranordnung.LineColor = System.Drawing.SystemColors.ControlDark
        Me.lblAnkeranordnung.Name = "lblAnkeranordnung"
        '
        'EnAnordnungsModusBindingSource
        '
        Me.EnAnordnungsModusBindingSource.DataSource = GetType(cInputData.enAnkerAnordnungsModus)
        '
        'frmAnkeranordnung
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.panAnordnungTyp)
        Me.Controls.Add(Me.lblGehaenge)
        Me.Controls.Add(Me.lblAnkeranordnung)
        Me.Controls.Add(Me.lblTitelbalken)
        Me.Controls.Add(Me.panGehaenge)
        Me.Controls.Add(Me.panAnkeranordnung)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmAnkeranordnung"
        Me.ShowInTaskbar = False
        CType(Me.numSeilneigungswinkel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panAnkeranordnung.ResumeLayout(False)
        Me.panAnkerSymetrie.ResumeLayout(False)
        CType(Me.dgvAnkerLage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panGehaenge.ResumeLayout(False)
        Me.panAnordnungTyp.ResumeLayout(False)
        CType(Me.picAnordnungsPrinzip, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EnAnordnungsModusBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblAnkeranzahl As System.Windows.Forms.Label
    Friend WithEvents cboAnkerAnzahl As System.Windows.Forms.ComboBox
    Friend WithEvents lblGehaengeTyp As System.Windows.Forms.Label
    Friend WithEvents cboAusgleichswippe As System.Windows.Forms.ComboBox
    Friend WithEvents lblAusgleichswippe As System.Windows.Forms.Label
    Friend WithEvents cboTraverseRichtung As System.Windows.Forms.ComboBox
    Friend WithEvents lblTraverseRichtung As System.Windows.Forms.Label
    Friend WithEvents numSeilneigungswinkel As System.Windows.Forms.NumericUpDown
    Friend WithEvents cboAnordnungsModus As System.Windows.Forms.ComboBox
    Friend WithEvents lblAnkerLage As System.Windows.Forms.Label
    Friend WithEvents panAnkeranordnung As System.Windows.Forms.Panel
    Friend WithEvents panGehaenge As System.Windows.Forms.Panel
    Friend WithEvents lblSeilneigungswinkel As System.Windows.Forms.Label
    Friend WithEvents lblAnordnungsModus As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents lblTitelbalken As System.Windows.Forms.Label
    Friend WithEvents lblAnkeranordnung As meldeFen.LabelWithLine
    Friend WithEvents lblGehaenge As meldeFen.LabelWithLine
    Friend WithEvents dgvAnkerLage As System.Windows.Forms.DataGridView
    Friend WithEvents EnAnordnungsModusBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents cboGehaengeTyp As System.Windows.Forms.ComboBox
    Friend WithEvents panAnordnungTyp As System.Windows.Forms.Panel
    Friend WithEvents lblAnordnungsPrinzip As System.Windows.Forms.Label
    Friend WithEvents cboAnordnungsPrinzip As System.Windows.Forms.ComboBox
    Friend WithEvents picAnordnungsPrinzip As System.Windows.Forms.PictureBox
    Friend WithEvents btnAnordnungsRichtung As System.Windows.Forms.Button
    Friend WithEvents btnAutoAnordnung As System.Windows.Forms.Button
    Friend WithEvents chkAnkerSymmetrisch As System.Windows.Forms.CheckBox
    Friend WithEvents radAnkerSymetrie_Y As System.Windows.Forms.RadioButton
    Friend WithEvents radAnkerSymetrie_X As System.Windows.Forms.RadioButton
    Friend WithEvents radAnkerSymetrie_Voll As System.Windows.Forms.RadioButton
    Friend WithEvents radAnkerSymetrie_Frei As System.Windows.Forms.RadioButton
    Friend WithEvents panAnkerSymetrie As System.Windows.Forms.Panel
End Class
