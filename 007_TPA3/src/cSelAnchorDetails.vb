''' <summary>
''' Keeps the article name, order number and load group of the anchor picked for a position, with
''' XML load and save, copying and comparison. The load group is stored as Single but exposed as
''' String, so every read and write converts using the current culture's number format. CloneTo and
''' DataEquals both work on that string form.
''' </summary>
Public Class cSelAnchorDetails

    Private _Artikelbezeichnung As String = String.Empty
    Property Artikelbezeichnung As String
        Get
            Return _Artikelbezeichnung
        End Get
        Set(ByVal value As String)
            _Artikelbezeichnung = value

        End Set
    End Property

    Private _BestellNr As String = String.Empty
    Property BestellNr As String
        Get
            Return _BestellNr
        End Get
        Set(ByVal value As String)
            _BestellNr = value

        End Set
    End Property

    ''' <summary>
    ''' Setting text that does not parse as a number throws InvalidCastException during the implicit
    ''' conversion to Single.
    ''' </summary>
    Private _Lastgruppe As Single = 0.0
    Property Lastgruppe As String
        Get
            Return _Lastgruppe
        End Get
        Set(ByVal value As String)
            _Lastgruppe = value
        End Set
    End Property

    Public Sub LoadXML(ByVal node As System.Xml.XmlNode)

        meldeFen.cXMLWorks.ConvertDecimalSeparator = False

        Artikelbezeichnung = meldeFen.cXMLWorks.GetValue(node.SelectSingleNode("Artikelbezeichnung"), "")
        BestellNr = meldeFen.cXMLWorks.GetValue(node.SelectSingleNode("BestellNr"), "")

        ' Falsches Dezimaltrennzeichen entfernen
        meldeFen.cXMLWorks.ConvertDecimalSeparator = True

        ' This is read after the flag is switched back on, so it is the only value here read with
        ' decimal-separator conversion enabled; a missing node gives 0.
        Lastgruppe = meldeFen.cXMLWorks.GetValue(node.SelectSingleNode("Lastgruppe"), 0)

    End Sub

    Public Function GetXML() As String
        Dim result As String = ""

        result += "<SelAnchorDetails>"
        result += "<Artikelbezeichnung value='" & Artikelbezeichnung.EscapeXMLChars & "'/>"
        result += "<BestellNr value='" & BestellNr.EscapeXMLChars & "'/>"
        ' Written in the string form of the Single, so its decimal separator follows the current
        ' culture.
        result += "<Lastgruppe value='" & Lastgruppe.EscapeXMLChars & "'/>"
        result += "</SelAnchorDetails>"
        Return result
    End Function

    Public Function Clone() As cSelAnchorDetails
        Dim result As New cSelAnchorDetails
        Me.CloneTo(result)
        Return result
    End Function

    Public Sub CloneTo(ByRef CloneObj As cSelAnchorDetails)
        With CloneObj
            .Artikelbezeichnung = Artikelbezeichnung
            .BestellNr = BestellNr
            .Lastgruppe = Lastgruppe
        End With
    End Sub

    Public Function DataEquals(ByVal data As cSelAnchorDetails) As Boolean
        If data Is Nothing Then Return False
        With data
            If Artikelbezeichnung <> .Artikelbezeichnung Then Return False
            If BestellNr <> .BestellNr Then Return False
            If Lastgruppe <> .Lastgruppe Then Return False
        End With
        Return True
    End Function

End Class
