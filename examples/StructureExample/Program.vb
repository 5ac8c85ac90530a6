Imports SellaVia.Data

''' <summary>
''' Builds a small structure (project number, a storey with two rooms, one room at the top),
''' saves it as XML, loads the file into a new document and shows that in the project explorer.
''' </summary>
Module Program
    <Serializable()>
    Class Room
        Inherits StructurePosition
    End Class

    Class Building
        Inherits StructureData
        Public Sub New()
            MyBase.New(GetType(Building).Assembly, Nothing)
        End Sub
    End Class

    <STAThread>
    Sub Main()
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "StructureExample.xml")
        Dim data As New Building()
        data.Project.PrNr = "2024-017"
        Dim storey As StructureComponent = data.RootComponent.AddComponent()
        storey.Text = "Erdgeschoss"
        storey.AddPosition().Text = "Küche"
        storey.AddPosition().Text = "Wohnzimmer"
        data.RootComponent.AddPosition().Text = "Garage"
        data.Save(file)

        Dim loaded As New Building()
        loaded.Load(file)
        Dim explorer As New frmProjectExplorer With {.DoClose = True}
        explorer.Display(loaded)
        explorer.Text &= " - " & file
        Application.Run(explorer)
    End Sub
End Module
