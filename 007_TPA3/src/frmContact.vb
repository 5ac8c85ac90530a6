''' <summary>
''' Shows a contact dialog whose label texts come from resource strings instead of the designer. On
''' load, SetAppStrings joins groups of resource lines with CRLF into the address, competence-center
''' and sales labels. It then hides the sales pair and shortens the form. LayoutLabels shifts the
''' four upper labels as one block so they sit centred within the height of lblKontakt.
''' </summary>
Public Class frmContact

    Public Sub New()
        InitializeComponent()
    End Sub

#Region "Events"
    Private Sub btnClose_Click(sender As System.Object, e As System.EventArgs) Handles btnClose.Click

        Me.Close()

    End Sub

    Private Sub frmContact_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        SetAppStrings()

    End Sub
#End Region

#Region "Sub-, Functions, ..."
    Private Sub SetAppStrings()
        ' labels
        Dim sDalnonoAnschrift As String = ""
        sDalnonoAnschrift &= My.Resources.frmContact_DalnonoAnschrift_Line1 & vbCrLf
        sDalnonoAnschrift &= My.Resources.frmContact_DalnonoAnschrift_Line2 & vbCrLf
        sDalnonoAnschrift &= My.Resources.frmContact_DalnonoAnschrift_Line3 & vbCrLf
        sDalnonoAnschrift &= My.Resources.frmContact_DalnonoAnschrift_Line4
        lblDalnonoAnschrift.Text = sDalnonoAnschrift
        '
        Dim sKompetenzCenter As String = ""
        sKompetenzCenter &= My.Resources.frmContact_KompetenzCenter_VerantwortlicherName & vbCrLf
        sKompetenzCenter &= My.Resources.frmContact_KompetenzCenter_Tel & vbCrLf
        sKompetenzCenter &= My.Resources.frmContact_KompetenzCenter_Fax & vbCrLf
        sKompetenzCenter &= My.Resources.frmContact_KompetenzCenter_Email
        lblKontaktDaten.Text = sKompetenzCenter
        '
        Dim sVertrieb As String = ""
        sVertrieb &= My.Resources.frmContact_Vertrieb_Tel & vbCrLf
        sVertrieb &= My.Resources.frmContact_Vertrieb_Fax & vbCrLf
        sVertrieb &= My.Resources.frmContact_Vertrieb_Email
        lblVertriebAnschrift.Text = sVertrieb

        lblVertrieb.Visible = False
        lblVertriebAnschrift.Visible = False

        ' When either sales label is hidden or its text is empty, both stay hidden and the form
        ' loses 108 pixels of height. The sales text is built first so this check can see it.
        If Not lblVertrieb.Visible Or lblVertrieb.Text = "" Or lblVertriebAnschrift.Text = "" Then
            lblVertrieb.Visible = False
            lblVertriebAnschrift.Visible = False
            Me.Size = New Size(Me.Width, Me.Height - 108)
        End If
    End Sub

    Private Sub LayoutLabels()
        ' The span runs from the first label's top to the last label's bottom, and half of the
        ' height left in lblKontakt becomes the new top. For example, lblKontakt 300 high, a span
        ' of 200 and a first top of 20 give a free height of 50 and a correction of 30, so all
        ' four labels move down 30.
        Dim iHeightDiff As Integer = lblKontaktDaten.Bottom - lblDalnonoLanladex.Top
        Dim iFreeHeight As Integer = CInt((lblKontakt.Height - iHeightDiff) / 2)
        Dim iCorrectionHeight As Integer = iFreeHeight - lblDalnonoLanladex.Top
        lblDalnonoLanladex.Top += iCorrectionHeight
        lblDalnonoAnschrift.Top += iCorrectionHeight
        lblKompetenzCenter.Top += iCorrectionHeight
        lblKontaktDaten.Top += iCorrectionHeight
    End Sub


#End Region


End Class
