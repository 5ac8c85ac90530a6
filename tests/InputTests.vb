Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports TPA3
Imports Xunit
Imports ElementTyp = TPA3.cInputData.enElementTyp

''' <summary>
''' The input pages as a user drives them, on a new DataBox put into frmMain for the test and put
''' back afterwards (the other TPA3 tests share frmMain): every input change recalculates.
''' </summary>
<Collection("TPA3")>
Public Class InputTests

    Private Shared Sub WithNewBox(work As Action(Of cDataBox))
        RuntimeHelpers.RunClassConstructor(GetType(AnchorDatabaseTests).TypeHandle)
        Dim field As FieldInfo = GetType(frmMain).GetField("_DataBox", BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim main As frmMain = TPA3.My.MyProject.Forms.frmMain
        Dim old As Object = field.GetValue(main)
        Dim box As New cDataBox
        field.SetValue(main, box)
        Try
            work(box)
        Finally
            field.SetValue(main, old)
        End Try
    End Sub

    Private Shared Function Page(Of T)(input As frmInput, name As String) As T
        Return DirectCast(GetType(frmInput).GetField("_" & name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(input), T)
    End Function

    ' Part and type picked on the general page, starting from the four-anchor slab: a wall offers one
    ' adhesion entry ("none"); the sandwich wall is first calculated with the four anchors of the
    ' standard wall, which it does not carry. Line loads are offered where they are calculated.
    <Theory>
    <InlineData(1, 0, ElementTyp.Wand_Standard, False)>
    <InlineData(1, 1, ElementTyp.Wand_Sandwich, False)>
    <InlineData(0, 1, ElementTyp.Platte_Pi, True)>
    Public Sub ChoosingAnElementTypeSetsUpThePagesAndPicksAnAnchor(part As Integer, typ As Integer, expected As ElementTyp, lineLoads As Boolean)
        WithNewBox(Sub(box)
                       Using input As New frmInput
                           input.Show()
                           Dim auswahl = Page(Of frmAuswahlAllgemein)(input, "wAuswahlAllgemein")
                           auswahl.cboHebendesElement.SelectedIndex = part
                           auswahl.cboElementTyp.SelectedIndex = typ
                           input.tabMainInput.SelectedIndex = 2

                           Assert.Equal(expected, box.LocalPosition.InputData.ElementTyp)
                           Assert.NotEqual("", box.LocalPosition.InputData.SelectedAnchorMarking)
                           Assert.Equal(lineLoads, Page(Of frmGewicht)(input, "wGewicht").panLinienlasten.Visible)
                       End Using
                   End Sub)
    End Sub

    ' Selecting a point-load row leaves it editable (Mono makes columns bound straight to a list
    ' read-only) and the recalculation on: slab 5 x 2.5 x 0.2 m at 50 kN/m³ plus 2 x 10 kN.
    <Fact>
    Public Sub PointLoadRowSelectedStaysEditableAndRecalculates()
        WithNewBox(Sub(box)
                       Dim data = box.LocalPosition.InputData
                       For i As Integer = 1 To 2
                           data.GetCurrentGeometry().Punktlasten.AddLoad(New cPointLoad(i, 10, 100 * i, 100, 1, data.GetCurrentGeometry()))
                       Next
                       Using gewicht As New frmGewicht
                           gewicht.Show()
                           gewicht.DoPage()
                           gewicht.dgvPointLoads.CurrentCell = gewicht.dgvPointLoads.Rows(1).Cells("Belastung")
                           Assert.False(gewicht.dgvPointLoads.CurrentCell.ReadOnly)

                           data.SpezGewicht = 50
                           Assert.Equal(145, box.LocalPosition.Results.Gewicht, 1)
                       End Using
                   End Sub)
    End Sub

    ' The own-items dialog of the formwork adhesion gets only the user's entries: the seven built-in
    ' entries ("none" last, as enSchalungshaftung counts them) stay, and an added one follows them.
    <Fact>
    Public Sub AdhesionOwnItemsFollowTheSevenBuiltInEntries()
        WithNewBox(Sub(box)
                       Using lastfall As New frmLastfall
                           lastfall.Show()
                           Dim handled As New List(Of Form), listed As New List(Of Integer)
                           Dim answer As EventHandler = Sub(s, e)
                                                            Dim dlg = Application.OpenForms.OfType(Of dlgUserItems).FirstOrDefault(Function(f) f.Visible AndAlso Not handled.Contains(f))
                                                            If dlg Is Nothing Then Return
                                                            handled.Add(dlg)
                                                            listed.Add(dlg.lvUserItems.Items.Count)
                                                            If listed.Count = 1 Then
                                                                dlg.btnNew.PerformClick()
                                                                dlg.numWert.Value = 5
                                                                dlg.txtBeschreibung.Text = "Holz"
                                                            End If
                                                            dlg.btnOK.PerformClick()
                                                        End Sub
                           AddHandler Application.Idle, answer
                           Try
                               lastfall.btnUserItems_Schalungshaftung.PerformClick()
                               lastfall.btnUserItems_Schalungshaftung.PerformClick()
                           Finally
                               RemoveHandler Application.Idle, answer
                           End Try

                           Assert.Equal({0, 1}, listed)
                           Dim items = lastfall.cboSchalungshaftung.Items
                           Assert.Equal({TPA3.My.Resources.Resources.frmLastfall_cboSchalungshaftung_KeineHaftung, "Faktor 5 - Holz"}, {items(6), items(7)})
                           lastfall.cboSchalungshaftung.SelectedIndex = 6
                           Assert.Equal(cInputData.enSchalungshaftung.Keine, box.LocalPosition.InputData.Schalungshaftung)
                       End Using
                   End Sub)
    End Sub

    ''' <summary>
    ''' An opening removed before the selected one leaves that opening selected, so the geometry
    ''' page can still read the selected row.
    ''' </summary>
    <Fact>
    Public Sub OpeningRemovedBeforeTheSelectionKeepsItSelected()
        Dim list As New cOpeningsList
        For i As Integer = 1 To 3
            list.AddOpening(New cOpening(Nothing))
        Next
        list.SelectedIndex = 2
        Dim selected As cOpening = list(2)
        list.RemoveOpeningAt(0)
        Assert.Same(selected, list(list.SelectedIndex))
    End Sub

    ''' <summary>
    ''' Lining the openings up checks them in each layer they go to: an opening that fits the
    ''' selected 5 m layer but not the 3 m outer one is refused, even when every question is
    ''' answered Yes, and the outer layer stays without it. Moved to fit, it is taken over, and
    ''' the outer layer's copy is later checked against that layer as it is then, grown to 6 m.
    ''' </summary>
    <Fact>
    Public Sub OpeningsLinedUpMustFitEachLayer()
        Dim layers As cWallList = New cGeometrie_WandSandwich().WandSchichten
        layers(2).BauteilLaenge = 300
        layers(0).Aussparungen.AddOpening(New cOpening(1, 100, 100, 350, 50, cOpening.enOpeningType.layer, layers(0)))
        layers.SelectedIndex = 0
        Dim answer As EventHandler = Sub(s, e)
                                         For Each box In Application.OpenForms.OfType(Of Form).Where(Function(f) f.Modal).ToList
                                             box.DialogResult = DialogResult.Yes
                                         Next
                                     End Sub
        AddHandler Application.Idle, answer
        Try
            Assert.False(layers.SetAussparungenDeckungsgleich())
            Assert.Empty(layers(2).Aussparungen)
            layers(0).Aussparungen(0).dX = 150
            Assert.True(layers.SetAussparungenDeckungsgleich())
        Finally
            RemoveHandler Application.Idle, answer
        End Try
        layers(2).BauteilLaenge = 600
        layers(2).Aussparungen(0).dX = 450
        Assert.True(layers(2).Aussparungen(0).Validate())
    End Sub

End Class
