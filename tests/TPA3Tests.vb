Imports TPA3
Imports Xunit

<Collection("TPA3")>
Public Class TPA3Tests

    ''' <summary>
    ''' The calculation reads frmMain.DataBox (the default instance). The field is set directly:
    ''' the WithEvents property would attach frmMain's handlers, which need the loaded main window.
    ''' </summary>
    Friend Shared Function NewBox() As cDataBox
        Dim box As New cDataBox
        GetType(frmMain).GetField("_DataBox", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(TPA3.My.MyProject.Forms.frmMain, box)
        Return box
    End Function

    <Fact>
    Public Sub Project_SavedAndLoadedKeepsPositionsAndInputs()
        Dim box = NewBox()
        box.AddNewPosition()
        With box.CurrentPosition.InputData
            .ElementTyp = cInputData.enElementTyp.Wand_Standard
            .SpezGewicht = 24
            .Geom_WandStd.Wand.Punktlasten.AddLoad(New cPointLoad(1, 12.5F, 100, 10, 1, .Geom_WandStd.Wand))
        End With
        Dim file As String = IO.Path.GetTempFileName()
        box.SaveToFile(file)

        Dim loaded = NewBox()
        loaded.LoadFromFile(file)
        IO.File.Delete(file)
        Assert.Equal(2, loaded.RootComponent.PositionsList.Count)
        Assert.True(loaded.DataEquals(box))
        Assert.Equal(12.5F, loaded.CurrentPosition.InputData.Geom_WandStd.Wand.Punktlasten(0).Belastung)
    End Sub

    ''' <summary>
    ''' Automatic anchor layout with a rope sling (30°, factor 1/cos 30°): each carrying anchor gets
    ''' half of the largest load case, here weight × impact factor 1.3. Slab 5 × 2.5 × 0.2 m and
    ''' wall 6 × 3 × 0.2 m at 25 kN/m³; the beam 5 × 0.3 × 0.5 m carries 10 kN at x = 4 m, which
    ''' moves its centre to (18.75 × 2.5 + 10 × 4) / 28.75 m.
    ''' </summary>
    <Theory>
    <InlineData(cInputData.enElementTyp.Platte_Standard, 500, 250, 20, 4, 0, 62.5, 250, 125, 46.91)>
    <InlineData(cInputData.enElementTyp.Wand_Standard, 600, 300, 20, 2, 0, 90, 300, 10, 67.55)>
    <InlineData(cInputData.enElementTyp.Balken_Rechteck, 500, 30, 50, 2, 10, 28.75, 302.17, 15, 21.58)>
    Public Sub Calculation_WeightCentreAndLoadPerAnchor(typ As cInputData.enElementTyp, laenge As Double, breite As Double, dicke As Double, anker As Integer, punktlast As Double, gewicht As Double, x As Double, y As Double, ankerlast As Double)
        Dim box = NewBox()
        With box.LocalPosition.InputData
            .ElementTyp = typ
            Dim g = .GetCurrentGeometry()
            g.BauteilLaenge = laenge
            g.BauteilBreite = breite
            g.BauteilDicke = dicke
            If punktlast > 0 Then g.Punktlasten.AddLoad(New cPointLoad(1, punktlast, 400, breite / 2, 1, g))
            .AnkerAnzahl = anker
        End With
        box.Calculation.CalculateAnchorPositions_AutoMode()
        box.Calculation.Calculate()

        With box.LocalPosition.Results
            Assert.Equal(gewicht, .Gewicht, 2)
            Assert.Equal(x, .Schwerpunkt.X, 2)
            Assert.Equal(y, .Schwerpunkt.Y, 2)
            Assert.Equal(anker, .AnkerLasten.Count)
            Assert.All(.AnkerLasten, Sub(last) Assert.Equal(ankerlast, last, 2))
        End With
    End Sub

    ''' <summary>
    ''' The explorer's root node is named after the project file: its last path segment up to the
    ''' first dot, here under a folder whose name has a dot.
    ''' </summary>
    <Fact>
    Public Sub Project_SavedAsFileNamesTheExplorerRoot()
        Dim box = NewBox()
        Using tree As New ProjExplTreeView With {.DataBox = box}
            Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"), "plans.2026")
            IO.Directory.CreateDirectory(folder)
            box.SaveToFile(IO.Path.Combine(folder, "proj1.TPA"))
            Assert.Equal("proj1", tree.Nodes(0).Text)
        End Using
    End Sub

End Class
