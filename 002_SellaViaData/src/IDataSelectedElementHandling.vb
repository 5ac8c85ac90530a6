''' <summary>
''' A form that StructureData.ActivateForm shows and that receives the selection events.
''' </summary>
Public Interface IDataSelectedElementHandling
	Sub DataSelectedElementChanging(ByVal sender As Object, ByVal e As EventArgs)
	Sub DataSelectedElementChanged(ByVal sender As Object, ByVal e As EventArgs)
End Interface
