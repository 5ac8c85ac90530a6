Imports System.Runtime.CompilerServices
Imports TPA3
Imports Xunit

''' <summary>
''' TPA3's localizable forms take their whole layout (Location, Size, Text) from their .resx; without
''' it every control sits at 0,0 with no text, and the designers that read keys throw.
''' </summary>
<Collection("TPA3")>
Public Class FormsTests

    Private Shared Function Descendants(c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(Descendants(x)))
    End Function

    <Theory>
    <InlineData("dlgAnkereinstellungen")>
    <InlineData("dlgPrintSelect")>
    <InlineData("dlgStossfaktorEmpfehlungen")>
    <InlineData("frmAbout")>
    <InlineData("frmAddressOnPrintout")>
    <InlineData("frmAnkeranordnung")>
    <InlineData("frmAnkerauswahl")>
    <InlineData("frmAnwendungsfenster")>
    <InlineData("frmAuswahlAllgemein")>
    <InlineData("frmBenutzerInfo")>
    <InlineData("frmComponentProps")>
    <InlineData("frmContact")>
    <InlineData("frmCustomDialog")>
    <InlineData("frmDatenverwaltung")>
    <InlineData("frmGeometrie")>
    <InlineData("frmGewicht")>
    <InlineData("frmHelp")>
    <InlineData("frmHelp_v2")>
    <InlineData("frmInput")>
    <InlineData("frmLastfall")>
    <InlineData("frmOptions")>
    <InlineData("frmPositionProps")>
    <InlineData("frmProject")>
    <InlineData("frmProjectExplorer")>
    <InlineData("frmProjectProps")>
    <InlineData("frmRename")>
    <InlineData("frmResults")>
    <InlineData("frmResults2")>
    <InlineData("frmResults3")>
    <InlineData("frmSplash")>
    <InlineData("frmUpdateChecker")>
    Public Sub FormOpensWithItsLayout(name As String)
        ' Some forms read frmMain.DataBox while they are built; AnchorDatabaseTests installs it.
        RuntimeHelpers.RunClassConstructor(GetType(AnchorDatabaseTests).TypeHandle)
        Using f As Form = If(name = "frmCustomDialog", New frmCustomDialog("Meldung"),
                             CType(Activator.CreateInstance(GetType(frmMain).Assembly.GetType("TPA3." & name, True)), Form))
            Assert.NotEqual("", f.Text)
            Dim controls = Descendants(f).ToList
            Assert.True(controls.Select(Function(c) c.Location).Distinct.Count > 1, "controls not placed")
            Assert.Contains(controls, Function(c) c.Text <> "")
            ' The splash screen's Load pings the registration server, so it is only built.
            If name <> "frmSplash" Then
                f.Show()
                Application.DoEvents()
                f.Close()
            End If
        End Using
    End Sub

End Class
