''' <summary>
''' The ordered children of a StructureComponent, components and positions.
''' </summary>
<Serializable()> _
Public Class StructureCollection
	Inherits List(Of StructureElement)
End Class
