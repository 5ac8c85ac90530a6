''' <summary>
''' Punktlasten am Bauteil
''' </summary>
Public Class cPointLoad
    ''' <summary>Optionale Ordnungsnummer. Ausgabe erfolgt in der Reihefolge der Hinzufügung, nicht nach Num!</summary>
    Public Property Num As Integer = 1

    ''' <summary>Punktlast am Bauteil</summary>
    Public Property Belastung As Single = 0

    ''' <summary>Wandschicht der Last (Sandwichwand)</summary>
    Public Property SchichtNummer As Integer = 1

    ''' <summary>
    ''' Backing fields of the coordinates, in the same units as the parent element's BauteilLaenge
    ''' and BauteilBreite. LoadXML and the constructor write them directly, so values set that way
    ''' are not checked by IsValid and raise no ValueChanged.
    ''' </summary>
    Friend _dX As Single = 0
    Friend _dY As Single = 0

    Public Property dX As Single
        Get
            Return _dX
        End Get
        Set(value As Single)
            ' The new X is checked together with the current Y. A point off the element is dropped
            ' without notice: dX keeps its old value and no event is raised.
            If IsValid(New PointF(value, _dY)) Then
                _dX = value
                ' The event passes the new coordinate value as its sender, not this load.
                RaiseEvent ValueChanged(_dX)
            End If
        End Set
    End Property
    Public Property dY As Single
        Get
            Return _dY
        End Get
        Set(value As Single)
            If IsValid(New PointF(_dX, value)) Then
                _dY = value
                RaiseEvent ValueChanged(_dY)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Raised only by the dX and dY setters, and only after a value has been accepted.
    ''' </summary>
    Public Event ValueChanged(ByVal sender As Object)

    ''' <summary>
    ''' A point is accepted if it lies on the element (0,0 to BauteilLaenge by BauteilBreite);
    ''' openings are checked by the callers.
    ''' </summary>
    Public Function IsValid(ByVal pt As PointF) As Boolean
        ' Needs ParentElement to be set, or this line throws a NullReferenceException. For a 300
        ' by 120 element, the rectangle runs from (0,0) to (300,120).
        Return meldeFen.cGeometrie2D.IsPointFittingInRectangle(pt, New RectangleF(0, 0, Me.ParentElement.BauteilLaenge, Me.ParentElement.BauteilBreite), True)
    End Function

#Region "<Load/Get>XML-Method"
    ''' <summary>Laden der Klasse im XML-Format aus dem übergebenen XML-Knoten.</summary>
    Public Sub LoadXML(node As Xml.XmlNode)
        Me._Num = CInt(meldeFen.cXMLWorks.GetValue(node, 1))
        ' A comma is turned into a dot before parsing with the invariant culture, so "2,5" and
        ' "2.5" both load as 2.5.
        Me._Belastung = Single.Parse(meldeFen.cXMLWorks.GetValue(node.SelectSingleNode("Belastung"), 0).ToString.Replace(",", "."), System.Globalization.CultureInfo.InvariantCulture)
        Me._dX = Single.Parse(meldeFen.cXMLWorks.GetValue(node.SelectSingleNode("dX"), 0).ToString.Replace(",", "."), System.Globalization.CultureInfo.InvariantCulture)
        Me._dY = Single.Parse(meldeFen.cXMLWorks.GetValue(node.SelectSingleNode("dY"), 0).ToString.Replace(",", "."), System.Globalization.CultureInfo.InvariantCulture)
        Me._SchichtNummer = CInt(meldeFen.cXMLWorks.GetValue(node.SelectSingleNode("SchichtNummer"), 1))
    End Sub

    ''' <summary>Ausgeben der Klasse im XML-Format.</summary>
    Public Function GetXML() As String
        Dim str As String = ""
        ' Num is written as an attribute and the other values as value attributes. Numbers are
        ' written in the invariant culture, so they read back through LoadXML unchanged.
        str &= "<PointLoad num='" & Num.ToString & "'>"
        str &= "<Belastung value='" & Belastung.ToString(System.Globalization.CultureInfo.InvariantCulture) & "'/>"
        str &= "<dX value='" & dX.ToString(System.Globalization.CultureInfo.InvariantCulture) & "'/>"
        str &= "<dY value='" & dY.ToString(System.Globalization.CultureInfo.InvariantCulture) & "'/>"
        str &= "<SchichtNummer value='" & SchichtNummer.ToString & "'/>"
        str &= "</PointLoad>"
        Return str
    End Function
#End Region

    ''' <summary>
    ''' The position is stored without checking it against parentElem.
    ''' </summary>
    Public Sub New(num As Integer, belastung As Single, dX As Single, dY As Single, schichtNummer As Integer, parentElem As cGeometrie_PlatteStandard)
        _Num = num
        _Belastung = belastung
        _dX = dX
        _dY = dY
        _SchichtNummer = schichtNummer
        Me._ParentElement = parentElem
    End Sub

    ''' <summary>
    ''' The other values keep their defaults: Num 1, Belastung 0, position (0,0) and SchichtNummer
    ''' 1.
    ''' </summary>
    Public Sub New(parentElem As cGeometrie_PlatteStandard)
        Me._ParentElement = parentElem
    End Sub

    Public Property ParentElement As cGeometrie_PlatteStandard

End Class
