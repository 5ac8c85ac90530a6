Imports System.Globalization
Imports System.IO
Imports System.Xml
Imports SellaVia.Data
Imports Xunit

''' <summary>
''' Builds small structures on StructureData and checks saving and loading, adding and replacing
''' elements, selection events, routing of those events to forms, and the project explorer's tree.
''' </summary>
Public Class DataTests

    <Serializable()>
    Public Class Room
        Inherits StructurePosition
        Public Area As Double
        ''' <summary>
        ''' Area is written in the invariant culture and read back the same way, so 12.5 stays 12.5
        ''' whatever the thread's culture.
        ''' </summary>
        Public Overrides Function GetXMLValues() As String
            Return "<Area value='" & Area.ToString(CultureInfo.InvariantCulture) & "' />"
        End Function
        Public Overrides Sub SetXMLValues(ByVal xmlNode As XmlNode)
            Area = Double.Parse(DataElement.GetAttributes(xmlNode.SelectSingleNode("Area"), "value", "0"), CultureInfo.InvariantCulture)
        End Sub
    End Class

    Public Class Building
        Inherits StructureData
        Public Sub New()
            MyBase.New(GetType(Building).Assembly, GetType(DataTests).FullName)
        End Sub
    End Class

    ''' <summary>A form that counts the selection events StructureData.ActivateForm routes to it.</summary>
    Private Class DataForm
        Inherits Form
        Implements IDataSelectedElementHandling
        ''' <summary>
        ''' Each counter counts the calls of its handler.
        ''' </summary>
        Public Changing, Changed As Integer
        Public Sub DataSelectedElementChanging(sender As Object, e As EventArgs) Implements IDataSelectedElementHandling.DataSelectedElementChanging
            Changing += 1
        End Sub
        Public Sub DataSelectedElementChanged(sender As Object, e As EventArgs) Implements IDataSelectedElementHandling.DataSelectedElementChanged
            Changed += 1
        End Sub
    End Class

    ''' <summary>
    ''' Texts with the characters that XML reserves come back as they were entered.
    ''' </summary>
    <Theory>
    <InlineData("P-17", "EG", "Nord", "Garage")>
    <InlineData("P&17", "EG & <UG>", "Nord ""alt""", "R&D's")>
    Public Sub SaveAndLoad_RoundTripsProjectTreeAndValues(prNr As String, storeyText As String, comment As String, positionText As String)
        Dim fileName As String = Path.GetTempFileName()
        Dim data As New Building()
        data.Project.PrNr = prNr
        data.Project.BP(1) = "0711 123"
        Dim storey As StructureComponent = data.RootComponent.AddComponent()
        storey.Text = storeyText
        storey.Comment = comment
        ' The cast needs AddPosition to create a Room for a Building.
        CType(storey.AddPosition(), Room).Area = 12.5
        data.RootComponent.AddPosition().Text = positionText
        data.Save(fileName)
        ' Saving leaves the data marked unchanged.
        Assert.False(data.Changed)

        Dim loaded As New Building()
        loaded.Load(fileName)
        ' The file is deleted before the asserts, so a failing assert still leaves no temporary
        ' file behind.
        File.Delete(fileName)
        Assert.Equal({prNr, "0711 123"}, {loaded.Project.PrNr, loaded.Project.BP(1)})
        Dim list As StructureCollection = loaded.RootComponent.List
        Assert.Equal(2, list.Count)
        Dim s As StructureComponent = Assert.IsType(Of StructureComponent)(list(0))
        Assert.Equal({storeyText, comment}, {s.Text, s.Comment})
        Dim r As Room = Assert.IsType(Of Room)(Assert.Single(s.List))
        ' The Room's text was never set, so it keeps its default, "Neue Position".
        Assert.Equal({"Neue Position", "12.5"}, {r.Text, r.Area.ToString(CultureInfo.InvariantCulture)})
        Assert.Same(s, r.Parent)
        Assert.Equal(positionText, list(1).Text)
        ' After loading, the storey, the first element of the root, is the selected element.
        Assert.Same(s, loaded.SelectedElement)
        Assert.False(loaded.Changed)
    End Sub

    <Fact>
    Public Sub AddElementAndReplaceElement_InsertClonesAndRaiseEvents()
        Dim data As New Building()
        Dim added As New List(Of StructureElement)
        Dim replaced As ElementReplacedEventArgs = Nothing
        AddHandler data.AddNewElement, Sub(s, e) added.Add(e.Element)
        AddHandler data.ElementReplaced, Sub(s, e) replaced = e
        Dim template As New Room With {.Area = 3}
        AddHandler template.TextEvent.TextChanged, Sub(s, e) added.Add(Nothing)  ' subscribers are not cloned
        ' AddElement inserts a copy of the template at the root. Adding the same template twice
        ' gives two separate elements, and each one raises AddNewElement.
        Dim first As StructureElement = data.AddElement(template)
        Dim second As StructureElement = data.AddElement(template)
        Assert.Equal({first, second}, added)
        Assert.NotSame(template, first)
        Assert.Same(data.RootComponent, first.Parent)

        ' The replacement takes the old element's place at index 0, while the second element stays
        ' at index 1.
        data.ReplaceElement(first, New Room With {.Area = 9})
        Dim list As StructureCollection = data.RootComponent.List
        Assert.Equal(2, list.Count)
        Assert.Equal(9.0, CType(list(0), Room).Area)
        Assert.Same(list(0), replaced.NewElement)
        Assert.Same(first, replaced.OldElement)
        Assert.Same(second, list(1))
    End Sub

    <Fact>
    Public Sub SelectedElement_RaisesChangingTypeChangedAndChanged()
        Dim data As New Building()
        Dim storey As StructureComponent = data.RootComponent.AddComponent()
        Dim a As StructurePosition = storey.AddPosition(), b As StructurePosition = storey.AddPosition()
        storey.Text = "EG" : a.Text = "A" : b.Text = "B"
        Dim log As New List(Of String)
        AddHandler data.SelectedElementChanging, Sub(s, e) log.Add("changing " & If(data.SelectedElement Is Nothing, "-", data.SelectedElement.Text))
        AddHandler data.SelectedElementTypeChanged, Sub(s, e) log.Add("type")
        AddHandler data.SelectedElementChanged, Sub(s, e) log.Add("changed " & data.SelectedElement.Text)
        ' The log traces each step. Selecting from none logs "changing -", "type" and "changed
        ' EG". Moving from the component to a position adds "type". Moving from A to B, both
        ' positions, gives no "type". Selecting B again logs nothing.
        data.SelectedElement = storey
        data.SelectedElement = a
        data.SelectedElement = b
        data.SelectedElement = b
        Assert.Equal({"changing -", "type", "changed EG", "changing EG", "type", "changed A", "changing A", "changed B"}, log)
        ' Selecting positions leaves their parent storey as the current component.
        Assert.Same(storey, data.CurrentComponent)
    End Sub

    <Fact>
    Public Sub ActivateForm_RoutesSelectionEventsToTheActiveFormOnly()
        Dim data As New Building()
        Dim a As StructurePosition = data.RootComponent.AddPosition(), b As StructurePosition = data.RootComponent.AddPosition()
        Using f1 As New DataForm(), f2 As New DataForm()
            ' Each form gets exactly one Changing and one Changed call, only for the selection
            ' made while it was active. The last value checks that f1 is still not visible.
            data.ActivateForm(f1)
            data.SelectedElement = a
            data.ActivateForm(f2)
            data.SelectedElement = b
            Assert.Equal({1, 1, 1, 1, False}, {f1.Changing, f1.Changed, f2.Changing, f2.Changed, f1.Visible})
        End Using
    End Sub

    <Fact>
    Public Sub Explorer_ShowsTheStructureFollowsSelectionAndAddsFromItsMenu()
        Dim data As New Building()
        Dim storey As StructureComponent = data.RootComponent.AddComponent()
        storey.AddPosition()
        Using explorer As New frmProjectExplorer With {.DoClose = True}
            explorer.Display(data)
            Dim tree As TreeView = CType(explorer.Controls("TreeViewProject"), TreeView)
            ' The tree's root is the project folder, and its second child lists the components,
            ' each with its positions beneath it.
            Dim positions As TreeNode = tree.Nodes(0).Nodes(1)
            Assert.Equal({"Projektordner", "Positionen", "Neue Komponente", "Neue Position"},
                         {tree.Nodes(0).Text, positions.Text, positions.Nodes(0).Text, positions.Nodes(0).Nodes(0).Text})
            ' Selecting a node in the tree selects the matching element in the data.
            tree.SelectedNode = positions.Nodes(0)
            Assert.Same(storey, data.SelectedElement)
            ' Renaming the element updates its node's text.
            storey.Text = "EG"
            Assert.Equal("EG", positions.Nodes(0).Text)
            ' The menu adds the new position to the selected storey, and both the data and the
            ' tree show it.
            tree.ContextMenuStrip.Items("NewPositionToolStripMenuItem").PerformClick()
            Assert.Equal(2, storey.List.Count)
            Assert.Equal(2, positions.Nodes(0).Nodes.Count)
        End Using
    End Sub

End Class
