''' <summary>
''' Holds a position's name, count and description, and sends every property write through a
''' cProperty helper whose ValueChanged is re-raised as this class's own event. LoadXML fills the
''' fields from child nodes, and GetXML writes them back as value attributes under a
''' BasicPositionData element. Clone, CloneTo and DataEquals work on the raw fields, so copying or
''' comparing raises no ValueChanged.
''' </summary>
<Serializable()> Public Class cBasicPositionData

    Public Event ValueChanged(ByVal sender As Object)

    Private _Name As String = ""
    Private _Anzahl As Integer = 1
    Private _Beschreibung As String = ""

    ''' <summary>
    ''' Setters hand their backing field to SetProperty, so change notification comes from this
    ''' helper, and Property_ValueChanged forwards it with the same sender.
    ''' </summary>
    Protected WithEvents prop As New meldeFen.cProperty

    ''' <summary>
    ''' Name der Position
    ''' </summary>
    Public Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal value As String)
            prop.SetProperty(_Name, value)
        End Set
    End Property

    ''' <summary>
    ''' Anzahl der Positionen für Gruppierung
    ''' </summary>
    Public Property Anzahl() As Integer
        Get
            Return _Anzahl
        End Get
        Set(ByVal value As Integer)
            prop.SetProperty(_Anzahl, value)
        End Set
    End Property

    Public Property Beschreibung() As String
        Get
            Return _Beschreibung
        End Get
        Set(ByVal value As String)
            prop.SetProperty(_Beschreibung, value)
        End Set
    End Property

    Protected Sub Property_ValueChanged(sender As Object) Handles prop.ValueChanged
        ' ValueChanged auslösen
        RaiseEvent ValueChanged(sender)
    End Sub

    ''' <summary>
    ''' The decimal-separator flag is shared on cXMLWorks; it is off for these reads and set back to
    ''' True afterwards, so other readers find it on. Missing nodes fall back to "new Position", 1
    ''' and an empty description, and each assignment goes through the setters.
    ''' </summary>
    Public Sub LoadXML(ByVal node As System.Xml.XmlNode)

        meldeFen.cXMLWorks.ConvertDecimalSeparator = False

        Name = meldeFen.cXMLWorks.GetValue(node.SelectSingleNode("Name"), "new Position")
        Anzahl = meldeFen.cXMLWorks.GetValue(node.SelectSingleNode("Anzahl"), 1)
        Beschreibung = meldeFen.cXMLWorks.GetValue(node.SelectSingleNode("Beschreibung"), "")

        ' Falsches Dezimaltrennzeichen entfernen
        meldeFen.cXMLWorks.ConvertDecimalSeparator = True

    End Sub

    Public Function GetXML() As String
        Dim result As String = ""

        result += "<BasicPositionData>"
        ' Values are escaped and written in single-quoted value attributes under the same child
        ' names that LoadXML looks up.
        result += "<Name value='" & Name.EscapeXMLChars & "'/>"
        result += "<Anzahl value='" & Anzahl.ToString & "'/>"
        result += "<Beschreibung value='" & Beschreibung.EscapeXMLChars & "'/>"
        result += "</BasicPositionData>"
        Return result
    End Function

    Public Function Clone() As cBasicPositionData
        Dim result As New cBasicPositionData
        Me.CloneTo(result)
        Return result
    End Function

    Public Sub CloneTo(ByRef CloneObj As cBasicPositionData)
        With CloneObj
            ._Name = _Name
            ._Anzahl = _Anzahl
            ._Beschreibung = _Beschreibung
        End With
    End Sub

    ''' <summary>
    ''' VB string comparison with &lt;&gt; treats Nothing and an empty string as equal.
    ''' </summary>
    Public Function DataEquals(ByVal data As cBasicPositionData) As Boolean
        If data Is Nothing Then Return False
        With data
            If Name <> .Name Then Return False
            If Anzahl <> .Anzahl Then Return False
            If Beschreibung <> .Beschreibung Then Return False
        End With
        Return True
    End Function

End Class
