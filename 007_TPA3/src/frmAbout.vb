''' <summary>
''' Fills an About dialog with short and full version strings and a multi-line contact block when it
''' loads, opens the web and mail links through the shell, and closes on the button. Both version
''' texts come from frmMain, so its Version and GetApplicationVersion must be callable when this
''' dialog loads.
''' </summary>
Public Class frmAbout

#Region "'Sub New'"

    Public Sub New()
        InitializeComponent()
    End Sub

#End Region

#Region "'Events'"

    Private Sub frmAbout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        lblProgVersion_short.Text = frmMain.Version()

        ' Each line ends with vbCrLf except the last, so the label text has no trailing blank
        ' line.
        Dim anschriftDalnonoGroup As String = ""
        anschriftDalnonoGroup = anschriftDalnonoGroup & My.Resources.frmAbout_DalnonoFullName & vbCrLf
        anschriftDalnonoGroup = anschriftDalnonoGroup & "Musterstrasse 1" & vbCrLf

        anschriftDalnonoGroup = anschriftDalnonoGroup & "12345 Musterstadt" & vbCrLf

        anschriftDalnonoGroup = anschriftDalnonoGroup & "Tel.:  +49-(0) 1234/ 567 - 0" & vbCrLf

        anschriftDalnonoGroup = anschriftDalnonoGroup & "Fax:  +49-(0) 1234/ 567 - 100"

        lblDalnonoAnschrift.Text = anschriftDalnonoGroup

        lblProgVersion_full.Text = frmMain.GetApplicationVersion()

    End Sub


    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Close()
    End Sub


    Private Sub LinkLabel_Web_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        System.Diagnostics.Process.Start(sender.text)
    End Sub


    Private Sub LinkLabel_Mail_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        System.Diagnostics.Process.Start("mailto:" & sender.text)

    End Sub


#End Region


    Private Sub linkWeb_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles linkWeb.LinkClicked

        ' Process.Start hands the label text to the shell, which opens it with the default handler
        ' for its scheme.
        System.Diagnostics.Process.Start(DirectCast(sender, LinkLabel).Text)

    End Sub

    Private Sub linkEMail_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles linkEMail.LinkClicked


        ' Prefixing "mailto:" makes the shell open the default mail client with the label text as
        ' the recipient.
        System.Diagnostics.Process.Start("mailto:" & DirectCast(sender, LinkLabel).Text)
    End Sub


    ''' <summary>
    ''' Draws a 16-pixel bracket at each of the four corners, two lines per corner. dif = 1 keeps
    ''' the far edges inside the panel: on a 200×100 panel the right-hand lines sit at x = 199 and
    ''' run left to x = 183, and the bottom lines sit at y = 99.
    ''' </summary>
    Private Sub panProductImage_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs)

        Dim PT As Panel = DirectCast(sender, Panel)
        Dim gr As Graphics = e.Graphics
        Dim pn As Pen = New Pen(SystemColors.GradientActiveCaption)

        Dim wi As Integer = PT.Width
        Dim he As Integer = PT.Height
        Dim li As Integer = 16
        Dim dif As Integer = 1

        gr.DrawLine(pn, 0, 0, li, 0)
        gr.DrawLine(pn, 0, 0, 0, li)

        gr.DrawLine(pn, wi - dif, 0, wi - dif - li, 0)
        gr.DrawLine(pn, wi - dif, 0, wi - dif, li)

        gr.DrawLine(pn, 0, he - dif, li, he - dif)
        gr.DrawLine(pn, 0, he - dif, 0, he - dif - li)

        gr.DrawLine(pn, wi - dif, he - dif, wi - dif - li, he - dif)
        gr.DrawLine(pn, wi - dif, he - dif, wi - dif, he - dif - li)


    End Sub

End Class
