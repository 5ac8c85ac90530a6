''' <summary>
''' Carries the TextChanged event of a DataElement. DataElement.Clone serializes it with the
''' element, so the subscribers are not serialized.
''' </summary>
<Serializable()> _
Public Class TextEvents

	<NonSerialized()> _
	Public Event TextChanged(ByVal sender As Object, ByVal e As EventArgs)

	Public Sub RaiseEventTextChanged()
		RaiseEvent TextChanged(Me, EventArgs.Empty)
	End Sub

End Class
