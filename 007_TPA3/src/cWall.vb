' Models one wall layer on top of the standard plate geometry, adding a layer number, label,
' colour and specific weight. Layer data is serialised as a WandSchicht element that wraps the
' base geometry XML. It is copied field by field through CloneTo, or through a constructor that
' rebuilds the source's openings and point loads with the new layer as their owner. DataEquals
' checks the base geometry before the layer fields.
Imports meldeFen
Imports SellaVia

Partial Public Class cWall
    Inherits cGeometrie_PlatteStandard
#Region "Events"

#End Region
#Region "Properties"
    Friend _Num As Integer = 1
    Public Property Num As Integer
        Get
            Return _Num
        End Get
        Set(value As Integer)
            _Num = value
        End Set
    End Property

    Private _Bezeichnung As String = ""
    Public Property Bezeichnung As String
        Get
            Return _Bezeichnung
        End Get
        Set(value As String)
            prop.SetProperty(_Bezeichnung, value)
        End Set
    End Property

    Friend _Farbe As Color = Color.Black
    Public Property Farbe As Color
        Get
            Return _Farbe
        End Get
        Set(value As Color)
            prop.SetProperty(_Farbe, value)
        End Set
    End Property

    Friend _SpezGewicht As Single = 25
    Public Property SpezGewicht As Single
        Get
            Return _SpezGewicht
        End Get
        Set(value As Single)
            ' Layer 2 always stores 0.001 whatever is passed. The check reads the current _Num, so
            ' a weight set before Num becomes 2 is kept.
            If _Num = 2 Then
                value = 0.001F
            End If
            prop.SetProperty(_SpezGewicht, value)
        End Set
    End Property
#End Region
#Region "Shared-Subs/Function"

#End Region
#Region "Subs/Function"

    Public Overrides Function GetXML() As String
        Dim strxml As String = ""
        strxml &= "<WandSchicht num='" & Me.Num.ToString & "'>"
        strxml &= MyBase.GetXML

        strxml &= "<Bezeichnung value='" & Me.Bezeichnung.EscapeXMLChars() & "'/>"
        ' Invariant culture writes 2.5 as "2.5" even where the system uses a decimal comma.
        strxml &= "<SpezGewicht value='" & Me.SpezGewicht.ToString(System.Globalization.CultureInfo.InvariantCulture) & "'/>"
        strxml &= "</WandSchicht>"
        Return strxml
    End Function
    Public Overrides Sub LoadXML(node As Xml.XmlNode)
        RemoveEventHandlers()

        MyBase.LoadXML(node.SelectSingleNode("Geometry_PlatteStandard"))

        ' Values go straight into the fields, so the setters and the layer-2 weight rule are not
        ' applied on load.
        Me._Num = cXMLWorks.GetValue(node, 1)
        Me._Bezeichnung = CStr(cXMLWorks.GetValue(node.SelectSingleNode("Bezeichnung"), ""))
        ' Commas become points before invariant parsing, so both "2,5" and "2.5" load as 2.5.
        Me._SpezGewicht = Single.Parse(cXMLWorks.GetValue(node.SelectSingleNode("SpezGewicht"), 25).ToString.Replace(",", "."), System.Globalization.CultureInfo.InvariantCulture)

        AddEventHandlers()
    End Sub
    Public Sub New()
        AddEventHandlers()
    End Sub
    Public Sub New(num As Integer, wallLayer As cWall)
        If num > 0 Then
            _Num = num
        Else
            _Num = 1
        End If
        With wallLayer
            Me._Bezeichnung = ._Bezeichnung
            Me._Farbe = ._Farbe
            Me._SpezGewicht = .SpezGewicht

            Me._BauteilLaenge = ._BauteilLaenge
            Me._BauteilBreite = ._BauteilBreite
            Me._BauteilDicke = ._BauteilDicke
            Me._NullOffset_X = ._NullOffset_X
            Me._NullOffset_Y = ._NullOffset_Y

            ' Openings and point loads are recreated with Me as owner rather than shared, and the
            ' source's selections are carried over.
            Me.Aussparungen.Clear()
            For Each Obj In .Aussparungen
                Dim ObjNeu As New cOpening(Obj.Num, Obj.Laenge, Obj.Breite, Obj.dX, Obj.dY, Obj.OpeningType, Me)
                Me.Aussparungen.Add(ObjNeu)
            Next
            Me.Aussparungen.SelectedIndex = .Aussparungen.SelectedIndex

            Me.Punktlasten.Clear()
            For Each Obj In .Punktlasten
                Dim ObjNeu As New cPointLoad(Obj.Num, Obj.Belastung, Obj.dX, Obj.dY, Obj.SchichtNummer, Me)
                Me.Punktlasten.Add(ObjNeu)
            Next
            Me.Punktlasten.SelectedIndex = .Punktlasten.SelectedIndex
        End With
    End Sub
    Public Function Clone() As cWall
        Dim obj As New cWall
        CloneTo(obj)
        Return obj
    End Function
    ''' <summary>
    ''' The base part is copied first. The clone keeps the same Num, unlike the copy constructor,
    ''' which takes a new one.
    ''' </summary>
    Public Shadows Sub CloneTo(ByRef CloneObj As cWall)
        RemoveEventHandlers()
        With CloneObj
            MyBase.CloneTo(CloneObj)
            ._Num = Me._Num
            ._Bezeichnung = Me._Bezeichnung
            ._Farbe = Me._Farbe
            ._SpezGewicht = Me._SpezGewicht
        End With
        AddEventHandlers()
    End Sub
    Public Overloads Function DataEquals(data As cWall) As Boolean
        If data Is Nothing Then Return False
        If MyBase.DataEquals(data) = False Then Return False
        If Me._Num <> data._Num Then Return False
        ' VB string comparison treats Nothing and "" as equal. SpezGewicht is compared exactly,
        ' with no tolerance.
        If Me._Bezeichnung <> data._Bezeichnung Then Return False
        If Me._Farbe <> data._Farbe Then Return False
        If Me._SpezGewicht <> data._SpezGewicht Then Return False
        Return True
    End Function
#End Region
End Class
