' Holds project contact data as three BP strings, two Adr strings and PrNr, and raises
' ProjectChanged from a setter only when the value actually differs. GetXMLValues writes them as a
' Project element with BP_i, Adr_i and PrNr children, each carrying an escaped value attribute.
' SetXMLValues clears the fields and reads the same names back. The constructor sizes the arrays
' before calling Clear, which depends on them.
Imports System

''' <summary>
''' Diese Klasse erlaubt Zugriff auf das Lieferanten und Bestellernamen, den Auftraggeber und die Projektbestellnummer eines Projekts.
''' </summary>
<Serializable()> Public Class StructureProject
	Inherits DataElement
	Implements IStructureProject

	Private m_BP() As String
	Private m_Adr() As String
	Private m_PrNr As String

	''' <summary>
	''' Bestellername oder Auftraggeber des Projekts.
	''' </summary>
	''' <value>String[0..2]</value>
	''' <returns>
	''' <para>Wert 0 = Bestellername</para>
	''' <para>Wert 1 = Bestell-Fax oder Telefon</para>
	''' <para>Wert 2 = Bestell-EMail, Kontoname...</para>
	''' </returns>
	Public Property BP(ByVal Index As Byte) As String Implements IStructureProject.BP
		Get
			' Index is a Byte, so it is never negative. An index above the upper bound (2 here)
			' returns this literal text instead of throwing.
			If (Index > m_BP.GetUpperBound(0)) Then Return "Error: Index > UpperBound"
			Return m_BP(Index)
		End Get
		Set(ByVal Value As String)
			' VB string comparison treats Nothing and an empty string as equal, so replacing one
			' with the other raises no event.
			If m_BP(Index) <> Value Then
				m_BP(Index) = Value
				OnProjectChanged()
			End If
		End Set
	End Property
	''' <summary>
	''' Anschrift, Telefonnummer oder Firmenname des Bestellers.
	''' </summary>
	''' <value>String[0..1]</value>
	''' <returns>
	''' <para>Wert 0 = Anschrift</para>
	''' <para>Wert 1 = Telefonnummer oder Firmenname</para>
	''' </returns>
	Public Property Adr(ByVal Index As Byte) As String Implements IStructureProject.Adr
		Get
			If (Index > m_Adr.GetUpperBound(0)) Then Return "Error: Index > UpperBound"
			Return m_Adr(Index)
		End Get
		Set(ByVal Value As String)
			If m_Adr(Index) <> Value Then
				m_Adr(Index) = Value
				OnProjectChanged()
			End If
		End Set
	End Property
	''' <summary>
	''' Auftragsnummer.
	''' </summary>
	''' <value>String</value>
	Public Property PrNr() As String Implements IStructureProject.PrNr
		Get
			Return m_PrNr
		End Get
		Set(ByVal Value As String)
			If m_PrNr <> Value Then
				m_PrNr = Value
				OnProjectChanged()
			End If
		End Set
	End Property

	Public Delegate Sub ProjectChangedHandler(ByVal sender As Object, ByVal e As EventArgs)
	Public Event ProjectChanged As ProjectChangedHandler
	''' <summary>
	''' Clear and SetXMLValues assign the fields directly, so clearing or loading never raises
	''' ProjectChanged.
	''' </summary>
	Protected Sub OnProjectChanged()
		RaiseEvent ProjectChanged(Me, EventArgs.Empty)
	End Sub
	''' <summary>
	'''     Initialisiert leeres Objekt
	''' </summary>
	Public Sub New()
		MyBase.New()
		' ReDim with upper bound 2 gives the three slots 0..2, and bound 1 gives two slots. Clear
		' then replaces their initial Nothing values with empty strings.
		ReDim Me.m_BP(2)
		ReDim m_Adr(1)
		Me.Clear()
	End Sub
	Public Sub Clear()
		For i As Integer = 0 To m_BP.GetUpperBound(0)
			m_BP(i) = String.Empty
		Next
		For i As Integer = 0 To m_Adr.GetUpperBound(0)
			m_Adr(i) = String.Empty
		Next
		m_PrNr = String.Empty
	End Sub
	Public Overloads Overrides Sub SetXMLValues(ByVal xmlNode As System.Xml.XmlNode)
		Clear()
		' The node passed in must be the Project element itself, since the children are selected
		' relative to it. Each of BP_0..BP_2, Adr_0, Adr_1 and PrNr must exist with a value
		' attribute; otherwise SelectSingleNode returns Nothing and the access throws.
		If xmlNode IsNot Nothing Then
			For i As Integer = 0 To m_BP.GetUpperBound(0)
				m_BP(i) = xmlNode.SelectSingleNode("BP_" & i.ToString).Attributes("value").Value
			Next
			For i As Integer = 0 To m_Adr.GetUpperBound(0)
				m_Adr(i) = xmlNode.SelectSingleNode("Adr_" & i.ToString).Attributes("value").Value
			Next
			m_PrNr = xmlNode.SelectSingleNode("PrNr").Attributes("value").Value
		End If
	End Sub
	Public Overloads Overrides Function GetXMLValues() As String
		Dim strOutput As String = "<Project>"
		For i As Integer = 0 To m_BP.GetUpperBound(0)
			' For example, m_BP(0) = "A&B" is written as <BP_0 value="A&amp;B" />.
			strOutput &= "<BP_" & i.ToString & " value=" & controlChars.Quote & System.Security.SecurityElement.Escape(m_BP(i).ToString) & controlChars.Quote & " />"
		Next
		For i As Integer = 0 To m_Adr.GetUpperBound(0)
			strOutput &= "<Adr_" & i.ToString & " value=" & controlChars.Quote & System.Security.SecurityElement.Escape(m_Adr(i).ToString) & controlChars.Quote & " />"
		Next
		strOutput &= "<PrNr value=" & controlChars.Quote & System.Security.SecurityElement.Escape(m_PrNr.ToString) & controlChars.Quote & " />"
		strOutput &= "</Project>"
		Return strOutput
	End Function
End Class
