' Holds one open document: a project header, a root component whose list is the top-level
' calculation list, the current selection, the component that new elements go to, and a clipboard
' copy. The constructor finds the project, component and position types by reflection. Load and
' Save move the tree to and from an XML file, with registered or overridden converters applied on
' the way in. Selection changes, additions, replacements and loads are reported through events,
' each sent only while AllowingSendEvents is true, and ActivateForm wires one data form at a time
' to the selection events.
#Region "Imports"

Imports System.Globalization
Imports System.Windows.Forms
Imports System.IO
Imports System.ComponentModel
Imports System.Xml

#End Region

<Serializable()> _
Public MustInherit Class StructureData

#Region "Enums"

	Public Enum Handling
		AcceptPosition = 0
		CreatePosition = 1
	End Enum

#End Region

#Region "Events"

	Public Delegate Sub SelectedElementChangedHandler(ByVal sender As Object, ByVal e As EventArgs)

	Public Event SelectedElementChanged As SelectedElementChangedHandler
	Public Event SelectedElementTypeChanged As SelectedElementChangedHandler
	Public Event SelectedElementChanging As SelectedElementChangedHandler

	Public Event Updating(ByVal sender As Object, ByVal e As EventArgs)

	Public Event PositionHandlingChanged(ByVal sender As Object, ByVal e As System.EventArgs)
       Public Event AddNewElement(ByVal sender As Object, ByVal e As AddNewStructureElementEventArgs)
	Public Event ElementReplaced(ByVal sender As Object, ByVal e As ElementReplacedEventArgs)

       ''' <summary>
       ''' When set, its result is appended inside DOCUMENT, after CALCULATION_LIST, on save.
       ''' </summary>
       Public Delegate Function AppendXMLStringDelegate() As String

       Private _AppendXMLString As AppendXMLStringDelegate = Nothing

       Public Property AppendXMLString() As AppendXMLStringDelegate
           Get
               Return _AppendXMLString
           End Get
           Set(ByVal value As AppendXMLStringDelegate)
               _AppendXMLString = value
           End Set
       End Property

#End Region

#Region "Members"

#Region "Private variables"

	Private _Project As StructureProject = Nothing

	Private _RootComponent As StructureComponent = Nothing
	Private _SelectedElement As DataElement = Nothing

	Private _CurrentComponent As StructureComponent = Nothing

	Private _FileName As String = String.Empty
       Private _Error As Integer

       Private _CopyElement As StructureElement = Nothing
       ''' <summary>
       ''' Looked up with the file extension upper-cased and without its dot, so keys must be
       ''' written that way; for example, plan.sv is looked up as SV.
       ''' </summary>
       Private _FileConverterList As Dictionary(Of String, IFileXMLConverter) = New Dictionary(Of String, IFileXMLConverter)()

       Private _DefaultFileExtension As String = String.Empty
       Private _PositionHandling As Handling = Handling.AcceptPosition

	''' <summary>
	''' The one form currently hooked to the selection events; ActivateForm casts it to Form.
	''' </summary>
	Private _CurrentDataForm As IDataSelectedElementHandling = Nothing
	''' <summary>
	''' When false, every On... method here drops its event, while the state changes still happen.
	''' </summary>
	Private _AllowingSendEvents As Boolean = True

#End Region

#End Region

#Region "Properties"

	Public Property AllowingSendEvents() As Boolean
		Get
			Return _AllowingSendEvents
		End Get
		Set(ByVal value As Boolean)
			_AllowingSendEvents = value
		End Set
	End Property

	Public Property PositionHandling() As Handling
		Get
			Return _PositionHandling
		End Get
		Set(ByVal value As Handling)
			' Only a real change notifies, first with PositionHandlingChanged and then with
			' SelectedElementChanged for the unchanged selection.
			If Not _PositionHandling = value Then
				_PositionHandling = value
				OnPositionHandlingChanged()
				OnSelectedElementChanged()
			End If
		End Set
	End Property

	<TypeConverter(GetType(ExpandableObjectConverter))> _
	Public Property Project() As StructureProject
		Get
			Return _Project
		End Get
		Set(ByVal value As StructureProject)
			_Project = value
		End Set
	End Property

	<TypeConverter(GetType(ExpandableObjectConverter))> _
	Public ReadOnly Property RootComponent() As StructureComponent
		Get
			Return _RootComponent
		End Get
	End Property

	<TypeConverter(GetType(ExpandableObjectConverter))> _
	Public Property SelectedElement() As DataElement
		Get
			Return _SelectedElement
		End Get
		Set(ByVal newSelectedElement As DataElement)
			If Not _SelectedElement Is newSelectedElement Then
				Dim previousElement As DataElement

				previousElement = _SelectedElement
                   ' Changing goes out while the old element is still selected, so handlers can
                   ' still read it.
                   OnSelectedElementChanging()

                   _SelectedElement = newSelectedElement

                   ' A component becomes the current component itself, a position makes its parent
                   ' current, and no selection falls back to the root. Any other element type
                   ' leaves the current component as it was.
                   If _SelectedElement Is Nothing Then
                       _CurrentComponent = _RootComponent
                   ElseIf TypeOf _SelectedElement Is StructureComponent Then
                       _CurrentComponent = _SelectedElement
                   ElseIf TypeOf _SelectedElement Is StructurePosition Then
                       _CurrentComponent = CType(_SelectedElement, StructurePosition).Parent
                   End If

				' The type event fires when either side is Nothing or the runtime types differ;
				' moving between two positions of the same class skips it.
				If newSelectedElement Is Nothing Or previousElement Is Nothing Then
					OnSelectedElementTypeChanged()
				ElseIf Not _SelectedElement.GetType Is previousElement.GetType Then
					OnSelectedElementTypeChanged()
				End If

				OnSelectedElementChanged()
			End If
		End Set
	End Property

	''' <summary>
	''' Reads and writes the flag shared by every DataElement, not a per-document value.
	''' </summary>
	Public Property Changed() As Boolean
		Get
			Return DataElement.Changed
		End Get
		Set(ByVal Value As Boolean)
			DataElement.Changed = Value
		End Set
	End Property

	Public Property FileName() As String
		Get
			Return _FileName
		End Get
		Set(ByVal newFileName As String)
			_FileName = newFileName
		End Set
	End Property

	Public ReadOnly Property CurrentComponent() As StructureComponent
		Get
			Return _CurrentComponent
		End Get
	End Property

	Public ReadOnly Property ErrorId() As Integer
		Get
			Return _Error
		End Get
	End Property

	Public ReadOnly Property CopyElement() As StructureElement
		Get
			Return _CopyElement
		End Get
	End Property

       Public ReadOnly Property FileConverterList() As Dictionary(Of String, IFileXMLConverter)
           Get
               Return _FileConverterList
           End Get
       End Property

       Public Property DefaultFileExtension() As String
           Get
               Return _DefaultFileExtension
           End Get
           Set(ByVal Value As String)
               _DefaultFileExtension = Value
           End Set
       End Property

#End Region

#Region "Contructors"

	Public Sub New()
	End Sub

       Public Sub New(ByVal ass As Reflection.Assembly, ByVal myNameSpace As String)
           Dim positionType As System.Type = Nothing

           ' Scans the types whose full name starts with myNameSpace, or all types when it is
           ' Nothing or empty. A later match in GetTypes order overwrites an earlier one, so with
           ' several project, component or position types the last one found is used, and base
           ' types in the scanned set also count as matches.
           For Each t As System.Type In ass.GetTypes

               If (myNameSpace = Nothing OrElse t.FullName.StartsWith(myNameSpace)) _
				  And GetType(StructureProject).IsAssignableFrom(t) Then
                   _Project = Activator.CreateInstance(t)
               End If
               If (myNameSpace = Nothing OrElse t.FullName.StartsWith(myNameSpace)) _
				  And GetType(StructureComponent).IsAssignableFrom(t) Then
                   _RootComponent = Activator.CreateInstance(t)
               End If
               If (myNameSpace = Nothing OrElse t.FullName.StartsWith(myNameSpace)) _
				  And GetType(StructurePosition).IsAssignableFrom(t) Then
                   positionType = t
               End If

           Next

           ' Missing types fall back to the base project and component. The position type may stay
           ' Nothing, and then AddPosition without a template returns Nothing.
           If _Project Is Nothing Then
               _Project = New StructureProject()
           End If

           If _RootComponent Is Nothing Then
               _RootComponent = New StructureComponent()
           End If

           _RootComponent.PositionType = positionType

           _CurrentComponent = _RootComponent

       End Sub

#End Region

#Region "Protected Methods"

	Protected Sub OnSelectedElementChanging()
		If _AllowingSendEvents Then
			RaiseEvent SelectedElementChanging(Me, EventArgs.Empty)
		End If
	End Sub

	Protected Sub OnSelectedElementTypeChanged()
		If _AllowingSendEvents Then
			RaiseEvent SelectedElementTypeChanged(Me, EventArgs.Empty)
		End If
	End Sub

	Protected Sub OnSelectedElementChanged()
		If _AllowingSendEvents Then
			RaiseEvent SelectedElementChanged(Me, EventArgs.Empty)
		End If
	End Sub

	Protected Sub OnUpdating()
		If _AllowingSendEvents Then
			RaiseEvent Updating(Me, EventArgs.Empty)
		End If
	End Sub

	Protected Sub OnPositionHandlingChanged()
		If _AllowingSendEvents Then
			RaiseEvent PositionHandlingChanged(Me, EventArgs.Empty)
		End If
	End Sub

#End Region

#Region "Public Methods"

	''' <summary>
	''' Drops the position template, deselects (raising the selection events), empties the top-level
	''' list, clears the shared flag, and then reports Updating.
	''' </summary>
	Public Sub Clear()
		StructureComponent.SpecificationForNewPosition = Nothing
		SelectedElement = Nothing
		_RootComponent.List.Clear()
		DataElement.Changed = False
		SetCurrentComponentToRoot()
		OnUpdating()
	End Sub

	Public Sub SetCurrentComponentToRoot()
		_CurrentComponent = _RootComponent
	End Sub

	''' <summary>
	''' Refresh and Restore each send one half of the pair that SelectedElement sends, without
	''' moving the selection.
	''' </summary>
	Public Sub Refresh()
		OnSelectedElementChanging()
	End Sub

	Public Sub Restore()
		OnSelectedElementChanged()
       End Sub

#Region "Save/Load"

       Private Function GetXML() As String
           ' Attribute values are written with single quotes, and every apostrophe in the finished
           ' string becomes a double quote. Text escaped with SecurityElement.Escape carries
           ' &apos; instead, so it is not affected.
           Dim xml As String = "<?xml version='1.0' encoding='ISO-8859-1'?><DOCUMENT >"
           xml += "<HEADER>"
           ' Application.ProductName becomes an attribute name, so it has to be a valid XML name
           ' for the parse in Save to succeed.
           xml += "<Version " & Application.ProductName & "='" & Application.ProductVersion & "'/>"
           xml += _Project.GetXML()
           xml += "</HEADER>"
           If _RootComponent.List.Count = 0 Then
               xml += "<CALCULATION_LIST></CALCULATION_LIST>"
           Else
               xml += "<CALCULATION_LIST>"
               For x As Integer = 0 To _RootComponent.List.Count - 1
                   xml += _RootComponent.List.Item(x).GetXML()
               Next
               xml += "</CALCULATION_LIST>"
           End If
           If _AppendXMLString IsNot Nothing Then
               xml += _AppendXMLString.Invoke()
           End If

           xml += "</DOCUMENT>"
           Return xml.Replace("'", Convert.ToChar(34).ToString)
       End Function

       Public Sub Load()
           Load(_FileName)
       End Sub

	Public Sub Load(ByVal fileName As String)
		Dim xmlDoc As New XmlDocument()
		Dim xmlNode As XmlNode
		Dim nfi As NumberFormatInfo
           Dim ci As CultureInfo
           Dim oldCulture As CultureInfo

		_FileName = fileName
		_Error = 0

		' Loading switches to a copy of the current culture whose number format is a fresh
		' NumberFormatInfo, which has invariant settings such as the '.' decimal point. Numbers in
		' the file therefore parse the same whatever the user's culture.
		ci = CType(Application.CurrentCulture.Clone, CultureInfo)
           oldCulture = Application.CurrentCulture

		nfi = New NumberFormatInfo
		nfi.CurrencyDecimalSeparator = "."

		ci.NumberFormat = nfi

		Application.CurrentCulture = ci

		Try
			' Clearing first means the previous document is gone even if the load then fails.
			Me.Clear()

               LoadXMLFile(xmlDoc)

			' An empty parsed document loads nothing and leaves the cleared state.
			If Not xmlDoc.OuterXml = "" Then

                   'Load Header 

                   xmlNode = xmlDoc.DocumentElement.SelectSingleNode("HEADER")

                   'Project
                   xmlNode = xmlNode.SelectSingleNode("Project")
                   _Project.Load(xmlNode)

                   'Calculation List
                   xmlNode = xmlDoc.DocumentElement.SelectSingleNode("CALCULATION_LIST")
                   ' HEADER and Project are found by name under the document element. The list
                   ' node goes to the root component's Load, which appends each child it
                   ' recognises.
                   _RootComponent.Load(xmlNode)
				Application.CurrentCulture = oldCulture
				SetCurrentComponentToRoot()

				If _RootComponent.List.Count > 0 Then
					SelectedElement = _RootComponent.List(0)
				End If
                   ' Building the tree went through setters that set Changed, so the flag is reset
                   ' only after the whole load.
                   DataElement.Changed = False
			End If

		Catch ex As Exception
			Application.CurrentCulture = oldCulture
               MsgBox(ex.Message, MsgBoxStyle.Critical)
			' Any failure shows the message and sets the value to 100. Each load resets it
			' to 0 first.
			_Error = 100
		End Try

		' Updating goes out after success and failure alike.
		OnUpdating()
       End Sub

       ''' <summary>
       ''' Hook for choosing a converter from the parsed content. The base returns Nothing, so
       ''' nothing is converted.
       ''' </summary>
       Public Overridable Function GetFileConverter(ByVal xmlDoc As XmlDocument) As IFileXMLConverter
           Return Nothing
       End Function

       ''' <summary>
       ''' After a plain XML load, a converter picked from the content replaces the document with
       ''' its output when its own Load of the file succeeds; otherwise the XML stays as read.
       ''' </summary>
       Private Sub CheckFileConverter(ByVal xmlDoc As XmlDocument)
           Dim fileConverter As IFileXMLConverter = GetFileConverter(xmlDoc)

           If fileConverter IsNot Nothing Then
               If fileConverter.Load(_FileName) Then
                   xmlDoc.LoadXml(fileConverter.OuterXml)
               End If
           End If
       End Sub

       ''' <summary>
       ''' A file with the default extension is parsed as XML first, then content-checked. It falls
       ''' back to its registered converter only when parsing throws, and the original error is
       ''' rethrown if no converter is registered or it fails. Any other extension goes through its
       ''' converter and then the content check; if the converter fails or none is registered, the
       ''' file is parsed as plain XML without the check.
       ''' </summary>
       Private Sub LoadXMLFile(ByVal xmlDoc As XmlDocument)
           Dim fi As New FileInfo(_FileName)
           Dim extension As String = fi.Extension.Replace(".", "").ToUpper()
           Dim fileConverter As IFileXMLConverter
           If extension = _DefaultFileExtension.ToUpper Then
               Try
                   xmlDoc.Load(_FileName)
                   CheckFileConverter(xmlDoc)

               Catch ex As Exception
                   If _FileConverterList.ContainsKey(extension) Then
                       fileConverter = _FileConverterList(extension)
                       If fileConverter.Load(_FileName) Then
                           xmlDoc.LoadXml(fileConverter.OuterXml)
                       Else
                           Throw ex
                       End If
                   Else
                       Throw ex
                   End If
               End Try
           Else
               If _FileConverterList.ContainsKey(extension) Then
                   fileConverter = _FileConverterList(extension)
                   If fileConverter.Load(_FileName) Then
                       xmlDoc.LoadXml(fileConverter.OuterXml)
                       CheckFileConverter(xmlDoc)
                   Else
                       xmlDoc.Load(_FileName)
                   End If
               Else
                   xmlDoc.Load(_FileName)
               End If
           End If
       End Sub

	Public Sub Save()
		Save(_FileName)
	End Sub

	Public Sub Save(ByVal fileName As String)
           Me._FileName = fileName

           ' Raises SelectedElementChanging so its handlers run before the XML is built.
           Me.OnSelectedElementChanging()

           Dim ci, oldCulture As CultureInfo
           Dim nfi As NumberFormatInfo

           ' Same number-format switch as in Load, here undone in Finally whether or not the save
           ' succeeds.
           ci = CType(Application.CurrentCulture.Clone, CultureInfo)
           oldCulture = Application.CurrentCulture
           nfi = New NumberFormatInfo()
           nfi.CurrencyDecimalSeparator = "."
           ci.NumberFormat = nfi
           Application.CurrentCulture = ci

           Try
               Dim xmlDoc As New XmlDocument()

               ' Parsing the built string checks that it is well-formed before anything is written
               ' to the file.
               xmlDoc.LoadXml(Me.GetXML)

               xmlDoc.Save(_FileName)
               ' The shared flag is cleared only once the file is written. _FileName already holds
               ' the new name even if saving throws.
               DataElement.Changed = False
           Finally
               Application.CurrentCulture = oldCulture
           End Try
       End Sub

#End Region

#Region "Clipboard Operations"

	''' <summary>
	''' Takes the copy at this moment, so later edits to the selected element don't reach it. A
	''' selection that isn't a StructureElement keeps the previous copy.
	''' </summary>
	Public Sub CreateClone()
		If TypeOf _SelectedElement Is StructureElement Then
			_CopyElement = CType(_SelectedElement, StructureElement).Clone()
		End If
	End Sub

	Public Function AddCopyAtCurrentComponent() As StructureElement
		' Needs both a copy and a selected StructureElement. AddElement clones again, so one copy
		' can be pasted many times into the current component: the selected component itself, or
		' the parent of a selected position.
		If Not _CopyElement Is Nothing And TypeOf _SelectedElement Is StructureElement Then
			Return Me.AddElement(_CopyElement)
		End If

		Return Nothing
	End Function

	Public Function InsertCopyAtCurrentElement() As StructureElement
		Dim newIndex As Integer
		Dim newElement As StructureElement

		' Puts a fresh clone of the copy just before the selected element in its parent's list.
		' Returns Nothing when there is no copy or parent, or when the element isn't found there;
		' unlike AddElement, it raises no AddNewElement.
		If Not _CopyElement Is Nothing And TypeOf _SelectedElement Is StructureElement Then
			If Not CType(_SelectedElement, StructureElement).Parent Is Nothing Then
				newIndex = CType(_SelectedElement, StructureElement).Parent.List.IndexOf(_SelectedElement)

				If newIndex >= 0 Then
					newElement = _CopyElement.Clone()
					CType(_SelectedElement, StructureElement).Parent.Insert(newIndex, newElement)
					Return newElement
				End If
			End If
		End If

		Return Nothing
	End Function

	Public Sub DeleteCurrentElement()
		' Expects a selected StructureElement with a parent. The selection isn't changed, so it
		' still refers to the removed element.
		Dim structureComponent As StructureComponent = CType(_SelectedElement, StructureElement).Parent
		structureComponent.List.Remove(_SelectedElement)
		DataElement.Changed = True
	End Sub

#End Region

#Region "Search"

	''' <summary>
	''' Looks only at direct children of the current component and compares text exactly, case
	''' included; the first match wins. A missing current component is reset to the root.
	''' </summary>
	Public Function CurrentComponentContains(ByVal text As String) As StructureElement
		If _CurrentComponent Is Nothing Then
			_CurrentComponent = _RootComponent
		End If

		For x As Integer = 0 To _CurrentComponent.List.Count - 1
			If _CurrentComponent.List(x).Text.Equals(text) Then
				Return _CurrentComponent.List(x)
			End If
		Next

		Return Nothing
	End Function

#End Region

#Region "Replace"

	Public Sub ReplaceElement(ByVal oldElement As StructureElement, ByVal newElement As StructureElement)
		Dim index As Integer
		Dim list As StructureCollection = oldElement.Parent.List

		' The replacement is a clone placed at the old index before the old element is removed.
		' With [A, B, C] and B replaced by X, inserting at 1 gives [A, X', B, C], and the removal
		' leaves [A, X', C]. The event receives B and X'.
		index = oldElement.Parent.List.IndexOf(oldElement)

		newElement = newElement.Clone
		oldElement.Parent.Insert(index, newElement)
		oldElement.Parent.List.Remove(oldElement)
		OnElementReplaced(oldElement, newElement)
		oldElement = Nothing
	End Sub

#End Region

	''' <summary>
	''' Dispatches on the runtime type, adds a clone to the current component and reports that clone
	''' in AddNewElement. Any other type returns Nothing with no event.
	''' </summary>
	Public Function AddElement(ByVal element As StructureElement) As StructureElement
		Dim newElement As StructureElement = Nothing
           If TypeOf element Is StructurePosition Then
               newElement = _CurrentComponent.AddPosition(CType(element, StructurePosition))
               OnAddNewElement(newElement)
           ElseIf TypeOf element Is StructureComponent Then
			newElement = _CurrentComponent.AddComponent(CType(element, StructureComponent))
			OnAddNewElement(newElement)
		End If

		Return newElement
	End Function

	Protected Sub OnAddNewElement(ByVal element As StructureElement)
		If _AllowingSendEvents Then
			RaiseEvent AddNewElement(Me, New AddNewStructureElementEventArgs(element))
		End If
	End Sub

	Protected Sub OnElementReplaced(ByVal oldElement As StructureElement, ByVal newElement As StructureElement)
		If _AllowingSendEvents Then
			RaiseEvent ElementReplaced(Me, New ElementReplacedEventArgs(oldElement, newElement))
		End If
	End Sub

	''' <summary>
	''' Only one form is wired at a time: the previous form is unhooked and hidden before the new
	''' one is shown and hooked. Passing the active form does nothing, and Nothing just hides the
	''' current one; the casts require a Form.
	''' </summary>
	Public Sub ActivateForm(ByVal dataForm As IDataSelectedElementHandling)
		If Not _CurrentDataForm Is dataForm Then

			If Not _CurrentDataForm Is Nothing Then
				RemoveHandler Me.SelectedElementChanging, AddressOf _CurrentDataForm.DataSelectedElementChanging
				RemoveHandler Me.SelectedElementChanged, AddressOf _CurrentDataForm.DataSelectedElementChanged
				CType(_CurrentDataForm, Form).Hide()
				_CurrentDataForm = Nothing
			End If

			If Not dataForm Is Nothing Then
				_CurrentDataForm = dataForm
				CType(_CurrentDataForm, Form).Show()
				AddHandler Me.SelectedElementChanging, AddressOf _CurrentDataForm.DataSelectedElementChanging
				AddHandler Me.SelectedElementChanged, AddressOf _CurrentDataForm.DataSelectedElementChanged
			End If
		End If
	End Sub

#End Region

End Class

''' <summary>
''' Carries the element AddElement just attached, which is the clone rather than the argument.
''' </summary>
Public Class AddNewStructureElementEventArgs
	Inherits EventArgs

	Private _Element As StructureElement

	Public ReadOnly Property Element() As StructureElement
		Get
			Return _Element
		End Get
	End Property

	Public Sub New(ByVal element As StructureElement)
		_Element = element
	End Sub

End Class

''' <summary>
''' Carries the removed element and the clone that took its place.
''' </summary>
Public Class ElementReplacedEventArgs
	Inherits EventArgs

	Private _OldElement As StructureElement
	Private _NewElement As StructureElement

	Public ReadOnly Property OldElement() As StructureElement
		Get
			Return _OldElement
		End Get
	End Property

	Public ReadOnly Property NewElement() As StructureElement
		Get
			Return _NewElement
		End Get
	End Property

	Public Sub New(ByVal oldElement As StructureElement, ByVal newElement As StructureElement)
		_OldElement = oldElement
		_NewElement = newElement
	End Sub

End Class
