Partial Class frmAbout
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

    Friend WithEvents lblProgVersion_short As System.Windows.Forms.Label
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents lblProgVersion_full As System.Windows.Forms.Label
    Friend WithEvents panBackground_Ersteller As System.Windows.Forms.Panel
    Friend WithEvents lblBackgrErsteller As System.Windows.Forms.Label
    Friend WithEvents picDalnonoGroupLogo As System.Windows.Forms.PictureBox
    Friend WithEvents lblDalnonoAnschrift As System.Windows.Forms.Label
    Friend WithEvents lblInternet As System.Windows.Forms.Label
    Friend WithEvents picProgramLogo As System.Windows.Forms.PictureBox
    Friend WithEvents lblErsteller As System.Windows.Forms.Label

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim ComponentResourceManager As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAbout))
        Me.lblProgVersion_short = New System.Windows.Forms.Label()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.picProgramLogo = New System.Windows.Forms.PictureBox()
        Me.lblProgVersion_full = New System.Windows.Forms.Label()
        Me.lblEMail = New System.Windows.Forms.Label()
        Me.linkWeb = New System.Windows.Forms.LinkLabel()
        Me.linkEMail = New System.Windows.Forms.LinkLabel()
        Me.panBackground_Ersteller = New System.Windows.Forms.Panel()
        Me.lblErsteller = New System.Windows.Forms.Label()
        Me.lblInternet = New System.Windows.Forms.Label()
        Me.lblDalnonoAnschrift = New System.Windows.Forms.Label()
        Me.picDalnonoGroupLogo = New System.Windows.Forms.PictureBox()
        Me.lblBackgrErsteller = New System.Windows.Forms.Label()
        CType(Me.picProgramLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panBackground_Ersteller.SuspendLayout()
        CType(Me.picDalnonoGroupLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblProgVersion_short
        '
        Me.lblProgVersion_short.BackColor = System.Drawing.Color.Transparent
        ComponentResourceManager.ApplyResources(Me.lblProgVersion_short, "lblProgVersion_short")
        Me.lblProgVersion_short.Name = "lblProgVersion_short"
        '
        'btnClose
        '
        ComponentResourceManager.ApplyResources(Me.btnClose, "btnClose")
        Me.btnClose.BackColor = System.Drawing.SystemColors.Control
        Me.btnClose.Name = "btnClose"
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'picProgramLogo
        '
        Me.picProgramLogo.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.picProgramLogo.Image = My.Resources.tpa_infoImage1
        ComponentResourceManager.ApplyResources(Me.picProgramLogo, "picProgramLogo")
        Me.picProgramLogo.Name = "picProgramLogo"
        Me.picProgramLogo.TabStop = False
        '
        'lblProgVersion_full
        '
        ComponentResourceManager.ApplyResources(Me.lblProgVersion_full, "lblProgVersion_full")
        Me.lblProgVersion_full.Name = "lblProgVersion_full"
        '
        'lblEMail
        '
        Me.lblEMail.BackColor = System.Drawing.Color.White
        ComponentResourceManager.ApplyResources(Me.lblEMail, "lblEMail")
        Me.lblEMail.Name = "lblEMail"
        '
        'linkWeb
        '
        Me.linkWeb.BackColor = System.Drawing.Color.White
        Me.linkWeb.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        ComponentResourceManager.ApplyResources(Me.linkWeb, "linkWeb")
        Me.linkWeb.Name = "linkWeb"
        Me.linkWeb.TabStop = True
        '
        'linkEMail
        '
        Me.linkEMail.BackColor = System.Drawing.Color.White
        Me.linkEMail.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        ComponentResourceManager.ApplyResources(Me.linkEMail, "linkEMail")
        Me.linkEMail.Name = "linkEMail"
        Me.linkEMail.TabStop = True
        '
        'panBackground_Ersteller
        '
        ComponentResourceManager.ApplyResources(Me.panBackground_Ersteller, "panBackground_Ersteller")
        Me.panBackground_Ersteller.Controls.Add(Me.lblErsteller)
        Me.panBackground_Ersteller.Controls.Add(Me.linkWeb)
        Me.panBackground_Ersteller.Controls.Add(Me.lblInternet)
        Me.panBackground_Ersteller.Controls.Add(Me.linkEMail)
        Me.panBackground_Ersteller.Controls.Add(Me.lblEMail)
        Me.panBackground_Ersteller.Controls.Add(Me.lblDalnonoAnschrift)
        Me.panBackground_Ersteller.Controls.Add(Me.picDalnonoGroupLogo)
        Me.panBackground_Ersteller.Controls.Add(Me.lblBackgrErsteller)
        Me.panBackground_Ersteller.Name = "panBackground_Ersteller"
        '
        'lblErsteller
        '
        Me.lblErsteller.BackColor = System.Drawing.Color.White
        ComponentResourceManager.ApplyResources(Me.lblErsteller, "lblErsteller")
        Me.lblErsteller.Name = "lblErsteller"
        '
        'lblInternet
        '
        Me.lblInternet.BackColor = System.Drawing.Color.White
        ComponentResourceManager.ApplyResources(Me.lblInternet, "lblInternet")
        Me.lblInternet.Name = "lblInternet"
        '
        'lblDalnonoAnschrift
        '
        Me.lblDalnonoAnschrift.BackColor = System.Drawing.Color.White
        ComponentResourceManager.ApplyResources(Me.lblDalnonoAnschrift, "lblDalnonoAnschrift")
        Me.lblDalnonoAnschrift.Name = "lblDalnonoAnschrift"
        '
        'picDalnonoGroupLogo
        '
        Me.picDalnonoGroupLogo.BackColor = System.Drawing.Color.White
        Me.picDalnonoGroupLogo.Image = My.Resources.DALNONO_logo
        ComponentResourceManager.ApplyResources(Me.picDalnonoGroupLogo, "picDalnonoGroupLogo")
        Me.picDalnonoGroupLogo.Name = "picDalnonoGroupLogo"
        Me.picDalnonoGroupLogo.TabStop = False
        '
        'lblBackgrErsteller
        '
        ComponentResourceManager.ApplyResources(Me.lblBackgrErsteller, "lblBackgrErsteller")
        Me.lblBackgrErsteller.BackColor = System.Drawing.Color.White
        Me.lblBackgrErsteller.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBackgrErsteller.Name = "lblBackgrErsteller"
        '
        'frmAbout
        '
        ComponentResourceManager.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.picProgramLogo)
        Me.Controls.Add(Me.lblProgVersion_short)
        Me.Controls.Add(Me.panBackground_Ersteller)
        Me.Controls.Add(Me.lblProgVersion_full)
        Me.Controls.Add(Me.btnClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAbout"
        Me.ShowInTaskbar = False
        CType(Me.picProgramLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panBackground_Ersteller.ResumeLayout(False)
        CType(Me.picDalnonoGroupLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents linkEMail As System.Windows.Forms.LinkLabel
    Friend WithEvents linkWeb As System.Windows.Forms.LinkLabel
    Friend WithEvents lblEMail As System.Windows.Forms.Label
End Class
