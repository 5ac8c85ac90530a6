''' <summary>
''' Holds the project header: creator firm on two lines, editor, phone number, project name on two
''' lines, place, component, project number and description, plus a project file name. The setters
''' assign fields directly without going through prop, so writing a property here raises no
''' ValueChanged by itself. LoadXML and GetXML round-trip the ten header fields under a
''' BasicProjectData element. CloneTo and DataEquals cover the same ten fields, and ProjectFileName
''' takes part in none of them.
''' </summary>
<Serializable()> Public Class cBasicProjectData2

    Public Event ValueChanged(ByVal sender As Object)

    Private _ProjectFileName As String = ""
    Private _Ersteller_Firma As String() = {"", ""}
    Private _Ersteller_Bearbeiter As String = ""
    Private _Ersteller_TelNummer As String = ""

    ''' <summary>
    ''' Uses the same two-line layout and length precondition as _Ersteller_Firma.
    ''' </summary>
    Private _Projekt_Projektname As String() = {"", ""}

    Private _Projekt_Ort As String = ""
    Private _Projekt_Bauteil As String = ""
    Private _Projekt_Projektnummer As String = ""

    Private _Beschreibung As String = ""

    Protected WithEvents prop As New meldeFen.cProperty

    Public Property ProjectFileName() As String
        Get
            Return _ProjectFileName
        End Get
        Set(ByVal value As String)
            ' Assigns only when the value differs, and no event is raised either way.
            If value <> _ProjectFileName Then _ProjectFileName = value
        End Set
    End Property

    Public Property Ersteller_Firma() As String()
        Get
            ' Returns the stored array itself, so writing into its elements changes this object
            ' directly; the setter likewise keeps the caller's array without copying it.
            Return _Ersteller_Firma
        End Get
        Set(ByVal value As String())
            _Ersteller_Firma = value
        End Set
    End Property

    Public Property Ersteller_Bearbeiter() As String
        Get
            Return _Ersteller_Bearbeiter
        End Get
        Set(ByVal value As String)
            _Ersteller_Bearbeiter = value
        End Set
    End Property

    Public Property Ersteller_TelNummer() As String
        Get
            Return _Ersteller_TelNummer
        End Get
        Set(ByVal value As String)
            _Ersteller_TelNummer = value
        End Set
    End Property

    Public Property Projekt_Projektname() As String()
        Get
            Return _Projekt_Projektname
        End Get
        Set(ByVal value As String())
            _Projekt_Projektname = value
        End Set
    End Property

    Public Property Projekt_Ort() As String
        Get
            Return _Projekt_Ort
        End Get
        Set(ByVal value As String)
            _Projekt_Ort = value
        End Set
    End Property

    Public Property Projekt_Bauteil() As String
        Get
            Return _Projekt_Bauteil
        End Get
        Set(ByVal value As String)
            _Projekt_Bauteil = value
        End Set
    End Property

    Public Property Projekt_Projektnummer() As String
        Get
            Return _Projekt_Projektnummer
        End Get
        Set(ByVal value As String)
            _Projekt_Projektnummer = value
        End Set
    End Property

    Public Property Beschreibung() As String
        Get
            Return _Beschreibung
        End Get
        Set(ByVal value As String)
            _Beschreibung = value
        End Set
    End Property

    Protected Sub Property_ValueChanged(sender As Object) Handles prop.ValueChanged
        ' ValueChanged auslösen
        RaiseEvent ValueChanged(sender)
    End Sub

    ''' <summary>
    ''' Fields are written directly, bypassing the setters, and missing nodes give empty strings.
    ''' The shared decimal-separator flag is off during the reads and restored to True at the end.
    ''' ProjectFileName is not read.
    ''' </summary>
    Public Sub LoadXML(ByVal node As System.Xml.XmlNode)

        meldeFen.cXMLWorks.ConvertDecimalSeparator = False

        ' Array elements are overwritten in place, so an array obtained earlier from
        ' Ersteller_Firma sees the loaded values.
        _Ersteller_Firma(0) = meldeFen.cXMLWorks.GetValue(node.SelectSingleNode("Ersteller_Firma1"), "")
        _Ersteller_Firma(1) = meldeFen.cXMLWorks.GetValue(node.SelectSingleNode("Ersteller_Firma2"), "")
        _Ersteller_Bearbeiter = meldeFen.cXMLWorks.GetValue(node.SelectSingleNode("Ersteller_Bearbeiter"), "")
        _Ersteller_TelNummer = meldeFen.cXMLWorks.GetValue(node.SelectSingleNode("Ersteller_TelNummer"), "")

        _Projekt_Projektname(0) = meldeFen.cXMLWorks.GetValue(node.SelectSingleNode("Projekt_Projektname1"), "")
        _Projekt_Projektname(1) = meldeFen.cXMLWorks.GetValue(node.SelectSingleNode("Projekt_Projektname2"), "")
        _Projekt_Ort = meldeFen.cXMLWorks.GetValue(node.SelectSingleNode("Projekt_Ort"), "")
        _Projekt_Bauteil = meldeFen.cXMLWorks.GetValue(node.SelectSingleNode("Projekt_Bauteil"), "")
        _Projekt_Projektnummer = meldeFen.cXMLWorks.GetValue(node.SelectSingleNode("Projekt_Projektnummer"), "")

        _Beschreibung = meldeFen.cXMLWorks.GetValue(node.SelectSingleNode("Beschreibung"), "")

        ' Falsches Dezimaltrennzeichen entfernen
        meldeFen.cXMLWorks.ConvertDecimalSeparator = True

    End Sub

    Public Function GetXML() As String
        Dim result As String = ""

        result += "<BasicProjectData>"
        ' Each array element gets its own numbered tag, matching the names LoadXML reads back.
        result += "<Ersteller_Firma1 value='" & _Ersteller_Firma(0).EscapeXMLChars & "'/>"
        result += "<Ersteller_Firma2 value='" & _Ersteller_Firma(1).EscapeXMLChars & "'/>"
        result += "<Ersteller_Bearbeiter value='" & _Ersteller_Bearbeiter.EscapeXMLChars & "'/>"
        result += "<Ersteller_TelNummer value='" & _Ersteller_TelNummer.EscapeXMLChars & "'/>"

        result += "<Projekt_Projektname1 value='" & _Projekt_Projektname(0).EscapeXMLChars & "'/>"
        result += "<Projekt_Projektname2 value='" & _Projekt_Projektname(1).EscapeXMLChars & "'/>"
        result += "<Projekt_Ort value='" & _Projekt_Ort.EscapeXMLChars & "'/>"
        result += "<Projekt_Bauteil value='" & _Projekt_Bauteil.EscapeXMLChars & "'/>"
        result += "<Projekt_Projektnummer value='" & _Projekt_Projektnummer.EscapeXMLChars & "'/>"

        result += "<Beschreibung value='" & _Beschreibung.EscapeXMLChars & "'/>"

        result += "</BasicProjectData>"
        Return result
    End Function

    Public Function Clone() As cBasicProjectData2
        Dim result As New cBasicProjectData2
        Me.CloneTo(result)
        Return result
    End Function

    ''' <summary>
    ''' Copies element by element into the target's existing arrays rather than sharing this
    ''' object's arrays, so later edits to one do not show in the other. ProjectFileName on the
    ''' target is left unchanged.
    ''' </summary>
    Public Sub CloneTo(ByRef CloneObj As cBasicProjectData2)
        With CloneObj

            ._Ersteller_Firma(0) = _Ersteller_Firma(0)
            ._Ersteller_Firma(1) = _Ersteller_Firma(1)
            ._Ersteller_Bearbeiter = _Ersteller_Bearbeiter
            ._Ersteller_TelNummer = _Ersteller_TelNummer

            ._Projekt_Projektname(0) = _Projekt_Projektname(0)
            ._Projekt_Projektname(1) = _Projekt_Projektname(1)
            ._Projekt_Ort = _Projekt_Ort
            ._Projekt_Bauteil = _Projekt_Bauteil
            ._Projekt_Projektnummer = _Projekt_Projektnummer

            ._Beschreibung = _Beschreibung
        End With
    End Sub

    ''' <summary>
    ''' Compares the same ten fields as CloneTo, with array entries checked pairwise.
    ''' ProjectFileName is ignored, and VB string &lt;&gt; treats Nothing and "" as equal.
    ''' </summary>
    Public Function DataEquals(ByVal data As cBasicProjectData2) As Boolean
        If data Is Nothing Then Return False
        With data
            If _Ersteller_Firma(0) <> ._Ersteller_Firma(0) Then Return False
            If _Ersteller_Firma(1) <> ._Ersteller_Firma(1) Then Return False
            If _Ersteller_Bearbeiter <> ._Ersteller_Bearbeiter Then Return False
            If _Ersteller_TelNummer <> ._Ersteller_TelNummer Then Return False

            If _Projekt_Projektname(0) <> ._Projekt_Projektname(0) Then Return False
            If _Projekt_Projektname(1) <> ._Projekt_Projektname(1) Then Return False
            If _Projekt_Ort <> ._Projekt_Ort Then Return False
            If _Projekt_Bauteil <> ._Projekt_Bauteil Then Return False
            If _Projekt_Projektnummer <> ._Projekt_Projektnummer Then Return False

            If _Beschreibung <> ._Beschreibung Then Return False
        End With
        Return True
    End Function

End Class
