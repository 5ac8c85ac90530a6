Imports System.IO
Imports TPA3
Imports Xunit

<Collection("TPA3")>
Public Class StartTests

    ''' <summary>
    ''' On a fresh licence store the splash shows the registration step with the demo term instead
    ''' of its own Start button; starting from there closes the splash with OK, as frmMain_Load needs.
    ''' </summary>
    <Fact>
    Public Sub Splash_FreshInstallShowsRegistrationAndStartsDemo()
        Environment.SetEnvironmentVariable("TPA3_WEBSITE_ADDRESS", "127.0.0.1")
        SellaVia.SoftReg.Function.Internal.Setting.m_FileName = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"), "SoftReg.xml")
        Using splash As New frmSplash
            splash.Show()
            Assert.True(splash.Controls("panRegistration").Visible)
            Assert.False(splash.Controls("btnStart").Visible)
            Assert.NotNull(CType(splash.Controls("cboLanguages"), ComboBox).SelectedItem)

            Dim registration As Control = splash.Controls("panRegistration").Controls(0)
            CType(registration.Controls("btnStart"), Button).PerformClick()
            Assert.Equal(DialogResult.OK, splash.DialogResult)
        End Using
    End Sub

End Class
