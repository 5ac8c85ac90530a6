<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmAnkerauswahl
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAnkerauswahl))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.lblAnkersystem = New System.Windows.Forms.Label()
        Me.cboAnkersystem = New System.Windows.Forms.ComboBox()
        Me.cboAnkertyp = New System.Windows.Forms.ComboBox()
        Me.lblAnkertyp = New System.Windows.Forms.Label()
        Me.cboMatAusfuehrung = New System.Windows.Forms.ComboBox()
        Me.lblTitelbalken = New System.Windows.Forms.Label()
        Me.lblMatAusfuehrung = New System.Windows.Forms.Label()
        Me.lblAnkerauswahl = New System.Windows.Forms.Label()
        Me.dgvAnkerauswahl = New System.Windows.Forms.DataGridView()
        Me.panAnkerauswahl = New System.Windows.Forms.Panel()
        Me.btnAnkereinstellungen = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.dgvAnkerauswahl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panAnkerauswahl.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblAnkersystem
        '
        resources.ApplyResources(Me.lblAnkersystem, "lblAnkersystem")
        Me.lblAnkersystem.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAnkersystem.Name = "lblAnkersystem"
        '
        'cboAnkersystem
        '
        Me.cboAnkersystem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cboAnkersystem, "cboAnkersystem")
        Me.cboAnkersystem.FormattingEnabled = True
        Me.cboAnkersystem.Name = "cboAnkersystem"
        '
        'cboAnkertyp
        '
        Me.cboAnkertyp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cboAnkertyp, "cboAnkertyp")
        Me.cboAnkertyp.FormattingEnabled = True
        Me.cboAnkertyp.Items.AddRange(New Object() {resources.GetString("cboAnkertyp.Items")})
        Me.cboAnkertyp.Name = "cboAnkertyp"
        '
        'lblAnkertyp
        '
        resources.ApplyResources(Me.lblAnkertyp, "lblAnkertyp")
        Me.lblAnkertyp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAnkertyp.Name = "lblAnkertyp"
        '
        'cboMatAusfuehrung
        '
        Me.cboMatAusfuehrung.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cboMatAusfuehrung, "cboMatAusfuehrung")
        Me.cboMatAusfuehrung.FormattingEnabled = True
        Me.cboMatAusfuehrung.Name = "cboMatAusfuehrung"
        '
        'lblTitelbalken
        '
        Me.lblTitelbalken.BackColor = System.Drawing.SystemColors.ActiveCaption
        resources.ApplyResources(Me.lblTitelbalken, "lblTitelbalken")
        Me.lblTitelbalken.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblTitelbalken.Name = "lblTitelbalken"
        '
        'lblMatAusfuehrung
        '
        resources.ApplyResources(Me.lblMatAusfuehrung, "lblMatAusfuehrung")
        Me.lblMatAusfuehrung.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMatAusfuehrung.Name = "lblMatAusfuehrung"
        '
        'lblAnkerauswahl
        '
        resources.ApplyResources(Me.lblAnkerauswahl, "lblAnkerauswahl")
        Me.lblAnkerauswahl.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAnkerauswahl.Name = "lblAnkerauswahl"
        '
        'dgvAnkerauswahl
        '
        Me.dgvAnkerauswahl.AllowUserToAddRows = False
        Me.dgvAnkerauswahl.AllowUserToDeleteRows = False
        Me.dgvAnkerauswahl.AllowUserToResizeColumns = False
        Me.dgvAnkerauswahl.AllowUserToResizeRows = False
        Me.dgvAnkerauswahl.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvAnkerauswahl.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvAnkerauswahl.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.Format = "N1"
        DataGridViewCellStyle1.NullValue = Nothing
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvAnkerauswahl.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgvAnkerauswahl.GridColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.dgvAnkerauswahl, "dgvAnkerauswahl")
        Me.dgvAnkerauswahl.MultiSelect = False
        Me.dgvAnkerauswahl.Name = "dgvAnkerauswahl"
        Me.dgvAnkerauswahl.ReadOnly = True
        Me.dgvAnkerauswahl.RowHeadersVisible = False
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgvAnkerauswahl.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvAnkerauswahl.RowTemplate.Height = 20
        Me.dgvAnkerauswahl.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'panAnkerauswahl
        '
        Me.panAnkerauswahl.Controls.Add(Me.dgvAnkerauswahl)
        Me.panAnkerauswahl.Controls.Add(Me.lblAnkerauswahl)
        resources.ApplyResources(Me.panAnkerauswahl, "panAnkerauswahl")
        Me.panAnkerauswahl.Name = "panAnkerauswahl"
        '
        'btnAnkereinstellungen
        '
        resources.ApplyResources(Me.btnAnkereinstellungen, "btnAnkereinstellungen")
        Me.btnAnkereinstellungen.Name = "btnAnkereinstellungen"
        Me.ToolTip1.SetToolTip(Me.btnAnkereinstellungen, resources.GetString("btnAnkereinstellungen.ToolTip"))
        Me.btnAnkereinstellungen.UseVisualStyleBackColor = True
        '
        'frmAnkerauswahl
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnAnkereinstellungen)
        Me.Controls.Add(Me.panAnkerauswahl)
        Me.Controls.Add(Me.lblTitelbalken)
        Me.Controls.Add(Me.cboMatAusfuehrung)
        Me.Controls.Add(Me.lblMatAusfuehrung)
        Me.Controls.Add(Me.lblAnkertyp)
        Me.Controls.Add(Me.lblAnkersystem)
        Me.Controls.Add(Me.cboAnkertyp)
        Me.Controls.Add(Me.cboAnkersystem)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmAnkerauswahl"
        Me.ShowInTaskbar = False
        CType(Me.dgvAnkerauswahl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panAnkerauswahl.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblAnkersystem As Label
    Friend WithEvents cboAnkersystem As ComboBox
    Friend WithEvents cboAnkertyp As ComboBox
    Friend WithEvents lblAnkertyp As Label
    Friend WithEvents cboMatAusfuehrung As ComboBox
    Friend WithEvents lblTitelbalken As Label
    Friend WithEvents lblMatAusfuehrung As Label
    Friend WithEvents lblAnkerauswahl As Label
    Friend WithEvents dgvAnkerauswahl As DataGridView
    Friend WithEvents panAnkerauswahl As Panel
    Friend WithEvents btnAnkereinstellungen As Button
    Friend WithEvents ToolTip1 As ToolTip
End Class
