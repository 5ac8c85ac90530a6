<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLastfall
    Inherits System.Windows.Forms.Form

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLastfall))
        Me.cboBeton_Werk = New System.Windows.Forms.ComboBox()
        Me.lblBetonWerkSchalung = New System.Windows.Forms.Label()
        Me.cboSchalungshaftung = New System.Windows.Forms.ComboBox()
        Me.lblSchalungshaftung = New System.Windows.Forms.Label()
        Me.lblStossfaktorWerkTransport = New System.Windows.Forms.Label()
        Me.btnUserItems_Schalungshaftung = New System.Windows.Forms.Button()
        Me.btnStossfaktorEmpfWerk = New System.Windows.Forms.Button()
        Me.lblTitelbalken = New System.Windows.Forms.Label()
        Me.numStossfaktorWerk = New System.Windows.Forms.NumericUpDown()
        Me.chkWerk = New System.Windows.Forms.CheckBox()
        Me.chkBaustelle = New System.Windows.Forms.CheckBox()
        Me.lblStossfaktorBaustelleTransport = New System.Windows.Forms.Label()
        Me.btnStossfaktorEmpfBaustelle = New System.Windows.Forms.Button()
        Me.numStossfaktorBaustelle = New System.Windows.Forms.NumericUpDown()
        Me.cboBeton_Baustelle = New System.Windows.Forms.ComboBox()
        Me.lblBetonBaustelleTransport = New System.Windows.Forms.Label()
        Me.lblBetonWerkTransport = New System.Windows.Forms.Label()
        Me.lblBeton_WerkTransport_Value = New System.Windows.Forms.Label()
        Me.lblLineChkWerk = New meldeFen.LabelWithLine()
        Me.lblLineChkBaustelle = New meldeFen.LabelWithLine()
        Me.lblTransportMontageAufBaustelle = New System.Windows.Forms.Label()
        Me.lblTransportImFertigteilwerk = New System.Windows.Forms.Label()
        Me.lblAufhebenAusSchalung = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.numStossfaktorWerk, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numStossfaktorBaustelle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cboBeton_Werk
        '
        Me.cboBeton_Werk.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cboBeton_Werk, "cboBeton_Werk")
        Me.cboBeton_Werk.FormattingEnabled = True
        Me.cboBeton_Werk.Name = "cboBeton_Werk"
        '
        'lblBetonWerkSchalung
        '
        resources.ApplyResources(Me.lblBetonWerkSchalung, "lblBetonWerkSchalung")
        Me.lblBetonWerkSchalung.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblBetonWerkSchalung.Name = "lblBetonWerkSchalung"
        '
        'cboSchalungshaftung
        '
        Me.cboSchalungshaftung.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cboSchalungshaftung, "cboSchalungshaftung")
        Me.cboSchalungshaftung.FormattingEnabled = True
        Me.cboSchalungshaftung.Name = "cboSchalungshaftung"
        '
        'lblSchalungshaftung
        '
        resources.ApplyResources(Me.lblSchalungshaftung, "lblSchalungshaftung")
        Me.lblSchalungshaftung.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSchalungshaftung.Name = "lblSchalungshaftung"
        '
        'lblStossfaktorWerkTransport
        '
        resources.ApplyResources(Me.lblStossfaktorWerkTransport, "lblStossfaktorWerkTransport")
        Me.lblStossfaktorWerkTransport.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblStossfaktorWerkTransport.Name = "lblStossfaktorWerkTransport"
        '
        'btnUserItems_Schalungshaftung
        '
        resources.ApplyResources(Me.btnUserItems_Schalungshaftung, "btnUserItems_Schalungshaftung")
        Me.btnUserItems_Schalungshaftung.Name = "btnUserItems_Schalungshaftung"
        Me.btnUserItems_Schalungshaftung.UseVisualStyleBackColor = True
        '
        'btnStossfaktorEmpfWerk
        '
        resources.ApplyResources(Me.btnStossfaktorEmpfWerk, "btnStossfaktorEmpfWerk")
        Me.btnStossfaktorEmpfWerk.Name = "btnStossfaktorEmpfWerk"
        Me.ToolTip1.SetToolTip(Me.btnStossfaktorEmpfWerk, resources.GetString("btnStossfaktorEmpfWerk.ToolTip"))
        Me.btnStossfaktorEmpfWerk.UseVisualStyleBackColor = True
        '
        'lblTitelbalken
        '
        Me.lblTitelbalken.BackColor = System.Drawing.SystemColors.ActiveCaption
        resources.ApplyResources(Me.lblTitelbalken, "lblTitelbalken")
        Me.lblTitelbalken.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblTitelbalken.Name = "lblTitelbalken"
        '
        'numStossfaktorWerk
        '
        Me.numStossfaktorWerk.DecimalPlaces = 2
        resources.ApplyResources(Me.numStossfaktorWerk, "numStossfaktorWerk")
        Me.numStossfaktorWerk.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.numStossfaktorWerk.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.numStossfaktorWerk.Minimum = New Decimal(New Integer() {13, 0, 0, 65536})
        Me.numStossfaktorWerk.Name = "numStossfaktorWerk"
        Me.numStossfaktorWerk.Value = New Decimal(New Integer() {13, 0, 0, 65536})
        '
        'chkWerk
        '
        resources.ApplyResources(Me.chkWerk, "chkWerk")
        Me.chkWerk.BackColor = System.Drawing.Color.Transparent
        Me.chkWerk.Checked = True
        Me.chkWerk.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkWerk.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkWerk.Name = "chkWerk"
        Me.chkWerk.UseVisualStyleBackColor = False
        '
        'chkBaustelle
        '
        resources.ApplyResources(Me.chkBaustelle, "chkBaustelle")
        Me.chkBaustelle.BackColor = System.Drawing.Color.Transparent
        Me.chkBaustelle.Checked = True
        Me.chkBaustelle.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkBaustelle.Name = "chkBaustelle"
        Me.chkBaustelle.UseVisualStyleBackColor = False
        '
        'lblStossfaktorBaustelleTransport
        '
        resources.ApplyResources(Me.lblStossfaktorBaustelleTransport, "lblStossfaktorBaustelleTransport")
        Me.lblStossfaktorBaustelleTransport.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblStossfaktorBaustelleTransport.Name = "lblStossfaktorBaustelleTransport"
        '
        'btnStossfaktorEmpfBaustelle
        '
        resources.ApplyResources(Me.btnStossfaktorEmpfBaustelle, "btnStossfaktorEmpfBaustelle")
        Me.btnStossfaktorEmpfBaustelle.Name = "btnStossfaktorEmpfBaustelle"
        Me.ToolTip1.SetToolTip(Me.btnStossfaktorEmpfBaustelle, resources.GetString("btnStossfaktorEmpfBaustelle.ToolTip"))
        Me.btnStossfaktorEmpfBaustelle.UseVisualStyleBackColor = True
        '
        'numStossfaktorBaustelle
        '
        Me.numStossfaktorBaustelle.DecimalPlaces = 2
        resources.ApplyResources(Me.numStossfaktorBaustelle, "numStossfaktorBaustelle")
        Me.numStossfaktorBaustelle.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.numStossfaktorBaustelle.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.numStossfaktorBaustelle.Minimum = New Decimal(New Integer() {13, 0, 0, 65536})
        Me.numStossfaktorBaustelle.Name = "numStossfaktorBaustelle"
        Me.numStossfaktorBaustelle.Value = New Decimal(New Integer() {13, 0, 0, 65536})
        '
        'cboBeton_Baustelle
        '
        Me.cboBeton_Baustelle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cboBeton_Baustelle, "cboBeton_Baustelle")
        Me.cboBeton_Baustelle.FormattingEnabled = True
        Me.cboBeton_Baustelle.Name = "cboBeton_Baustelle"
        '
        'lblBetonBaustelleTransport
        '
        resources.ApplyResources(Me.lblBetonBaustelleTransport, "lblBetonBaustelleTransport")
        Me.lblBetonBaustelleTransport.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblBetonBaustelleTransport.Name = "lblBetonBaustelleTransport"
        '
        'lblBetonWerkTransport
        '
        resources.ApplyResources(Me.lblBetonWerkTransport, "lblBetonWerkTransport")
        Me.lblBetonWerkTransport.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblBetonWerkTransport.Name = "lblBetonWerkTransport"
        '
        'lblBeton_WerkTransport_Value
        '
        Me.lblBeton_WerkTransport_Value.BackColor = System.Drawing.SystemColors.Window
        resources.ApplyResources(Me.lblBeton_WerkTransport_Value, "lblBeton_WerkTransport_Value")
        Me.lblBeton_WerkTransport_Value.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblBeton_WerkTransport_Value.Name = "lblBeton_WerkTransport_Value"
        '
        'lblLineChkWerk
        '
        Me.lblLineChkWerk.Bevel = False
        Me.lblLineChkWerk.BevelColor = System.Drawing.Color.White
        resources.ApplyResources(Me.lblLineChkWerk, "lblLineChkWerk")
        Me.lblLineChkWerk.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblLineChkWerk.LineColor = System.Drawing.SystemColors.ActiveBorder
        Me.lblLineChkWerk.Name = "lblLineChkWerk"
        '
        'lblLineChkBaustelle
        '
        Me.lblLineChkBaustelle.Bevel = False
        Me.lblLineChkBaustelle.BevelColor = System.Drawing.Color.White
        resources.ApplyResources(Me.lblLineChkBaustelle, "lblLineChkBaustelle")
        Me.lblLineChkBaustelle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblLineChkBaustelle.LineColor = System.Drawing.SystemColors.ActiveBorder
        Me.lblLineChkBaustelle.Name = "lblLineChkBaustelle"
        '
        'lblTransportMontageAufBaustelle
        '
        resources.ApplyResources(Me.lblTransportMontageAufBaustelle, "lblTransportMontageAufBaustelle")
        Me.lblTransportMontageAufBaustelle.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.lblTransportMontageAufBaustelle.Name = "lblTransportMontageAufBaustelle"
        '
        'lblTransportImFertigteilwerk
        '
        resources.ApplyResources(Me.lblTransportImFertigteilwerk, "lblTransportImFertigteilwerk")
        Me.lblTransportImFertigteilwerk.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.lblTransportImFertigteilwerk.Name = "lblTransportImFertigteilwerk"
        '
        'lblAufhebenAusSchalung
        '
        resources.ApplyResources(Me.lblAufhebenAusSchalung, "lblAufhebenAusSchalung")
        Me.lblAufhebenAusSchalung.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.lblAufhebenAusSchalung.Name = "lblAufhebenAusSchalung"
        '
        'frmLastfall
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.chkBaustelle)
        Me.Controls.Add(Me.chkWerk)
        Me.Controls.Add(Me.lblLineChkBaustelle)
        Me.Controls.Add(Me.lblLineChkWerk)
        Me.Controls.Add(Me.numStossfaktorBaustelle)
        Me.Controls.Add(Me.numStossfaktorWerk)
        Me.Controls.Add(Me.btnStossfaktorEmpfBaustelle)
        Me.Controls.Add(Me.lblTitelbalken)
        Me.Controls.Add(Me.btnStossfaktorEmpfWerk)
        Me.Controls.Add(Me.lblStossfaktorBaustelleTransport)
        Me.Controls.Add(Me.btnUserItems_Schalungshaftung)
        Me.Controls.Add(Me.lblStossfaktorWerkTransport)
        Me.Controls.Add(Me.lblSchalungshaftung)
        Me.Controls.Add(Me.lblBetonBaustelleTransport)
        Me.Controls.Add(Me.lblBeton_WerkTransport_Value)
        Me.Controls.Add(Me.lblBetonWerkTransport)
        Me.Controls.Add(Me.lblBetonWerkSchalung)
        Me.Controls.Add(Me.cboSchalungshaftung)
        Me.Controls.Add(Me.cboBeton_Baustelle)
        Me.Controls.Add(Me.cboBeton_Werk)
        Me.Controls.Add(Me.lblAufhebenAusSchalung)
        Me.Controls.Add(Me.lblTransportImFertigteilwerk)
        Me.Controls.Add(Me.lblTransportMontageAufBaustelle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmLastfall"
        Me.ShowInTaskbar = False
        CType(Me.numStossfaktorWerk, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numStossfaktorBaustelle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cboBeton_Werk As System.Windows.Forms.ComboBox
    Friend WithEvents lblBetonWerkSchalung As System.Windows.Forms.Label
    Friend WithEvents cboSchalungshaftung As System.Windows.Forms.ComboBox
    Friend WithEvents lblSchalungshaftung As System.Windows.Forms.Label
    Friend WithEvents lblStossfaktorWerkTransport As System.Windows.Forms.Label
    Friend WithEvents btnUserItems_Schalungshaftung As System.Windows.Forms.Button
    Friend WithEvents btnStossfaktorEmpfWerk As System.Windows.Forms.Button
    Friend WithEvents lblTitelbalken As System.Windows.Forms.Label
    Friend WithEvents numStossfaktorWerk As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkWerk As System.Windows.Forms.CheckBox
    Friend WithEvents chkBaustelle As System.Windows.Forms.CheckBox
    Friend WithEvents lblStossfaktorBaustelleTransport As System.Windows.Forms.Label
    Friend WithEvents btnStossfaktorEmpfBaustelle As System.Windows.Forms.Button
    Friend WithEvents numStossfaktorBaustelle As System.Windows.Forms.NumericUpDown
    Friend WithEvents cboBeton_Baustelle As System.Windows.Forms.ComboBox
    Friend WithEvents lblBetonBaustelleTransport As System.Windows.Forms.Label
    Friend WithEvents lblBetonWerkTransport As System.Windows.Forms.Label
    Friend WithEvents lblBeton_WerkTransport_Value As System.Windows.Forms.Label
    Friend WithEvents lblLineChkWerk As meldeFen.LabelWithLine
    Friend WithEvents lblLineChkBaustelle As meldeFen.LabelWithLine
    Friend WithEvents lblTransportMontageAufBaustelle As System.Windows.Forms.Label
    Friend WithEvents lblTransportImFertigteilwerk As System.Windows.Forms.Label
    Friend WithEvents lblAufhebenAusSchalung As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip


End Class
