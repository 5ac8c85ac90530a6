' Represents a node of the structure tree that owns an ordered list of child elements, which may
' be further components or positions. Children are attached through Add, AddPosition, AddComponent
' and Insert, which set the child's Parent and raise the shared Changed flag; the overloads that
' take an element attach a clone of it. GetXML writes the node and its children recursively under
' ComponentTag. Load rebuilds them, creating each child component with the parent's own runtime
' type and each position from the shared template or from PositionType.
#Region "Imports"

Imports System.Runtime.Serialization.Formatters.Binary
Imports System
Imports System.Xml
Imports System.ComponentModel
Imports System.Windows.Forms

#End Region

<Serializable()> _
Public Class StructureComponent
	Inherits StructureElement

#Region "Shared Members"

	''' <summary>
	''' Built from the product name, so for a product named App the tag is App_COMPONENT. Child
	''' nodes are recognised on load only under that same name.
	''' </summary>
	Public Shared ComponentTag As String = String.Concat(Application.ProductName, "_COMPONENT")

	''' <summary>
	''' When set, this one template is shared by all components, and every new position made by
	''' AddPosition() is cloned from it.
	''' </summary>
	Public Shared m_SpecificationForNewPosition As StructurePosition = Nothing

	Public Shared m_DefaulText As String = String.Empty

	Public Shared Property DefaulText() As String
		Get
			' An empty stored value falls back to the resource message.
			If m_DefaulText.Length = 0 Then
				Return My.Resources.Messages.NewComponent
			Else
				Return m_DefaulText
			End If
		End Get
		Set(ByVal value As String)
			m_DefaulText = value
		End Set
	End Property

	Public Shared Property SpecificationForNewPosition() As StructurePosition
		Get
			Return m_SpecificationForNewPosition
		End Get
		Set(ByVal newPosition As StructurePosition)
			m_SpecificationForNewPosition = newPosition
		End Set
	End Property

#End Region

#Region "Members"

#Region "Private Members"

	Private m_StructureList As StructureCollection = New StructureCollection()
	Private m_Comment As String = String.Empty

	''' <summary>
	''' The type instantiated for new positions when no template is set; child components made by
	''' AddComponent inherit it.
	''' </summary>
	Private m_PositionType As Type

#End Region

#End Region

#Region "Properties"

#Region "Public Properties"

	Public ReadOnly Property List() As StructureCollection
		Get
			Return m_StructureList
		End Get
	End Property

	Public Property Comment() As String
		Get
			Return m_Comment
		End Get
		Set(ByVal newValue As String)
			If Not m_Comment = newValue Then
				m_Comment = newValue
				Changed = True
			End If
		End Set
	End Property


	Public Property PositionType() As Type
		Get
			Return m_PositionType
		End Get
		Set(ByVal value As Type)
			m_PositionType = value
		End Set
	End Property

#End Region

#End Region

#Region "Methods"

#Region "Public Methods"

	Public Sub Add(ByVal newElement As StructureElement)
		newElement.Parent = Me
		m_StructureList.Add(newElement)
		Changed = True
	End Sub

	Public Function AddPosition() As StructurePosition
		' Without a template, PositionType decides; a Nothing or non-position type makes the
		' overload return Nothing.
		If m_SpecificationForNewPosition Is Nothing Then
			Return AddPosition(m_PositionType)
		End If

		' Resetting the template's text before cloning gives each new position the default text.
		' This write goes through Text and can therefore set Changed.
		m_SpecificationForNewPosition.Text = StructurePosition.DefaulText

		Return AddPosition(m_SpecificationForNewPosition)
	End Function

	Public Function AddPosition(ByVal t As Type) As StructurePosition
		' The type needs a public parameterless constructor for Activator.CreateInstance.
		If GetType(StructurePosition).IsAssignableFrom(t) Then
			Dim newPosition As StructurePosition = Activator.CreateInstance(t)

			newPosition.Parent = Me
			newPosition.Text = StructurePosition.DefaulText
			m_StructureList.Add(newPosition)
			Changed = True
			Return newPosition
		End If

		Return Nothing
	End Function

	Public Function AddPosition(ByVal newPosition As StructurePosition) As StructurePosition

		' The caller's object stays outside the tree; only the copy is parented, listed and
		' returned.
		newPosition = newPosition.Clone()

		newPosition.Parent = Me

		m_StructureList.Add(newPosition)
		Changed = True
		Return newPosition
	End Function

	Public Function AddComponent() As StructureComponent
		' The new child gets this component's own runtime type and, in the overload, its
		' PositionType.
		Return AddComponent(Me.GetType)
	End Function

	Public Function AddComponent(ByVal t As Type) As StructureComponent
		If GetType(StructureComponent).IsAssignableFrom(t) Then
			Dim newComponent As StructureComponent = Activator.CreateInstance(t)

			newComponent.Parent = Me
			newComponent.PositionType = PositionType
			newComponent.Text = DefaulText
			m_StructureList.Add(newComponent)
			Changed = True

			Return newComponent
		End If

		Return Nothing
	End Function

	Public Function AddComponent(ByVal newComponent As StructureComponent) As StructureComponent

		newComponent = newComponent.Clone()

		newComponent.Parent = Me
		newComponent.PositionType = PositionType

		m_StructureList.Add(newComponent)
		Changed = True

		Return newComponent
	End Function

	Public Sub Insert(ByVal index As Integer, ByVal obj As StructureElement)

		' Unlike the element overloads of AddPosition and AddComponent, the element itself is
		' inserted, not a copy.
		obj.Parent = Me

		m_StructureList.Insert(index, obj)
		Changed = True

	End Sub

	Public NotOverridable Overrides Function GetXML() As String
		Dim xml As String = "<" + StructureComponent.ComponentTag + ">"

		' SecurityElement.Escape turns <, >, &, quotes and apostrophes into entities so the text
		' fits inside the double-quoted attribute.
		xml += "<Text value=""" & System.Security.SecurityElement.Escape(Text) & """ />"
		xml += "<Comment value=""" & System.Security.SecurityElement.Escape(m_Comment) & """ />"
		xml += GetXMLValues()

		For x As Integer = 0 To m_StructureList.Count - 1
			xml += m_StructureList(x).GetXML()
		Next

		xml = xml + "</" + StructureComponent.ComponentTag + ">"

		Return xml
	End Function

	Public NotOverridable Overrides Sub Load(ByVal xmlNode As XmlNode)
		Dim compositelement As StructureComponent
		Dim newPosition As StructurePosition
		Dim name As String

		Text = DataElement.GetAttributes(xmlNode.SelectSingleNode("Text"), "value", "")
		' Comment bypasses its property, so loading it doesn't set Changed, while Text goes
		' through its setter.
		m_Comment = DataElement.GetAttributes(xmlNode.SelectSingleNode("Comment"), "value", "")

		SetXMLValues(xmlNode)

		' Children are appended after any existing ones. Nodes other than the two tags, such as
		' Text and Comment, are skipped.
		For count As Integer = 0 To xmlNode.ChildNodes.Count - 1
			name = xmlNode.ChildNodes(count).Name
			If name = StructureComponent.ComponentTag Then
				compositelement = AddComponent()
				compositelement.Load(xmlNode.ChildNodes(count))
			ElseIf name = StructurePosition.PositionTag Then
				newPosition = AddPosition()
				newPosition.Load(xmlNode.ChildNodes(count))
			End If
		Next

	End Sub

#End Region

#End Region

End Class
