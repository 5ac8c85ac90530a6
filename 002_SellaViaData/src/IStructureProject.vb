''' <summary>
''' Indexed string properties and one plain string property, each readable and writable.
''' </summary>
Public Interface IStructureProject
	Property BP(ByVal Index As Byte) As String
	Property Adr(ByVal Index As Byte) As String
	Property PrNr() As String
End Interface
