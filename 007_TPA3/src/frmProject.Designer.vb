<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProject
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProject))
        Me.txtProjekt_Zeile3 = New System.Windows.Forms.TextBox()
        Me.txtErsteller_Zeile2 = New System.Windows.Forms.TextBox()
        Me.txtProjekt_Zeile2 = New System.Windows.Forms.TextBox()
        Me.txtProjektNummer_Zeile1 = New System.Windows.Forms.TextBox()
        Me.txtErsteller_Zeile1 = New System.Windows.Forms.TextBox()
        Me.txtProjekt_Zeile1 = New System.Windows.Forms.TextBox()
        Me.lblProjektNummer = New System.Windows.Forms.Label()
        Me.lblErsteller = New System.Windows.Forms.Label()
        Me.lblProjekt = New System.Windows.Forms.Label()
        Me.lblTitel = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'txtProjekt_Zeile3
        '
        resources.ApplyResources(Me.txtProjekt_Zeile3, "txtProjekt_Zeile3")
        Me.txtProjekt_Zeile3.Name = "txtProjekt_Zeile3"
        '
        'txtErsteller_Zeile2
        '
        resources.ApplyResources(Me.txtErsteller_Zeile2, "txtErsteller_Zeile2")
        Me.txtErsteller_Zeile2.Name = "txtErsteller_Zeile2"
        '
        'txtProjekt_Zeile2
        '
        resources.ApplyResources(Me.txtProjekt_Zeile2, "txtProjekt_Zeile2")
        Me.txtProjekt_Zeile2.Name = "txtProjekt_Zeile2"
        '
        'txtProjektNummer_Zeile1
        '
        resources.ApplyResources(Me.txtProjektNummer_Zeile1, "txtProjektNummer_Zeile1")
        Me.txtProjektNummer_Zeile1.Name = "txtProjektNummer_Zeile1"
        '
        'txtErsteller_Zeile1
        '
        resources.ApplyResources(Me.txtErsteller_Zeile1, "txtErsteller_Zeile1")
        Me.txtErsteller_Zeile1.Name = "txtErsteller_Zeile1"
        '
        'txtProjekt_Zeile1
        '
        resources.ApplyResources(Me.txtProjekt_Zeile1, "txtProjekt_Zeile1")
        Me.txtProjekt_Zeile1.Name = "txtProjekt_Zeile1"
        '
        'lblProjektNummer
        '
        resources.ApplyResources(Me.lblProjektNummer, "lblProjektNummer")
        Me.lblProjektNummer.Name = "lblProjektNummer"
        '
        'lblErsteller
        '
        resources.ApplyResources(Me.lblErsteller, "lblErsteller")
        Me.lblErsteller.Name = "lblErsteller"
        '
        'lblProjekt
        '
        resources.ApplyResources(Me.lblProjekt, "lblProjekt")
        Me.lblProjekt.Name = "lblProjekt"
        '
        'lblTitel
        '
        resources.ApplyResources(Me.lblTitel, "lblTitel")
        Me.lblTitel.Name = "lblTitel"
        '
        'frmProject
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblTitel)
        Me.Controls.Add(Me.txtProjekt_Zeile3)
        Me.Controls.Add(Me.txtErsteller_Zeile2)
        Me.Controls.Add(Me.txtProjekt_Zeile2)
        Me.Controls.Add(Me.txtProjektNummer_Zeile1)
        Me.Controls.Add(Me.txtErsteller_Zeile1)
        Me.Controls.Add(Me.txtProjekt_Zeile1)
        Me.Controls.Add(Me.lblProjektNummer)
        Me.Controls.Add(Me.lblErsteller)
        Me.Controls.Add(Me.lblProjekt)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmProject"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtProjekt_Zeile3 As TextBox
    Friend WithEvents txtErsteller_Zeile2 As TextBox
    Friend WithEvents txtProjekt_Zeile2 As TextBox
    Friend WithEvents txtProjektNummer_Zeile1 As TextBox
    Friend WithEvents txtErsteller_Zeile1 As TextBox
    Friend WithEvents txtProjekt_Zeile1 As TextBox
    Friend WithEvents lblProjektNummer As Label
    Friend WithEvents lblErsteller As Label
    Friend WithEvents lblProjekt As Label
    Friend WithEvents lblTitel As Label
End Class
