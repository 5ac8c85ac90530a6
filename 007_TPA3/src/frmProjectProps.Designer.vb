<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProjectProps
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProjectProps))
        Me.txtErsteller_Firma1 = New System.Windows.Forms.TextBox()
        Me.lblTitel = New System.Windows.Forms.Label()
        Me.lblErsteller_Firma = New System.Windows.Forms.Label()
        Me.lblErsteller_Bearbeiter = New System.Windows.Forms.Label()
        Me.txtErsteller_Bearbeiter = New System.Windows.Forms.TextBox()
        Me.lblErsteller_TelNummer = New System.Windows.Forms.Label()
        Me.txtErsteller_TelNummer = New System.Windows.Forms.TextBox()
        Me.txtErsteller_Firma2 = New System.Windows.Forms.TextBox()
        Me.panErsteller = New System.Windows.Forms.Panel()
        Me.panProjekt = New System.Windows.Forms.Panel()
        Me.lblProjekt_Projektnummer = New System.Windows.Forms.Label()
        Me.lblProjekt_Bauteil = New System.Windows.Forms.Label()
        Me.lblProjekt_Ort = New System.Windows.Forms.Label()
        Me.lblProjekt_Projektname = New System.Windows.Forms.Label()
        Me.txtProjekt_Projektnummer = New System.Windows.Forms.TextBox()
        Me.txtProjekt_Bauteil = New System.Windows.Forms.TextBox()
        Me.txtProjekt_Ort = New System.Windows.Forms.TextBox()
        Me.txtProjekt_Projektname2 = New System.Windows.Forms.TextBox()
        Me.txtProjekt_Projektname1 = New System.Windows.Forms.TextBox()
        Me.txtBeschreibung = New System.Windows.Forms.TextBox()
        Me.lblBeschreibung = New System.Windows.Forms.Label()
        Me.lblProjekt = New meldeFen.LabelWithLine()
        Me.lblErsteller = New meldeFen.LabelWithLine()
        Me.panErsteller.SuspendLayout()
        Me.panProjekt.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtErsteller_Firma1
        '
        resources.ApplyResources(Me.txtErsteller_Firma1, "txtErsteller_Firma1")
        Me.txtErsteller_Firma1.Name = "txtErsteller_Firma1"
        '
        'lblTitel
        '
        resources.ApplyResources(Me.lblTitel, "lblTitel")
        Me.lblTitel.Name = "lblTitel"
        '
        'lblErsteller_Firma
        '
        resources.ApplyResources(Me.lblErsteller_Firma, "lblErsteller_Firma")
        Me.lblErsteller_Firma.Name = "lblErsteller_Firma"
        '
        'lblErsteller_Bearbeiter
        '
        resources.ApplyResources(Me.lblErsteller_Bearbeiter, "lblErsteller_Bearbeiter")
        Me.lblErsteller_Bearbeiter.Name = "lblErsteller_Bearbeiter"
        '
        'txtErsteller_Bearbeiter
        '
        resources.ApplyResources(Me.txtErsteller_Bearbeiter, "txtErsteller_Bearbeiter")
        Me.txtErsteller_Bearbeiter.Name = "txtErsteller_Bearbeiter"
        '
        'lblErsteller_TelNummer
        '
        resources.ApplyResources(Me.lblErsteller_TelNummer, "lblErsteller_TelNummer")
        Me.lblErsteller_TelNummer.Name = "lblErsteller_TelNummer"
        '
        'txtErsteller_TelNummer
        '
        resources.ApplyResources(Me.txtErsteller_TelNummer, "txtErsteller_TelNummer")
        Me.txtErsteller_TelNummer.Name = "txtErsteller_TelNummer"
        '
        'txtErsteller_Firma2
        '
        resources.ApplyResources(Me.txtErsteller_Firma2, "txtErsteller_Firma2")
        Me.txtErsteller_Firma2.Name = "txtErsteller_Firma2"
        '
        'panErsteller
        '
        resources.ApplyResources(Me.panErsteller, "panErsteller")
        Me.panErsteller.Controls.Add(Me.lblErsteller_Firma)
        Me.panErsteller.Controls.Add(Me.lblErsteller_Bearbeiter)
        Me.panErsteller.Controls.Add(Me.txtErsteller_TelNummer)
        Me.panErsteller.Controls.Add(Me.lblErsteller_TelNummer)
        Me.panErsteller.Controls.Add(Me.txtErsteller_Bearbeiter)
        Me.panErsteller.Controls.Add(Me.txtErsteller_Firma1)
        Me.panErsteller.Controls.Add(Me.txtErsteller_Firma2)
        Me.panErsteller.Name = "panErsteller"
        '
        'panProjekt
        '
        resources.ApplyResources(Me.panProjekt, "panProjekt")
        Me.panProjekt.Controls.Add(Me.lblProjekt_Projektnummer)
        Me.panProjekt.Controls.Add(Me.lblProjekt_Bauteil)
        Me.panProjekt.Controls.Add(Me.lblProjekt_Ort)
        Me.panProjekt.Controls.Add(Me.lblProjekt_Projektname)
        Me.panProjekt.Controls.Add(Me.txtProjekt_Projektnummer)
        Me.panProjekt.Controls.Add(Me.txtProjekt_Bauteil)
        Me.panProjekt.Controls.Add(Me.txtProjekt_Ort)
        Me.panProjekt.Controls.Add(Me.txtProjekt_Projektname2)
        Me.panProjekt.Controls.Add(Me.txtProjekt_Projektname1)
        Me.panProjekt.Name = "panProjekt"
        '
        'lblProjekt_Projektnummer
        '
        resources.ApplyResources(Me.lblProjekt_Projektnummer, "lblProjekt_Projektnummer")
        Me.lblProjekt_Projektnummer.Name = "lblProjekt_Projektnummer"
        '
        'lblProjekt_Bauteil
        '
        resources.ApplyResources(Me.lblProjekt_Bauteil, "lblProjekt_Bauteil")
        Me.lblProjekt_Bauteil.Name = "lblProjekt_Bauteil"
        '
        'lblProjekt_Ort
        '
        resources.ApplyResources(Me.lblProjekt_Ort, "lblProjekt_Ort")
        Me.lblProjekt_Ort.Name = "lblProjekt_Ort"
        '
        'lblProjekt_Projektname
        '
        resources.ApplyResources(Me.lblProjekt_Projektname, "lblProjekt_Projektname")
        Me.lblProjekt_Projektname.Name = "lblProjekt_Projektname"
        '
        'txtProjekt_Projektnummer
        '
        resources.ApplyResources(Me.txtProjekt_Projektnummer, "txtProjekt_Projektnummer")
        Me.txtProjekt_Projektnummer.Name = "txtProjekt_Projektnummer"
        '
        'txtProjekt_Bauteil
        '
        resources.ApplyResources(Me.txtProjekt_Bauteil, "txtProjekt_Bauteil")
        Me.txtProjekt_Bauteil.Name = "txtProjekt_Bauteil"
        '
        'txtProjekt_Ort
        '
        resources.ApplyResources(Me.txtProjekt_Ort, "txtProjekt_Ort")
        Me.txtProjekt_Ort.Name = "txtProjekt_Ort"
        '
        'txtProjekt_Projektname2
        '
        resources.ApplyResources(Me.txtProjekt_Projektname2, "txtProjekt_Projektname2")
        Me.txtProjekt_Projektname2.Name = "txtProjekt_Projektname2"
        '
        'txtProjekt_Projektname1
        '
        resources.ApplyResources(Me.txtProjekt_Projektname1, "txtProjekt_Projektname1")
        Me.txtProjekt_Projektname1.Name = "txtProjekt_Projektname1"
        '
        'txtBeschreibung
        '
        resources.ApplyResources(Me.txtBeschreibung, "txtBeschreibung")
        Me.txtBeschreibung.Name = "txtBeschreibung"
        '
        'lblBeschreibung
        '
        resources.ApplyResources(Me.lblBeschreibung, "lblBeschreibung")
        Me.lblBeschreibung.Name = "lblBeschreibung"
        '
        'lblProjekt
        '
        resources.ApplyResources(Me.lblProjekt, "lblProjekt")
        Me.lblProjekt.Bevel = True
        Me.lblProjekt.BevelColor = System.Drawing.Color.White
        Me.lblProjekt.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblProjekt.LineColor = System.Drawing.Color.DarkGray
        Me.lblProjekt.Name = "lblProjekt"
        '
        'lblErsteller
        '
        resources.ApplyResources(Me.lblErsteller, "lblErsteller")
        Me.lblErsteller.Bevel = True
        Me.lblErsteller.BevelColor = System.Drawing.Color.White
        Me.lblErsteller.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblErsteller.LineColor = System.Drawing.Color.DarkGray
        Me.lblErsteller.Name = "lblErsteller"
        '
        'frmProjectProps
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.txtBeschreibung)
        Me.Controls.Add(Me.lblBeschreibung)
        Me.Controls.Add(Me.lblProjekt)
        Me.Controls.Add(Me.lblErsteller)
        Me.Controls.Add(Me.panProjekt)
        Me.Controls.Add(Me.panErsteller)
        Me.Controls.Add(Me.lblTitel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmProjectProps"
        Me.panErsteller.ResumeLayout(False)
        Me.panErsteller.PerformLayout()
        Me.panProjekt.ResumeLayout(False)
        Me.panProjekt.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents txtErsteller_Firma1 As TextBox
    Friend WithEvents lblTitel As Label
    Friend WithEvents lblErsteller As meldeFen.LabelWithLine
    Friend WithEvents lblErsteller_Firma As Label
    Friend WithEvents lblErsteller_Bearbeiter As Label
    Friend WithEvents txtErsteller_Bearbeiter As TextBox
    Friend WithEvents lblErsteller_TelNummer As Label
    Friend WithEvents txtErsteller_TelNummer As TextBox
    Friend WithEvents txtErsteller_Firma2 As TextBox
    Friend WithEvents panErsteller As Panel
    Friend WithEvents panProjekt As Panel
    Friend WithEvents lblProjekt_Projektnummer As Label
    Friend WithEvents lblProjekt_Bauteil As Label
    Friend WithEvents lblProjekt_Ort As Label
    Friend WithEvents lblProjekt_Projektname As Label
    Friend WithEvents txtProjekt_Projektnummer As TextBox
    Friend WithEvents txtProjekt_Bauteil As TextBox
    Friend WithEvents txtProjekt_Ort As TextBox
    Friend WithEvents txtProjekt_Projektname1 As TextBox
    Friend WithEvents lblProjekt As meldeFen.LabelWithLine
    Friend WithEvents txtProjekt_Projektname2 As TextBox
    Friend WithEvents txtBeschreibung As TextBox
    Friend WithEvents lblBeschreibung As Label
End Class
