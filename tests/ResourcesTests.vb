Imports System.Runtime.CompilerServices
Imports TPA3
Imports Xunit

''' <summary>TPA3's My.Resources (My/Resources/Resources.resx) as the program reads it.</summary>
<Collection("TPA3")>
Public Class ResourcesTests

    ' A slab calculated with TPA-FS (2,5 t l=85, see AnchorDatabaseTests); every database column of
    ' the anchor details gets its caption, the unit split off into the value.
    <Fact>
    Public Sub ResultsListingOfACalculatedPositionShowsItsCaptions()
        ' AnchorDatabaseTests' type initializer installs the frmMain.DataBox that cCalculation reads.
        RuntimeHelpers.RunClassConstructor(GetType(AnchorDatabaseTests).TypeHandle)
        Dim pos As cDataElement = TPA3.My.MyProject.Forms.frmMain.DataBox.LocalPosition
        With pos.InputData
            .ElementTyp = cInputData.enElementTyp.Platte_Standard
            .Ankertyp = cInputData.enAnkertyp.Obvotra_Spreizanker_TPA_FS
            .SelectedAnchorMarking = ""
            .GetCurrentGeometry().BauteilDicke = 20
            .GetCurrentGeometry().BauteilBreite = 120
            .Betonklasse_Werk = 25
            .Betonklasse_Baustelle = 25
            .AnkerAnzahl = 4
        End With
        Dim calc As New cCalculation(pos)
        calc.CalculateAnchorPositions_AutoMode()
        calc.Calculate()
        cResultsDisplay.imgList = New ImageList

        Using lv As New ListView, pic As New PictureBox
            cResultsDisplay.UpdateCalculation(lv)
            Dim rows = lv.Items.Cast(Of ListViewItem).Select(Function(i) String.Join("|", i.SubItems.Cast(Of ListViewItem.ListViewSubItem).Skip(1).Select(Function(s) s.Text.Trim))).ToList
            Assert.Contains("Ankertyp:|Obvotra Spreizanker TPA-FS", rows)
            Assert.Contains("Ankerlasten (Fertigteilwerk / Baustelle):", rows)

            cResultsDisplay.UpdateAnchorDetails(lv, pic)
            Dim titles = lv.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(1).Text.Trim).ToList
            Assert.Contains("Mindestrandabstand er:", titles)
            Assert.Contains("Bestell-Nr.:", titles)
            Assert.DoesNotContain(titles, Function(t) t.Contains("_"))
        End Using
    End Sub
End Class
