Imports System.IO
Imports System.Windows.Forms
Imports SellaVia.SoftReg
Imports SellaVia.SoftReg.[Function]
Imports SellaVia.SoftReg.[Function].Internal
Imports SellaVia.SoftRegAuto
Imports Xunit

''' <summary>
''' Covers the software registration: malformed answer keys are refused, a demo term is written to
''' the settings file and read back, and the registration form raises UnLock only for a key that
''' passes its check. Tests that touch the licence store first call UseTempStore, so each one works
''' on its own file.
''' </summary>
Public Class SoftRegTests

    ''' <summary>
    ''' A new GUID folder on each call gives every test an empty store, so no key or demo term
    ''' stored by one test carries over to the next.
    ''' </summary>
    Private Shared Sub UseTempStore()
        Setting.m_FileName = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"), "SoftReg.xml")
    End Sub

    ' Malformed keys: wrong length, wrong check character, and a request key of another machine
    <Theory>
    <InlineData("", "0000-00000", SoftwareRegistration.RegKeyVerifikation.RegKey_Falsche_Länge)>
    <InlineData("", "0000-0001", SoftwareRegistration.RegKeyVerifikation.Regkey_Falsches_Prüfzeichen)>
    <InlineData("0000-0000-CC7", "0000-0000", SoftwareRegistration.RegKeyVerifikation.RegKey_Nicht_für_dieses_Laufwerk)>
    Public Sub Check_RefusesKey(requestKey As String, answerKey As String, flag As SoftwareRegistration.RegKeyVerifikation)
        Dim reg As SoftwareRegistration = SRFactory.SoftReg("CC7", "")
        ' An empty request key means the instance's own key. A given key first gets its check
        ' character appended by Pruefzeichen_Code, so that only the case under test differs.
        requestKey = If(requestKey = "", reg.Requestkey, requestKey & reg.Pruefzeichen_Code(requestKey))
        Assert.False(reg.Check(answerKey))
        ' VerifyRegKey returns combined flags, and masking with And checks only the expected flag,
        ' whatever else is set.
        Assert.Equal(flag, reg.VerifyRegKey(requestKey, answerKey) And flag)
    End Sub

    <Fact>
    Public Sub CheckFromSettings_WritesDemoTermThenReadsIt()
        UseTempStore()
        Dim first As IHDSoftReg = SRFactory.SoftReg("CC7", "")
        Assert.True(first.CheckFromSettings())
        Assert.True(first.IsDemoVersion)
        Assert.Equal(3, first.RemainingTerm)
        Assert.True(File.Exists(Setting.m_FileName))

        Dim second As IHDSoftReg = SRFactory.SoftReg("CC7", "")
        Assert.True(second.CheckFromSettings())
        ' The second instance reads the key the first one saved instead of starting a new demo
        ' term.
        Assert.Equal(first.Answerkey, second.Answerkey)

        ' A stored key that fails the check starts no new demo term
        Setting.SetValue("ProductKey", "AnswerKey", first.Requestkey, "DEMO0000-0001")
        Setting.Save()
        Assert.False(SRFactory.SoftReg("CC7", "").CheckFromSettings())
    End Sub

    <Fact>
    Public Sub Registration_RaisesUnLockOnlyWhenCheckPasses()
        UseTempStore()
        Dim reg As IHDSoftReg = SRFactory.SoftReg("CC7", "")
        Using frm As New frmRegistration(reg, True, False, True, False, "")
            Dim unlocked As Integer = 0
            AddHandler frm.UnLock, Sub() unlocked += 1
            frm.Show()
            ' The demo answer key is taken before anything is typed, for the passing check at the
            ' end.
            Dim demoKey As String = reg.Answerkey
            Dim txt As Control = frm.Controls("txtAnswerKey")
            Dim btn As Button = CType(frm.Controls("btnCheck"), Button)

            txt.Text = "0000-0001"
            btn.PerformClick()
            Assert.Equal(0, unlocked)
            Assert.True(frm.Controls("btnStart").Enabled)   ' the demo term still lets the program start

            ' The demo key passes the check, so this click raises UnLock exactly once.
            txt.Text = demoKey
            btn.PerformClick()
            Assert.Equal(1, unlocked)
        End Using
    End Sub

End Class
