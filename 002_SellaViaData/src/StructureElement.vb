Imports System.ComponentModel
''' <summary>
''' 	Basisobjekt für alle Struktur- bzw. Projektelemente. Enthält alle für ein Strukturelement benötigten Methoden
''' </summary>
<Serializable()> _
Public MustInherit Class StructureElement
	Inherits DataElement

#Region "Properties"
	''' <summary>
	''' Nothing until a parent is assigned. The setter only stores the reference and accepts
	''' Nothing.
	''' </summary>
	Private m_Parent As StructureComponent = Nothing
	''' <summary>
	''' 	Gibt eine Referenz auf die übergeordnete Komponente eines Strukturelementes an.
	''' </summary>
	<TypeConverter(GetType(ExpandableObjectConverter))> _
	Property Parent() As StructureComponent
		Get
			Return m_Parent
		End Get
		Set(ByVal Value As StructureComponent)
			m_Parent = Value
		End Set
	End Property

#End Region

End Class
