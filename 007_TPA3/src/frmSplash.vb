' Shows the application's start screen: it checks the software registration and, when needed,
' embeds a registration form in place of the Start button, lets the user pick a display language
' that relabels the form, and closes with OK when started. Load sets up the flag images and
' records the operating-system culture, then checks the registration, draws the logo onto the
' background and fills the language list. Selecting a language changes the thread cultures,
' reloads control texts and re-places the beta note. Start then applies the language and restores
' the recorded operating-system culture before closing.
Imports meldeFen
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Windows.Forms
Imports System.Threading
Imports SellaVia
Imports SellaVia.SoftReg

''' <summary>
''' Holds the shared registration code and general key that frmSplash passes to SRFactory when it
''' creates its registration object.
''' </summary>
Public Class cSoftReg_TPA3
    Public Shared RegCode As String = "CC7"
    Public Shared RegGeneralKey As String = "<REG_GENERAL_KEY>"
End Class

Public Class frmSplash
    ''' <summary>
    ''' Created when the form is constructed, so the registration check in CheckVersionLimit can use
    ''' it as soon as Load runs.
    ''' </summary>
    Private _SoftReg As SoftReg.IHDSoftReg = SRFactory.SoftReg(cSoftReg_TPA3.RegCode, cSoftReg_TPA3.RegGeneralKey)
    Private _frmSplashRegistration As SoftRegAuto.frmRegistration
    Private _HeaderText As String = "Transportanker TPA"
    Private _StartButtonText As String = "Start"
    ''' <summary>
    ''' Shared, so every frmSplash instance and the shared DisplayMessage_RequestViaWebservice see
    ''' the same value; it stays False until CheckVersionLimit pings.
    ''' </summary>
    Private Shared _IsOnline As Boolean
    ''' <summary>
    ''' Fewer remaining days than this makes CheckVersionLimit show the registration panel: 29 days
    ''' shows it, 30 does not.
    ''' </summary>
    Private _LimitRemainingDays As Integer = 30
    ''' <summary>
    ''' The address pinged to see whether the website is reachable; the environment variable
    ''' TPA3_WEBSITE_ADDRESS, when set, replaces the default.
    ''' </summary>
    Private IP_AdressDalnonoWebsite As String = If(Environment.GetEnvironmentVariable("TPA3_WEBSITE_ADDRESS"), "203.0.113.10")
    Private myCulture As Globalization.CultureInfo
    ''' <summary>
    ''' Captured in Load before the first language selection changes the thread culture, so
    ''' btnStart_Click can restore the original culture.
    ''' </summary>
    Private OS_CulturCode As String

    ''' <summary>
    ''' Images are added in a fixed order, so each image keeps a stable index in the list; inserting
    ''' or removing one shifts the index of every later image.
    ''' </summary>
    Public Function BuildImageListFromResources_imgListNationalFlags() As ImageList

        Dim objImageList = New System.Windows.Forms.ImageList

        ' Add the individual images to the collection.
        With objImageList.Images
            .Add(My.Resources.DEU)
            .Add(My.Resources.GBR)
            .Add(My.Resources.FRA)
            .Add(My.Resources.POL)
            .Add(My.Resources.NED)
            .Add(My.Resources.CZE)
            .Add(My.Resources.CH)
            .Add(My.Resources.CH)
            .Add(My.Resources.CH)
            .Add(My.Resources.ITA)
            .Add(My.Resources.ESP)
            .Add(My.Resources.BFR)
            .Add(My.Resources.BVL)
            .Add(My.Resources.NOR)
            .Add(My.Resources.ATG)
            .Add(My.Resources.POR)
            .Add(My.Resources.SWE)
            .Add(My.Resources.HGY)
            .Add(My.Resources.SVK)
            .Add(My.Resources.EmptyFlag)
            .Add(My.Resources.EmptyFlag)
            .Add(My.Resources.EmptyFlag)
            .Add(My.Resources.EmptyFlag)
            .Add(My.Resources.EmptyFlag)
            .Add(My.Resources.EmptyFlag)
            .Add(My.Resources.EmptyFlag)
            .Add(My.Resources.EmptyFlag)
            .Add(My.Resources.EmptyFlag)
            .Add(My.Resources.EmptyFlag)
            .Add(My.Resources.EmptyFlag)
        End With

        ' Return the ImageList.
        Return objImageList
    End Function

    ''' <summary>
    ''' Shows the message only while _IsOnline is False.
    ''' </summary>
    Private Shared Sub DisplayMessage_RequestViaWebservice()
        If _IsOnline = False Then
            Dim MessageBoxText As String = My.Resources.frmSplash_PleaseRequestRegistrationViaWebservice
            Dim caption As String = Application.ProductName + " - Software Registrierung"
            Dim _button As MessageBoxButtons = MessageBoxButtons.OK
            Dim _icon As MessageBoxIcon = MessageBoxIcon.Asterisk

            MessageBox.Show(String.Format(MessageBoxText, Environment.NewLine), caption, _button, _icon)
        End If
    End Sub
    Private Sub frmSplash_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The image list is attached before any item is added, so the items can show their flags
        ' from the start.
        cboLanguages.ImageList = BuildImageListFromResources_imgListNationalFlags()

        OS_CulturCode = System.Globalization.CultureInfo.CurrentCulture.Name

        ' If length of hiehte button height > height of Language selction combobox
        If btnStart.Height > cboLanguages.Height Then
            ' Calculate offset
            Dim _offset As Single = (btnStart.Height - cboLanguages.Height) / 2
            ' Set new offset for start button
            btnStart.Location = New Point(btnStart.Location.X, cboLanguages.Location.Y - _offset)
        End If

        ' Calculate Picture box location y
        picBetaVersionOriginalLocationY = PicBetaVersion.Location.Y

        ' Initialize PictureBox PicBetaVersion
        InitializePicBetaVersion()             ' Initialises the PictureBox PicBetaVersion

        Me.Text = frmMain.Version
        ' Sizing the client area to the background image makes the image fill the window exactly.
        Me.ClientSize = Me.BackgroundImage.Size

        Setting.Load("", "Default")

        ' Runs before the language items are added, so the registration panel exists when the
        ' first selection calls RefreshText and forwards the culture to it.
        CheckVersionLimit()

        ' -------- Draw Dalnono logo on bottom left side of windows -----------
        Dim _Picture As Image = Me.BackgroundImage
        Dim _bmp As New Bitmap(My.Resources.Dalnono_logo_115x89) 'Might use a different bitmap to overlay it.

        Dim _g As Graphics = Graphics.FromImage(_Picture)

        Dim _ia As New ImageAttributes()
        ' Pixels matching the logo's top-left colour are drawn transparent.
        _ia.SetColorKey(_bmp.GetPixel(0, 0), _bmp.GetPixel(0, 0))

        ' Places the logo 20 pixels from the left and bottom edges; a 400-pixel-high background
        ' with an 89-pixel-high logo gives y = 400 - 89 - 20 = 291.
        Dim _r As New Rectangle(20, _Picture.Height - _bmp.Height - 20, _bmp.Width, _bmp.Height)
        _g.DrawImage(_bmp, _r, 0, 0, _bmp.Width, _bmp.Height, GraphicsUnit.Pixel, _ia)

        _g.Dispose()
        _ia.Dispose()
        _bmp.Dispose()

        With cboLanguages.Items
            .Add(New ImageComboItem("Deutsch", cImage.Flag_Deutschland, cLanguage.eLanguage.Germany))
            .Add(New ImageComboItem("English", cImage.Flag_UK, cLanguage.eLanguage.English))
            .Add(New ImageComboItem("Francais", cImage.Flag_France, cLanguage.eLanguage.Francais))
            .Add(New ImageComboItem("Polski", cImage.Flag_Polen, cLanguage.eLanguage.Polski))
            .Add(New ImageComboItem("Italiano", cImage.Flag_Italy, cLanguage.eLanguage.Italy))
            .Add(New ImageComboItem("Slovak", cImage.Flag_Slovakia, cLanguage.eLanguage.Slovak))
            .Add(New ImageComboItem("norsk (bokmål)" & ChrW(&H202C), cImage.Flag_Norway, cLanguage.eLanguage.Norwegen))
        End With

        ' Setting SelectedItem raises SelectedIndexChanged, which sets the culture and refreshes
        ' the texts; if no item's Tag matches, nothing is selected and the thread culture stays
        ' unchanged.
        For Each _CurrentCboItem As ImageComboItem In cboLanguages.Items
            If _CurrentCboItem.Tag = cLanguage.Obj.NationalLanguage Then
                cboLanguages.SelectedItem = _CurrentCboItem
                Exit For
            End If
        Next

    End Sub
    Private Sub CheckVersionLimit()
        ' Or evaluates both calls. A failed settings check or a term shorter than
        ' _LimitRemainingDays shows the registration instead of the Start button.
        If (_SoftReg.CheckFromSettings = False) Or _SoftReg.RemainingTerm < _LimitRemainingDays Then
            _IsOnline = IsOnline(IP_AdressDalnonoWebsite)

            btnStart.Visible = False

            _frmSplashRegistration = New SoftRegAuto.frmRegistration(_SoftReg, True, False, True, False, "")
            ' The registration form is docked into panRegistration, so it appears inside the
            ' splash window.
            HelpFunction.DockWinInControl(_frmSplashRegistration, Me.panRegistration)
            AddHandler _frmSplashRegistration.UnLock, AddressOf SplashRegistration_UnLock
            _frmSplashRegistration.Show()
            Me.panRegistration.Visible = True

            ' Lets the registration form finish the splash the same way the Start button does.
            AddHandler _frmSplashRegistration.Start, AddressOf btnStart_Click
        End If
    End Sub
    ''' <summary>
    ''' Once unlocked, the Start button returns and the reference is cleared, so RefreshText stops
    ''' forwarding culture changes to the registration form.
    ''' </summary>
    Private Sub SplashRegistration_UnLock(sender As Object, e As System.EventArgs)

        panRegistration.Visible = False
        btnStart.Visible = True

        _frmSplashRegistration = Nothing
        Me.Invalidate()
    End Sub
    ''' <summary>
    ''' Returns True only when the ping succeeds. Both catch branches show a message and leave the
    ''' result at its default of False; the second shows the exception text.
    ''' </summary>
    Private Function IsOnline(ByVal _TargetWebAdress As String) As Boolean
        Try
            Dim _ComputerNetwork = My.Computer.Network
            IsOnline = My.Computer.Network.Ping(_TargetWebAdress)
        Catch _abNoNetworkInterface As InvalidOperationException
            IsOnline = False
            Dim MessageBoxText As String = My.Resources.frmSplash_NoNetworkAdapter_1
            Dim caption As String = Application.ProductName + My.Resources.frmSplash_NoNetworkAdapter_0
            Dim _button As MessageBoxButtons = MessageBoxButtons.OK
            Dim _icon As MessageBoxIcon = MessageBoxIcon.Asterisk

            MessageBox.Show(String.Format(MessageBoxText, Environment.NewLine), caption, _button, _icon)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName + " Network", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click
        ' The combo selection is passed to cLanguage before the thread cultures are reset below.
        If cboLanguages.SelectedItem IsNot Nothing Then cLanguage.Obj.SetLanguage(CType(CType(cboLanguages.SelectedItem, ImageComboItem).Tag, cLanguage.eLanguage), True)

        ''-------------------------------------------------------------------------------------------------------------------
        ''' Currency settings to OS-locale settings
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(OS_CulturCode)
        ' Both cultures go back to the operating-system code captured in Load, which undoes the
        ' cultures set by ChangeCuture.
        Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(OS_CulturCode)

        ''---------------------------------------------------------------------------------------------------------------------

        DialogResult = Windows.Forms.DialogResult.OK
        ' DialogResult is set to OK before closing, so a caller using ShowDialog receives OK.
        Close()
    End Sub
    ''' <summary>
    ''' Draws the header four times, each copy one pixel further up and left. With the point at (10,
    ''' 27), the white copy lands on top at (7, 24) over black, gray and dark-gray copies, giving a
    ''' layered shadow.
    ''' </summary>
    Private Sub frmSplash_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Dim g As Graphics = e.Graphics
        g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality

        Using _Font As New Font("Arial", 24, FontStyle.Bold)
            Dim _StringPoint As New Point(10, 27)
            Dim _OffsetXY As Int32 = -3
            Const _2Dot As Int32 = 2, _1Dot As Int32 = 1, _3Dot As Int32 = 3
            g.DrawString(_HeaderText, _Font, Brushes.DarkGray, _StringPoint)
            g.DrawString(_HeaderText, _Font, Brushes.Gray, _StringPoint.X - _1Dot, _StringPoint.Y - _1Dot)
            g.DrawString(_HeaderText, _Font, Brushes.Black, _StringPoint.X - _2Dot, _StringPoint.Y - _2Dot)
            g.DrawString(_HeaderText, _Font, Brushes.White, _StringPoint.X + _OffsetXY, _StringPoint.Y + _OffsetXY)
        End Using

        ' Restores default smoothing on the shared Graphics after the header is drawn.
        g.SmoothingMode = Drawing2D.SmoothingMode.Default

    End Sub
    ''' <summary>
    ''' Only controls placed directly on the form are relabelled; the key is the control name plus
    ''' ".Text", so btnStart reads "btnStart.Text". Text boxes and the language combo keep their
    ''' contents.
    ''' </summary>
    Private Sub RefreshText(ByVal culture As Globalization.CultureInfo)
        If cboLanguages.SelectedItem Is Nothing Then Exit Sub

        Dim _frmSplashRes As New Resources.ResourceManager("TPA3.frmSplash", GetType(frmSplash).Assembly)

        For Each _ctrl As Control In Me.Controls
            If TypeOf _ctrl Is TextBox Then
            ElseIf TypeOf _ctrl Is ImageCombo Then
            Else
                _ctrl.Text = _frmSplashRes.GetString(String.Format("{0}.Text", _ctrl.Name), culture)
            End If
        Next
        ' The painted header comes from lblHeaderText after it has been relabelled, in upper case.
        _HeaderText = lblHeaderText.Text.ToUpper

        If _frmSplashRegistration IsNot Nothing Then
            _frmSplashRegistration.RefreshText(culture)
        End If

        ' Repaints so the Paint handler draws the new header text.
        Me.Invalidate()
    End Sub

    ''' <summary>
    ''' ChangeCuture must run first: it sets myCulture for RefreshText and the current culture that
    ''' InitializePicBetaVersion reads.
    ''' </summary>
    Private Sub cboLanguages_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboLanguages.SelectedIndexChanged
        ChangeCuture()
        RefreshText(Me.myCulture)
        InitializePicBetaVersion()
    End Sub
    ''' <summary>
    ''' "nn-NO" is mapped to "nb-NO". Any "zh-" code sets the formatting culture to "zh-CN", while
    ''' the UI culture keeps the specific code, so "zh-TW" gives zh-CN and zh-TW. The result is also
    ''' stored in frmMain.myCulture.
    ''' </summary>
    Private Sub ChangeCuture()
        Dim _languageCuture As String = cLanguage.Obj.GetCultureCode(CType(CType(cboLanguages.SelectedItem, ImageComboItem).Tag, cLanguage.eLanguage))

        If _languageCuture = "nn-NO" Then _languageCuture = "nb-NO"

        If _languageCuture.StartsWith("zh-") Then
            Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("zh-CN") ' Die chinesischen Zeichen funktionieren nur mit "zh-CN"
        Else
            Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(_languageCuture)
        End If

        Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(_languageCuture)

        Me.myCulture = New Globalization.CultureInfo(_languageCuture)
        frmMain.myCulture = Me.myCulture

    End Sub
    Private Sub PicBetaVersion_Click(sender As Object, e As EventArgs) Handles PicBetaVersion.Click
        PicBetaVersion.Visible = False
    End Sub
    ''' <summary>
    ''' Holds the Y position captured in Load, so repeated calls to InitializePicBetaVersion offset
    ''' from the original position and never accumulate.
    ''' </summary>
    Private picBetaVersionOriginalLocationY
    ''' <summary>
    ''' Acts only for beta builds. "de-DE" and "de-AT" get the German note raised by 50 pixels, so
    ''' an original Y of 300 becomes 250; any other culture, "de-CH" included, gets the general note
    ''' at the original Y.
    ''' </summary>
    Private Sub InitializePicBetaVersion()
        Const OFFSET_Y As Integer = 50

        If frmMain.isBeta Then
            ' Declaration m_Culture to set number formate, set date formate, currency sign, date seperator etc., accroding to local culture.
            Dim m_Culture As String = Threading.Thread.CurrentThread.CurrentCulture.ToString

            ' If m_Culture = German, set special message in German
            Select Case m_Culture
                Case "de-DE", "de-AT"
                    PicBetaVersion.Image = My.Resources.Hinweis_BETA_DE

                    PicBetaVersion.Location = New Point(PicBetaVersion.Location.X, (picBetaVersionOriginalLocationY - OFFSET_Y))
                Case Else
                    PicBetaVersion.Image = My.Resources.Note_BETA

                    PicBetaVersion.Location = New Point(PicBetaVersion.Location.X, picBetaVersionOriginalLocationY)

            End Select

            ' Set picture box visibility
            PicBetaVersion.Visible = True

            ' Bring PictureBox NoteBETA to front of form
            PicBetaVersion.BringToFront()

        Else ' if version is not BETA then no need to inizialize.
        End If
    End Sub
End Class
