<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAuswahlAllgemein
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAuswahlAllgemein))
        Me.panAuswahlAllgemein = New System.Windows.Forms.Panel()
        Me.lblElementTyp = New System.Windows.Forms.Label()
        Me.lblHebendesElement = New System.Windows.Forms.Label()
        Me.lblVerwendung = New System.Windows.Forms.Label()
        Me.cboElementTyp = New System.Windows.Forms.ComboBox()
        Me.cboHebendesElement = New System.Windows.Forms.ComboBox()
        Me.cboVerwendung = New System.Windows.Forms.ComboBox()
        Me.picElementTyp = New System.Windows.Forms.PictureBox()
        Me.picHebendesElement = New System.Windows.Forms.PictureBox()
        Me.picVerwendung = New System.Windows.Forms.PictureBox()
        Me.lblTitelbalken = New System.Windows.Forms.Label()
        Me.picElemTyp_Poster = New System.Windows.Forms.PictureBox()
        Me.lblElemTyp_Poster = New System.Windows.Forms.Label()
        Me.grpElemTyp_Poster = New System.Windows.Forms.GroupBox()
        Me.panElementPreview = New System.Windows.Forms.Panel()
        Me.panAuswahlAllgemein.SuspendLayout()
        CType(Me.picElementTyp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picHebendesElement, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picVerwendung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picElemTyp_Poster, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panElementPreview.SuspendLayout()
        Me.SuspendLayout()
        '
        'panAuswahlAllgemein
        '
        Me.panAuswahlAllgemein.Controls.Add(Me.lblElementTyp)
        Me.panAuswahlAllgemein.Controls.Add(Me.lblHebendesElement)
        Me.panAuswahlAllgemein.Controls.Add(Me.lblVerwendung)
        Me.panAuswahlAllgemein.Controls.Add(Me.cboElementTyp)
        Me.panAuswahlAllgemein.Controls.Add(Me.cboHebendesElement)
        Me.panAuswahlAllgemein.Controls.Add(Me.cboVerwendung)
        Me.panAuswahlAllgemein.Controls.Add(Me.picElementTyp)
        Me.panAuswahlAllgemein.Controls.Add(Me.picHebendesElement)
        Me.panAuswahlAllgemein.Controls.Add(Me.picVerwendung)
        resources.ApplyResources(Me.panAuswahlAllgemein, "panAuswahlAllgemein")
        Me.panAuswahlAllgemein.Name = "panAuswahlAllgemein"
        '
        'lblElementTyp
        '
        resources.ApplyResources(Me.lblElementTyp, "lblElementTyp")
        Me.lblElementTyp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblElementTyp.Name = "lblElementTyp"
        '
        'lblHebendesElement
        '
        resources.ApplyResources(Me.lblHebendesElement, "lblHebendesElement")
        Me.lblHebendesElement.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHebendesElement.Name = "lblHebendesElement"
        '
        'lblVerwendung
        '
        resources.ApplyResources(Me.lblVerwendung, "lblVerwendung")
        Me.lblVerwendung.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblVerwendung.Name = "lblVerwendung"
        '
        'cboElementTyp
        '
        Me.cboElementTyp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cboElementTyp, "cboElementTyp")
        Me.cboElementTyp.FormattingEnabled = True
        Me.cboElementTyp.Items.AddRange(New Object() {resources.GetString("cboElementTyp.Items"), resources.GetString("cboElementTyp.Items1"), resources.GetString("cboElementTyp.Items2"), resources.GetString("cboElementTyp.Items3")})
        Me.cboElementTyp.Name = "cboElementTyp"
        '
        'cboHebendesElement
        '
        Me.cboHebendesElement.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cboHebendesElement, "cboHebendesElement")
        Me.cboHebendesElement.FormattingEnabled = True
        Me.cboHebendesElement.Items.AddRange(New Object() {resources.GetString("cboHebendesElement.Items"), resources.GetString("cboHebendesElement.Items1"), resources.GetString("cboHebendesElement.Items2"), resources.GetString("cboHebendesElement.Items3"), resources.GetString("cboHebendesElement.Items4"), resources.GetString("cboHebendesElement.Items5")})
        Me.cboHebendesElement.Name = "cboHebendesElement"
        '
        'cboVerwendung
        '
        Me.cboVerwendung.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cboVerwendung, "cboVerwendung")
        Me.cboVerwendung.FormattingEnabled = True
        Me.cboVerwendung.Items.AddRange(New Object() {resources.GetString("cboVerwendung.Items"), resources.GetString("cboVerwendung.Items1")})
        Me.cboVerwendung.Name = "cboVerwendung"
        '
        'picElementTyp
        '
        Me.picElementTyp.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.picElementTyp, "picElementTyp")
        Me.picElementTyp.Name = "picElementTyp"
        Me.picElementTyp.TabStop = False
        '
        'picHebendesElement
        '
        Me.picHebendesElement.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.picHebendesElement, "picHebendesElement")
        Me.picHebendesElement.Name = "picHebendesElement"
        Me.picHebendesElement.TabStop = False
        '
        'picVerwendung
        '
        Me.picVerwendung.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.picVerwendung, "picVerwendung")
        Me.picVerwendung.Name = "picVerwendung"
        Me.picVerwendung.TabStop = False
        '
        'lblTitelbalken
        '
        Me.lblTitelbalken.BackColor = System.Drawing.SystemColors.ActiveCaption
        resources.ApplyResources(Me.lblTitelbalken, "lblTitelbalken")
        Me.lblTitelbalken.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblTitelbalken.Name = "lblTitelbalken"
        '
        'picElemTyp_Poster
        '
        resources.ApplyResources(Me.picElemTyp_Poster, "picElemTyp_Poster")
        Me.picElemTyp_Poster.Name = "picElemTyp_Poster"
        Me.picElemTyp_Poster.TabStop = False
        '
        'lblElemTyp_Poster
        '
        resources.ApplyResources(Me.lblElemTyp_Poster, "lblElemTyp_Poster")
        Me.lblElemTyp_Poster.ForeColor = System.Drawing.SystemColors.Highlight
        Me.lblElemTyp_Poster.Name = "lblElemTyp_Poster"
        '
        'grpElemTyp_Poster
        '
        resources.ApplyResources(Me.grpElemTyp_Poster, "grpElemTyp_Poster")
        Me.grpElemTyp_Poster.Name = "grpElemTyp_Poster"
        Me.grpElemTyp_Poster.TabStop = False
        '
        'panElementPreview
        '
        resources.ApplyResources(Me.panElementPreview, "panElementPreview")
        Me.panElementPreview.Controls.Add(Me.lblElemTyp_Poster)
        Me.panElementPreview.Controls.Add(Me.picElemTyp_Poster)
        Me.panElementPreview.MaximumSize = New System.Drawing.Size(241, 221)
        Me.panElementPreview.MinimumSize = New System.Drawing.Size(241, 221)
        Me.panElementPreview.Name = "panElementPreview"
        '
        'frmAuswahlAllgemein
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.panElementPreview)
        Me.Controls.Add(Me.grpElemTyp_Poster)
        Me.Controls.Add(Me.lblTitelbalken)
        Me.Controls.Add(Me.panAuswahlAllgemein)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmAuswahlAllgemein"
        Me.ShowInTaskbar = False
        Me.panAuswahlAllgemein.ResumeLayout(False)
        CType(Me.picElementTyp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picHebendesElement, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picVerwendung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picElemTyp_Poster, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panElementPreview.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panAuswahlAllgemein As System.Windows.Forms.Panel
    Friend WithEvents lblElementTyp As System.Windows.Forms.Label
    Friend WithEvents lblHebendesElement As System.Windows.Forms.Label
    Friend WithEvents lblVerwendung As System.Windows.Forms.Label
    Friend WithEvents cboElementTyp As System.Windows.Forms.ComboBox
    Friend WithEvents cboHebendesElement As System.Windows.Forms.ComboBox
    Friend WithEvents cboVerwendung As System.Windows.Forms.ComboBox
    Friend WithEvents picElementTyp As System.Windows.Forms.PictureBox
    Friend WithEvents picHebendesElement As System.Windows.Forms.PictureBox
    Friend WithEvents picVerwendung As System.Windows.Forms.PictureBox
    Friend WithEvents lblTitelbalken As System.Windows.Forms.Label
    Friend WithEvents picElemTyp_Poster As System.Windows.Forms.PictureBox
    Friend WithEvents lblElemTyp_Poster As System.Windows.Forms.Label
    Friend WithEvents grpElemTyp_Poster As System.Windows.Forms.GroupBox
    Friend WithEvents panElementPreview As System.Windows.Forms.Panel
End Class
