' Base for the program's data nodes. It holds a text value, one change flag shared by every
' element, a text-change notifier, hooks that subclasses override to write and read their own XML,
' and a deep copy made by binary serialization. Load and GetXML pass straight to SetXMLValues and
' GetXMLValues, so a subclass that overrides only that pair still takes part in saving and
' loading.
#Region "Imports"


Imports System.IO
Imports System.Runtime.Serialization.Formatters
Imports System.Runtime.Serialization.Formatters.Binary
Imports System
Imports System.Xml
Imports System.ComponentModel


#End Region

<Serializable()> _
   Public MustInherit Class DataElement

       Private m_Text As String = String.Empty
       ''' <summary>
       ''' Shared, so one flag covers all elements at once. Any real text edit sets it, and nothing
       ''' in this class clears it.
       ''' </summary>
       Private Shared m_Changed As Boolean = False

       Public Sub New()
       End Sub

       Public Shared Property Changed() As Boolean
           Get
               Return m_Changed
           End Get
           Set(ByVal Value As Boolean)
               m_Changed = Value
           End Set
       End Property

       Public Property Text() As String
           Get
               Return m_Text
           End Get
           Set(ByVal newValue As String)
               ' Assigning the same text leaves the flag alone and raises no event.
               If Not m_Text = newValue Then
                   m_Text = newValue
                   Changed = True
                   OnTextChanged()
               End If
           End Set
       End Property

       ''' <summary>
       ''' Reads and writes the same field as Text, but a write neither sets Changed nor raises the
       ''' text event.
       ''' </summary>
       Public Property Position() As String
           Get
               Return m_Text
           End Get
           Set(ByVal newValue As String)
               m_Text = newValue
           End Set
       End Property

       Public ReadOnly Property TextEvent() As TextEvents
           Get
               Return m_TextEvents
           End Get
       End Property

       Protected Sub OnTextChanged()
           m_TextEvents.RaiseEventTextChanged()
       End Sub

	Public Overridable Function GetXML() As String
		Return GetXMLValues()
	End Function

       Public Overridable Function GetXMLValues() As String
           Return "<DataElement/>"
       End Function

       Public Overridable Sub Load(ByVal xmlNode As XmlNode)
           SetXMLValues(xmlNode)
       End Sub

       Public Overridable Sub SetXMLValues(ByVal xmlNode As XmlNode)
       End Sub

       ''' <summary>
       ''' Returns the attribute's string, or DefaultValue when the node is Nothing or lacks the
       ''' attribute. For example, "value" on &lt;Text value="A"/&gt; gives "A".
       ''' </summary>
       Public Shared Function GetAttributes(ByVal Node As XmlNode, ByVal Attribute As String, ByVal DefaultValue As Object) As Object
           If Node Is Nothing Then Return DefaultValue
           If Node.Attributes(Attribute) IsNot Nothing Then
               Return Node.Attributes(Attribute).Value
           Else
               Return DefaultValue
           End If
       End Function

       Protected m_TextEvents As New TextEvents()

       Public Function Clone() As StructureElement

           Dim ms As MemoryStream = New MemoryStream()
           Dim bf2 As BinaryFormatter = New BinaryFormatter()
           Dim element As StructureElement

           ' Writing Me and reading it back from the start of the stream gives a deep copy, so
           ' everything reachable from Me, the notifier included, must be serializable.
           bf2.Serialize(ms, Me)
           ms.Seek(0, SeekOrigin.Begin)

           element = bf2.Deserialize(ms)

           ms.Close()

           Return element
       End Function

   End Class
