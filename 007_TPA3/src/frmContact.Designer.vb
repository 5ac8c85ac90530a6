Partial Class frmContact
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmContact))
        Me.btnClose = New System.Windows.Forms.Button()
        Me.lblKontakt = New System.Windows.Forms.Label()
        Me.lblDalnonoAnschrift = New System.Windows.Forms.Label()
        Me.lblDalnonoLanladex = New System.Windows.Forms.Label()
        Me.lblKompetenzCenter = New System.Windows.Forms.Label()
        Me.lblKontaktDaten = New System.Windows.Forms.Label()
        Me.lblVertrieb = New System.Windows.Forms.Label()
        Me.lblVertriebAnschrift = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'btnClose
        '
        resources.ApplyResources(Me.btnClose, "btnClose")
        Me.btnClose.BackColor = System.Drawing.SystemColors.Control
        Me.btnClose.Name = "btnClose"
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'lblKontakt
        '
        resources.ApplyResources(Me.lblKontakt, "lblKontakt")
        Me.lblKontakt.BackColor = System.Drawing.Color.White
        Me.lblKontakt.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKontakt.Name = "lblKontakt"
        '
        'lblDalnonoAnschrift
        '
        resources.ApplyResources(Me.lblDalnonoAnschrift, "lblDalnonoAnschrift")
        Me.lblDalnonoAnschrift.BackColor = System.Drawing.Color.White
        Me.lblDalnonoAnschrift.Name = "lblDalnonoAnschrift"
        '
        'lblDalnonoLanladex
        '
        resources.ApplyResources(Me.lblDalnonoLanladex, "lblDalnonoLanladex")
        Me.lblDalnonoLanladex.BackColor = System.Drawing.Color.White
        Me.lblDalnonoLanladex.Name = "lblDalnonoLanladex"
        '
        'lblKompetenzCenter
        '
        resources.ApplyResources(Me.lblKompetenzCenter, "lblKompetenzCenter")
        Me.lblKompetenzCenter.BackColor = System.Drawing.Color.White
        Me.lblKompetenzCenter.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblKompetenzCenter.Name = "lblKompetenzCenter"
        '
        'lblKontaktDaten
        '
        resources.ApplyResources(Me.lblKontaktDaten, "lblKontaktDaten")
        Me.lblKontaktDaten.BackColor = System.Drawing.Color.White
        Me.lblKontaktDaten.Name = "lblKontaktDaten"
        '
        'lblVertrieb
        '
        resources.ApplyResources(Me.lblVertrieb, "lblVertrieb")
        Me.lblVertrieb.BackColor = System.Drawing.Color.White
        Me.lblVertrieb.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblVertrieb.Name = "lblVertrieb"
        '
        'lblVertriebAnschrift
        '
        resources.ApplyResources(Me.lblVertriebAnschrift, "lblVertriebAnschrift")
        Me.lblVertriebAnschrift.BackColor = System.Drawing.Color.White
        Me.lblVertriebAnschrift.Name = "lblVertriebAnschrift"
        '
        'frmContact
        '
        resources.ApplyResources(Me, "$this")
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.lblVertriebAnschrift)
        Me.Controls.Add(Me.lblVertrieb)
        Me.Controls.Add(Me.lblKontaktDaten)
        Me.Controls.Add(Me.lblKompetenzCenter)
        Me.Controls.Add(Me.lblDalnonoLanladex)
        Me.Controls.Add(Me.lblDalnonoAnschrift)
        Me.Controls.Add(Me.lblKontakt)
        Me.Controls.Add(Me.btnClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmContact"
        Me.ShowInTaskbar = False
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnClose As Button
    Friend WithEvents lblKontakt As Label
    Friend WithEvents lblDalnonoAnschrift As Label
    Friend WithEvents lblDalnonoLanladex As Label
    Friend WithEvents lblKompetenzCenter As Label
    Friend WithEvents lblKontaktDaten As Label
    Friend WithEvents lblVertrieb As Label
    Friend WithEvents lblVertriebAnschrift As Label
End Class
