' Abstract base for positions that writes each one as an element named by the shared PositionTag,
' containing the escaped Text as a value attribute followed by the subclass's GetXMLValues output.
' Load reads Text back and then calls SetXMLValues, the mirror of that order. Both are
' NotOverridable, so subclasses supply only the values part.
Imports System
Imports System.Xml
Imports System.Windows.Forms
''' <summary>
''' 	Basisobjekt für Positionen in Räumen und Fenster.
''' </summary>
<Serializable()> _
Public MustInherit Class StructurePosition
	Inherits StructureElement

#Region "Properties"
	Overridable ReadOnly Property Status() As PositionStatus
		Get
			Return PositionStatus.OK
		End Get
	End Property
	Public Shared PositionTag As String = Application.ProductName & "_CALCULATION"
	Public Shared m_DefaulText As String = String.Empty
	Shared Property DefaulText() As String
		Get
			' An empty stored text falls back to the NewPosition resource message, so assigning an
			' empty string restores the default.
			If m_DefaulText.Length = 0 Then
				Return My.Resources.Messages.NewPosition
			Else
				Return m_DefaulText
			End If
		End Get
		Set(ByVal Value As String)
			m_DefaulText = Value
		End Set
	End Property
#End Region
	NotOverridable Overloads Overrides Function GetXML() As String
		Dim strOutput As String = "<" & PositionTag & ">"
		strOutput = strOutput & "<Text value=" & controlChars.Quote & System.Security.SecurityElement.Escape(Text) & controlChars.Quote & " />"
		strOutput = strOutput & GetXMLValues()
		strOutput = strOutput & "</" & PositionTag & ">"
		Return strOutput
	End Function

	NotOverridable Overloads Overrides Sub Load(ByVal xmlNode As XmlNode)
		Me.Text = DataElement.GetAttributes(xmlNode.SelectSingleNode("Text"), "value", "")
		SetXMLValues(xmlNode)
	End Sub
End Class
