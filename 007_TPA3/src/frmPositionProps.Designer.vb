<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPositionProps
    Inherits System.Windows.Forms.Form

    'Form überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPositionProps))
        Me.lblTitel = New System.Windows.Forms.Label()
        Me.lblName = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.lblBeschreibung = New System.Windows.Forms.Label()
        Me.txtBeschreibung = New System.Windows.Forms.TextBox()
        Me.lblAnzahl = New System.Windows.Forms.Label()
        Me.numAnzahl = New System.Windows.Forms.NumericUpDown()
        CType(Me.numAnzahl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblTitel
        '
        resources.ApplyResources(Me.lblTitel, "lblTitel")
        Me.lblTitel.Name = "lblTitel"
        '
        'lblName
        '
        resources.ApplyResources(Me.lblName, "lblName")
        Me.lblName.Name = "lblName"
        '
        'txtName
        '
        resources.ApplyResources(Me.txtName, "txtName")
        Me.txtName.Name = "txtName"
        '
        'lblBeschreibung
        '
        resources.ApplyResources(Me.lblBeschreibung, "lblBeschreibung")
        Me.lblBeschreibung.Name = "lblBeschreibung"
        '
        'txtBeschreibung
        '
        resources.ApplyResources(Me.txtBeschreibung, "txtBeschreibung")
        Me.txtBeschreibung.Name = "txtBeschreibung"
        '
        'lblAnzahl
        '
        resources.ApplyResources(Me.lblAnzahl, "lblAnzahl")
        Me.lblAnzahl.Name = "lblAnzahl"
        '
        'numAnzahl
        '
        resources.ApplyResources(Me.numAnzahl, "numAnzahl")
        Me.numAnzahl.Name = "numAnzahl"
        '
        'frmPositionProps
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.numAnzahl)
        Me.Controls.Add(Me.txtBeschreibung)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.lblBeschreibung)
        Me.Controls.Add(Me.lblAnzahl)
        Me.Controls.Add(Me.lblName)
        Me.Controls.Add(Me.lblTitel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmPositionProps"
        CType(Me.numAnzahl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblTitel As Label
    Friend WithEvents lblName As Label
    Friend WithEvents txtName As TextBox
    Friend WithEvents lblBeschreibung As Label
    Friend WithEvents txtBeschreibung As TextBox
    Friend WithEvents lblAnzahl As Label
    Friend WithEvents numAnzahl As NumericUpDown
End Class
