''' <summary>
''' Reads a file of another format and gives it as the XML document StructureData loads.
''' </summary>
Public Interface IFileXMLConverter
	Function Load(ByVal fileName As String) As Boolean
	ReadOnly Property OuterXml() As String
End Interface
