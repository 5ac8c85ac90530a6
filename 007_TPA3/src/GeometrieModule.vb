' Defines the geometry data classes cGeometrie_Stuetze, cGeometrie_BalkenDoppelTtraeger and
' cGeometrie_SchachtRechteckig on top of cGeometrie_PlatteStandard, plus cGeometrie_BalkenBinder
' on top of cGeometrie_BalkenDoppelTtraeger. Each GetXML wraps the base class output in its own
' element, and each LoadXML walks the same nesting back down: it hands the base its child element
' and then reads its own entries. Property setters turn negatives into 0 or ignore them, and
' reject or cap values that break the size rules between fields. LoadXML and CloneTo write fields
' directly and skip those rules. Each of them calls RemoveEventHandlers before its work and
' AddEventHandlers after it.
Option Strict Off
Option Explicit On
Imports System.Xml
Imports meldeFen.cXMLWorks
Imports System.Globalization
Partial Public Class cGeometrie_Stuetze
    Inherits cGeometrie_PlatteStandard

#Region "Constructors"
    ''' <summary>
    ''' Runs the base constructor first, then replaces its size fields with 40, 40 and 300, and
    ''' calls AddEventHandlers only after all defaults are set.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        _BauteilLaenge = 40
        _BauteilBreite = 40
        _BauteilDicke = 300
        AddEventHandlers()
    End Sub
#End Region 'Constructors

#Region "Methods"
    ''' <summary>
    ''' Funktion, die alle Eigenschaften als XML-kodiert zurückgibt
    ''' </summary>
    Public Overrides Function GetXML() As String
        ' The element only wraps MyBase.GetXML, so this class writes no entries of its own.
        Dim erg As String = ""
        erg &= "<Geometry_Stuetze>"
        erg &= MyBase.GetXML
        erg &= "</Geometry_Stuetze>"
        Return erg
    End Function

    ''' <summary>
    ''' Expects the Geometry_Stuetze element. The base receives its Geometry_PlatteStandard child,
    ''' then the three size fields are read again from that child with this class's fallbacks 40, 40
    ''' and 300, which overwrites what the base load left in them.
    ''' </summary>
    Public Overrides Sub LoadXML(node As XmlNode)
        RemoveEventHandlers()
        MyBase.LoadXML(node.SelectSingleNode("Geometry_PlatteStandard"))
        ' Commas are replaced by dots before parsing with the invariant culture, so a stored 12,5
        ' and 12.5 both give 12.5. The value goes straight into the field and skips any setter
        ' check.
        _BauteilLaenge = Single.Parse(cXMLWorks.GetValue(node.SelectSingleNode("Geometry_PlatteStandard/BauteilLaenge"), 40).ToString.Replace(",", "."), CultureInfo.InvariantCulture)
        _BauteilBreite = Single.Parse(cXMLWorks.GetValue(node.SelectSingleNode("Geometry_PlatteStandard/BauteilBreite"), 40).ToString.Replace(",", "."), CultureInfo.InvariantCulture)
        _BauteilDicke = Single.Parse(cXMLWorks.GetValue(node.SelectSingleNode("Geometry_PlatteStandard/BauteilDicke"), 300).ToString.Replace(",", "."), CultureInfo.InvariantCulture)
        AddEventHandlers()
    End Sub

    ''' <summary>
    ''' Funktion zum Erzeugen eines Clones unter Verwendung der NichtOverridable Clone(CloneObj as <meldeFen.cBauteilData>) Funktion
    ''' </summary>
    Public Function Clone() As cGeometrie_Stuetze
        ' The new instance starts with constructor defaults, and CloneTo then overwrites them with
        ' this instance's values.
        Dim erg As New cGeometrie_Stuetze
        CloneTo(erg)
        Return erg
    End Function

    ''' <summary>
    ''' SUB, welche die Eigenschaften dieser Instanz in die Eigenschaften der Instanz CloneObj kopiert.
    ''' </summary>
    ''' <param name="CloneObj">Referenz auf die zu klonende Instanz</param>
    Public Overloads Sub CloneTo(ByRef CloneObj As cGeometrie_Stuetze)
        ' Handlers on this instance are removed while the base copies its values and added back
        ' afterwards; this class has no fields of its own to copy.
        RemoveEventHandlers()
        MyBase.CloneTo(CloneObj)
        AddEventHandlers()
    End Sub

    ''' <summary>
    ''' Liefert TRUE, wenn die Werte die selben sind.
    ''' </summary>
    Public Overloads Function DataEquals(data As cGeometrie_Stuetze) As Boolean
        ' A Nothing argument gives False instead of an exception; otherwise the result depends
        ' entirely on the base comparison.
        If data Is Nothing Then Return False
        If Not MyBase.DataEquals(data) Then Return False

        Return True
    End Function
#End Region 'Methods
End Class

Partial Public Class cGeometrie_BalkenBinder
    Inherits cGeometrie_BalkenDoppelTtraeger

#Region "Fields"
    ''' <summary>
    ''' Heights at start, middle and end plus the KnickAchse position; the properties check them,
    ''' while LoadXML and CloneTo assign them directly.
    ''' </summary>
    Protected _BinderHoeheStart As Single
    Protected _BinderHoeheMitte As Single
    Protected _BinderHoeheEnde As Single
    Protected _KnickAchse As Single
#End Region 'Fields

#Region "Properties"
    Public Property BinderHoeheStart As Single
        Get
            Return _BinderHoeheStart
        End Get
        Set(ByVal Value As Single)
            ' Each binder height must exceed the sum of the four heights of the base section by at
            ' least 1. With the defaults of 15 each, min is 61, so 50 is ignored and 120 is
            ' stored. A negative value becomes 0 and is then ignored as well while min is
            ' positive.
            If Value < 0 Then Value = 0
            Dim min As Single = _HoeheGurtOben + _HoeheGurtUnten + _HoeheSchraegeOben + _HoeheSchraegeUnten + 1
            If Value < min Then Exit Property
            prop.SetProperty(_BinderHoeheStart, Value)
        End Set
    End Property

    Public Property BinderHoeheMitte As Single
        Get
            Return _BinderHoeheMitte
        End Get
        Set(ByVal Value As Single)
            ' Same rule as BinderHoeheStart: a value below the four heights plus 1 is dropped
            ' without an error and without a change.
            If Value < 0 Then Value = 0
            Dim min As Single = _HoeheGurtOben + _HoeheGurtUnten + _HoeheSchraegeOben + _HoeheSchraegeUnten + 1
            If Value < min Then Exit Property
            prop.SetProperty(_BinderHoeheMitte, Value)
        End Set
    End Property

    Public Property BinderHoeheEnde As Single
        Get
            Return _BinderHoeheEnde
        End Get
        Set(ByVal Value As Single)
            ' Same lower bound as the other two binder heights.
            If Value < 0 Then Value = 0
            Dim min As Single = _HoeheGurtOben + _HoeheGurtUnten + _HoeheSchraegeOben + _HoeheSchraegeUnten + 1
            If Value < min Then Exit Property
            prop.SetProperty(_BinderHoeheEnde, Value)
        End Set
    End Property

    Public Property KnickAchse As Single
        Get
            Return _KnickAchse
        End Get
        Set(ByVal Value As Single)
            ' The position may not lie beyond _BauteilLaenge. With the default length of 500, a
            ' value of 600 is ignored and a negative value is stored as 0.
            If Value < 0 Then Value = 0
            If Value > _BauteilLaenge Then Exit Property
            prop.SetProperty(_KnickAchse, Value)
        End Set
    End Property
#End Region 'Properties

#Region "Constructors"
    ''' <summary>
    ''' The base constructor sets a length of 500, so the KnickAchse default of 250 lies at half of
    ''' it. The heights 120, 180 and 120 all clear the minimum of 61 given by the default heights.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        _BinderHoeheStart = 120
        _BinderHoeheMitte = 180
        _BinderHoeheEnde = 120
        _KnickAchse = 250
        AddEventHandlers()
    End Sub
#End Region 'Constructors

#Region "Methods"
    ''' <summary>
    ''' Funktion, die alle Eigenschaften als XML-kodiert zurückgibt
    ''' </summary>
    Public Overrides Function GetXML() As String
        Dim erg As String = ""
        erg &= "<Geometry_BalkenBinder>"
        erg &= MyBase.GetXML
        ' Values are written with the invariant culture, which LoadXML reads back after its
        ' comma-to-dot replacement.
        erg &= "<BinderHoeheStart value='" & BinderHoeheStart.ToString(CultureInfo.InvariantCulture) & "'/>"
        erg &= "<BinderHoeheMitte value='" & BinderHoeheMitte.ToString(CultureInfo.InvariantCulture) & "'/>"
        erg &= "<BinderHoeheEnde value='" & BinderHoeheEnde.ToString(CultureInfo.InvariantCulture) & "'/>"
        erg &= "<KnickAchse value='" & KnickAchse.ToString(CultureInfo.InvariantCulture) & "'/>"
        erg &= "</Geometry_BalkenBinder>"
        Return erg
    End Function

    ''' <summary>
    ''' Expects the Geometry_BalkenBinder element. Its Geometry_BalkenDoppelTtraeger child goes to
    ''' the base, which in turn descends into Geometry_PlatteStandard. The four binder entries are
    ''' read as direct children, with the constructor defaults as fallbacks.
    ''' </summary>
    Public Overrides Sub LoadXML(node As XmlNode)
        RemoveEventHandlers()
        MyBase.LoadXML(node.SelectSingleNode("Geometry_BalkenDoppelTtraeger"))
        ' Loaded heights are not checked against the minimum that the properties enforce.
        _BinderHoeheStart = Single.Parse(cXMLWorks.GetValue(node.SelectSingleNode("BinderHoeheStart"), 120).ToString.Replace(",", "."), CultureInfo.InvariantCulture)
        _BinderHoeheMitte = Single.Parse(cXMLWorks.GetValue(node.SelectSingleNode("BinderHoeheMitte"), 180).ToString.Replace(",", "."), CultureInfo.InvariantCulture)
        _BinderHoeheEnde = Single.Parse(cXMLWorks.GetValue(node.SelectSingleNode("BinderHoeheEnde"), 120).ToString.Replace(",", "."), CultureInfo.InvariantCulture)
        _KnickAchse = Single.Parse(cXMLWorks.GetValue(node.SelectSingleNode("KnickAchse"), 250).ToString.Replace(",", "."), CultureInfo.InvariantCulture)
        AddEventHandlers()
    End Sub


    ''' <summary>
    ''' Funktion zum Erzeugen eines Clones unter Verwendung der NichtOverridable Clone(CloneObj as <meldeFen.cBauteilData>) Funktion
    ''' </summary>
    Public Function Clone() As cGeometrie_BalkenBinder
        Dim erg As New cGeometrie_BalkenBinder
        CloneTo(erg)
        Return erg
    End Function

    ''' <summary>
    ''' SUB, welche die Eigenschaften dieser Instanz in die Eigenschaften der Instanz CloneObj kopiert.
    ''' </summary>
    ''' <param name="CloneObj">Referenz auf die zu klonende Instanz</param>
    Public Overloads Sub CloneTo(ByRef CloneObj As cGeometrie_BalkenBinder)
        RemoveEventHandlers()
        ' The cast selects the double-T overload. Because it is an expression, it is passed ByRef
        ' as a temporary, so the base call cannot replace the caller's CloneObj reference.
        MyBase.CloneTo(CType(CloneObj, cGeometrie_BalkenDoppelTtraeger))

        ' The target's fields are written directly, so no setter check and no prop.SetProperty
        ' call runs on the target.
        With CloneObj
            ._BinderHoeheStart = BinderHoeheStart
            ._BinderHoeheMitte = _BinderHoeheMitte
            ._BinderHoeheEnde = _BinderHoeheEnde
            ._KnickAchse = _KnickAchse
        End With
        AddEventHandlers()
    End Sub

    ''' <summary>
    ''' Liefert TRUE, wenn die Werte die selben sind.
    ''' </summary>
    Public Overloads Function DataEquals(data As cGeometrie_BalkenBinder) As Boolean
        ' Base values are compared first, then the four binder values with exact Single equality,
        ' so 120 and 120.0001 count as different.
        If data Is Nothing Then Return False
        If Not MyBase.DataEquals(data) Then Return False

        If BinderHoeheStart <> data.BinderHoeheStart Then Return False
        If BinderHoeheMitte <> data.BinderHoeheMitte Then Return False
        If BinderHoeheEnde <> data.BinderHoeheEnde Then Return False
        If KnickAchse <> data.KnickAchse Then Return False

        Return True
    End Function
#End Region 'Methods
End Class
Partial Public Class cGeometrie_BalkenDoppelTtraeger
    Inherits cGeometrie_PlatteStandard

#Region "Fields"
    ''' <summary>
    ''' Three widths and four heights; the four heights together must fit within _BauteilDicke and
    ''' set the lower bound for the binder heights in cGeometrie_BalkenBinder.
    ''' </summary>
    Protected _BreiteOben As Single
    Protected _BreiteMitte As Single
    Protected _BreiteUnten As Single
    Protected _HoeheGurtOben As Single
    Protected _HoeheGurtUnten As Single
    Protected _HoeheSchraegeOben As Single
    Protected _HoeheSchraegeUnten As Single
#End Region 'Fields


#Region "Properties"
    Public Property BreiteOben As Single
        Get
            Return _BreiteOben
        End Get
        Set(ByVal Value As Single)
            ' BreiteOben may not be smaller than BreiteMitte. An accepted value is also copied
            ' into _BauteilBreite. With BreiteMitte at 20, the value 30 is stored in both fields
            ' and 10 is ignored.
            If Value < 0 Then Value = 0
            If Value < _BreiteMitte Then Exit Property
            prop.SetProperty(_BreiteOben, Value)
            _BauteilBreite = Value
        End Set
    End Property

    Public Property BreiteMitte As Single
        Get
            Return _BreiteMitte
        End Get
        Set(ByVal Value As Single)
            ' BreiteMitte may not exceed the smaller of BreiteOben and BreiteUnten. With both at
            ' 40, the value 25 is stored and 45 is ignored.
            If Value < 0 Then Value = 0
            Dim max As Single = Math.Min(_BreiteOben, _BreiteUnten)
            If Value > max Then Exit Property
            prop.SetProperty(_BreiteMitte, Value)
        End Set
    End Property

    Public Property BreiteUnten As Single
        Get
            Return _BreiteUnten
        End Get
        Set(ByVal Value As Single)
            ' Same lower bound as BreiteOben, but _BauteilBreite stays unchanged.
            If Value < 0 Then Value = 0
            If Value < _BreiteMitte Then Exit Property
            prop.SetProperty(_BreiteUnten, Value)
        End Set
    End Property

    Public Property HoeheGurtOben As Single
        Get
            Return _HoeheGurtOben
        End Get
        Set(ByVal Value As Single)
            ' max is the thickness left after all four heights, counting the new one; a negative
            ' result rejects the value. With _BauteilDicke 120 and the other three at 15, the
            ' value 75 gives max 0 and is stored, while 80 gives -5 and is ignored.
            If Value < 0 Then Value = 0
            Dim max As Single = _BauteilDicke - Value - _HoeheGurtUnten - _HoeheSchraegeOben - _HoeheSchraegeUnten
            If max < 0 Then Exit Property
            prop.SetProperty(_HoeheGurtOben, Value)
        End Set
    End Property

    Public Property HoeheGurtUnten As Single
        Get
            Return _HoeheGurtUnten
        End Get
        Set(ByVal Value As Single)
            ' Same check as HoeheGurtOben, with the new value in place of _HoeheGurtUnten.
            If Value < 0 Then Value = 0
            Dim max As Single = _BauteilDicke - _HoeheGurtOben - Value - _HoeheSchraegeOben - _HoeheSchraegeUnten
            If max < 0 Then Exit Property
            prop.SetProperty(_HoeheGurtUnten, Value)
        End Set
    End Property

    Public Property HoeheSchraegeOben As Single
        Get
            Return _HoeheSchraegeOben
        End Get
        Set(ByVal Value As Single)
            ' Same check, with the new value in place of _HoeheSchraegeOben.
            If Value < 0 Then Value = 0
            Dim max As Single = _BauteilDicke - _HoeheGurtOben - _HoeheGurtUnten - Value - _HoeheSchraegeUnten
            If max < 0 Then Exit Property
            prop.SetProperty(_HoeheSchraegeOben, Value)
        End Set
    End Property

    Public Property HoeheSchraegeUnten As Single
        Get
            Return _HoeheSchraegeUnten
        End Get
        Set(ByVal Value As Single)
            ' Same check, with the new value in place of _HoeheSchraegeUnten.
            If Value < 0 Then Value = 0
            Dim max As Single = _BauteilDicke - _HoeheGurtOben - _HoeheGurtUnten - _HoeheSchraegeOben - Value
            If max < 0 Then Exit Property
            prop.SetProperty(_HoeheSchraegeUnten, Value)
        End Set
    End Property

    ''' <summary>
    ''' Überschreibt die geerbte Eigenschaft aus der Machart Platte Standard
    ''' </summary>
    Public Overrides Property BauteilDicke As Single
        Get
            Return MyBase.BauteilDicke
        End Get
        Set(ByVal Value As Single)
            ' The thickness may not drop below the four heights combined, here without the extra 1
            ' that the binder heights need. With the defaults, 60 is accepted and 59 is ignored.
            ' Accepted values are passed on to the base setter.
            If Value < 0 Then Value = 0
            Dim min As Single = _HoeheGurtOben + _HoeheGurtUnten + _HoeheSchraegeOben + _HoeheSchraegeUnten
            If Value < min Then Exit Property
            MyBase.BauteilDicke = Value
        End Set
    End Property
#End Region 'Properties


#Region "Constructors"
    ''' <summary>
    ''' Replaces the plate defaults with length 500, width 40 and thickness 120. The four heights of
    ''' 15 sum to 60, which fits in 120, and BreiteMitte 20 stays within both outer widths of 40.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        _BauteilLaenge = 500
        _BauteilBreite = 40
        _BauteilDicke = 120
        _BreiteOben = 40
        _BreiteMitte = 20
        _BreiteUnten = 40
        _HoeheGurtOben = 15
        _HoeheGurtUnten = 15
        _HoeheSchraegeOben = 15
        _HoeheSchraegeUnten = 15
        AddEventHandlers()
    End Sub
#End Region 'Constructors
#Region "Methods"
    ''' <summary>
    ''' Funktion, die alle Eigenschaften als XML-kodiert zurückgibt
    ''' </summary>
    Public Overrides Function GetXML() As String
        ' The base output comes first inside Geometry_BalkenDoppelTtraeger, followed by the seven
        ' own entries; LoadXML reads the size entries from its Geometry_PlatteStandard child.
        Dim erg As String = ""
        erg &= "<Geometry_BalkenDoppelTtraeger>"
        erg &= MyBase.GetXML
        erg &= "<BreiteOben value='" & BreiteOben.ToString(CultureInfo.InvariantCulture) & "'/>"
        erg &= "<BreiteMitte value='" & BreiteMitte.ToString(CultureInfo.InvariantCulture) & "'/>"
        erg &= "<BreiteUnten value='" & BreiteUnten.ToString(CultureInfo.InvariantCulture) & "'/>"
        erg &= "<HoeheGurtOben value='" & HoeheGurtOben.ToString(CultureInfo.InvariantCulture) & "'/>"
        erg &= "<HoeheGurtUnten value='" & HoeheGurtUnten.ToString(CultureInfo.InvariantCulture) & "'/>"
        erg &= "<HoeheSchraegeOben value='" & HoeheSchraegeOben.ToString(CultureInfo.InvariantCulture) & "'/>"
        erg &= "<HoeheSchraegeUnten value='" & HoeheSchraegeUnten.ToString(CultureInfo.InvariantCulture) & "'/>"
        erg &= "</Geometry_BalkenDoppelTtraeger>"
        Return erg
    End Function

    ''' <summary>
    ''' Expects the Geometry_BalkenDoppelTtraeger element. After the base load, the size fields are
    ''' read again from its Geometry_PlatteStandard child with this class's fallbacks 500, 40 and
    ''' 120.
    ''' </summary>
    Public Overrides Sub LoadXML(node As XmlNode)
        RemoveEventHandlers()
        MyBase.LoadXML(node.SelectSingleNode("Geometry_PlatteStandard"))
        _BauteilLaenge = Single.Parse(cXMLWorks.GetValue(node.SelectSingleNode("Geometry_PlatteStandard/BauteilLaenge"), 500).ToString.Replace(",", "."), CultureInfo.InvariantCulture)
        _BauteilBreite = Single.Parse(cXMLWorks.GetValue(node.SelectSingleNode("Geometry_PlatteStandard/BauteilBreite"), 40).ToString.Replace(",", "."), CultureInfo.InvariantCulture)
        _BauteilDicke = Single.Parse(cXMLWorks.GetValue(node.SelectSingleNode("Geometry_PlatteStandard/BauteilDicke"), 120).ToString.Replace(",", "."), CultureInfo.InvariantCulture)
        ' Values are stored without the width and height rules of the setters.
        _BreiteOben = Single.Parse(cXMLWorks.GetValue(node.SelectSingleNode("BreiteOben"), 40).ToString.Replace(",", "."), CultureInfo.InvariantCulture)
        ' Missing entries fall back to the literals given here, which match the constructor
        ' defaults.
        _BreiteMitte = Single.Parse(cXMLWorks.GetValue(node.SelectSingleNode("BreiteMitte"), 20).ToString.Replace(",", "."), CultureInfo.InvariantCulture)
        _BreiteUnten = Single.Parse(cXMLWorks.GetValue(node.SelectSingleNode("BreiteUnten"), 40).ToString.Replace(",", "."), CultureInfo.InvariantCulture)
        _HoeheGurtOben = Single.Parse(cXMLWorks.GetValue(node.SelectSingleNode("HoeheGurtOben"), 15).ToString.Replace(",", "."), CultureInfo.InvariantCulture)
        _HoeheGurtUnten = Single.Parse(cXMLWorks.GetValue(node.SelectSingleNode("HoeheGurtUnten"), 15).ToString.Replace(",", "."), CultureInfo.InvariantCulture)
        _HoeheSchraegeOben = Single.Parse(cXMLWorks.GetValue(node.SelectSingleNode("HoeheSchraegeOben"), 15).ToString.Replace(",", "."), CultureInfo.InvariantCulture)
        _HoeheSchraegeUnten = Single.Parse(cXMLWorks.GetValue(node.SelectSingleNode("HoeheSchraegeUnten"), 15).ToString.Replace(",", "."), CultureInfo.InvariantCulture)
        AddEventHandlers()
    End Sub


    ''' <summary>
    ''' Funktion zum Erzeugen eines Clones unter Verwendung der NichtOverridable Clone(CloneObj as <meldeFen.cBauteilData>) Funktion
    ''' </summary>
    Public Function Clone() As cGeometrie_BalkenDoppelTtraeger
        Dim erg As New cGeometrie_BalkenDoppelTtraeger
        CloneTo(erg)
        Return erg
    End Function

    ''' <summary>
    ''' SUB, welche die Eigenschaften dieser Instanz in die Eigenschaften der Instanz CloneObj kopiert.
    ''' </summary>
    ''' <param name="CloneObj">Referenz auf die zu klonende Instanz</param>
    Public Overloads Sub CloneTo(ByRef CloneObj As cGeometrie_BalkenDoppelTtraeger)
        ' Handlers on this instance are removed while the base fields and own fields are copied,
        ' and restored at the end.
        RemoveEventHandlers()
        MyBase.CloneTo(CloneObj)

        ' Direct writes keep each value independent of the target's current state. Through the
        ' setters, a source BreiteOben of 10 would be ignored while the target's BreiteMitte is
        ' still 20.
        With CloneObj
            ._BreiteOben = BreiteOben
            ._BreiteMitte = BreiteMitte
            ._BreiteUnten = BreiteUnten
            ._HoeheGurtOben = HoeheGurtOben
            ._HoeheGurtUnten = HoeheGurtUnten
            ._HoeheSchraegeOben = HoeheSchraegeOben
            ._HoeheSchraegeUnten = HoeheSchraegeUnten
        End With
        AddEventHandlers()
    End Sub

    ''' <summary>
    ''' Liefert TRUE, wenn die Werte die selben sind.
    ''' </summary>
    Public Overloads Function DataEquals(data As cGeometrie_BalkenDoppelTtraeger) As Boolean
        ' Base values are compared first, then all seven own values with exact Single equality;
        ' the first difference returns False.
        If data Is Nothing Then Return False
        If Not MyBase.DataEquals(data) Then Return False
        If BreiteOben <> data.BreiteOben Then Return False
        If BreiteMitte <> data.BreiteMitte Then Return False
        If BreiteUnten <> data.BreiteUnten Then Return False
        If HoeheGurtOben <> data.HoeheGurtOben Then Return False
        If HoeheGurtUnten <> data.HoeheGurtUnten Then Return False
        If HoeheSchraegeOben <> data.HoeheSchraegeOben Then Return False
        If HoeheSchraegeUnten <> data.HoeheSchraegeUnten Then Return False
        Return True
    End Function
#End Region 'Methods

End Class
Partial Public Class cGeometrie_SchachtRechteckig
    Inherits cGeometrie_PlatteStandard

#Region "Fields"
    ''' <summary>
    ''' DeckelModus changes raise DeckelModusChanged instead of going through prop.SetProperty.
    ''' </summary>
    Private _WandDicke As Single
    Private _DeckelModus As cInputData.enDeckelModus
    Private _DeckelDicke As Single
#End Region 'Fields

#Region "Events"
    Public Event DeckelModusChanged(ByVal sender As Object)
#End Region 'Events

#Region "Properties"
    Public Property WandDicke As Single
        Get
            Return _WandDicke
        End Get
        Set(ByVal Value As Single)
            ' Negative input is ignored rather than set to 0. Values above half the smaller plan
            ' dimension are capped: with width 100 and length 150 the cap is 50, so 60 becomes 50.
            If Value < 0 Then Exit Property
            Dim max As Single = Math.Min(_BauteilBreite, _BauteilLaenge)
            If Value > max / 2 Then Value = max / 2
            prop.SetProperty(_WandDicke, Value)
        End Set
    End Property

    Public Property DeckelModus As cInputData.enDeckelModus
        Get
            Return _DeckelModus
        End Get
        Set(ByVal Value As cInputData.enDeckelModus)
            ' The event fires only on an actual change, and its sender argument carries the new
            ' mode value, not this instance.
            If _DeckelModus <> Value Then
                _DeckelModus = Value
                RaiseEvent DeckelModusChanged(_DeckelModus)
            End If
        End Set
    End Property

    Public Property DeckelDicke As Single
        Get
            Return _DeckelDicke
        End Get
        Set(ByVal Value As Single)
            ' DeckelDicke is capped at the total thickness: with _BauteilDicke 150, the value 200
            ' becomes 150. A negative value is ignored.
            If Value < 0 Then Exit Property
            If Value > _BauteilDicke Then Value = _BauteilDicke
            prop.SetProperty(_DeckelDicke, Value)
        End Set
    End Property

    ''' <summary>
    ''' Überschreibt die geerbte Eigenschaft aus der Machart Platte Standard
    ''' </summary>
    Public Overrides Property BauteilDicke As Single
        Get
            Return _BauteilDicke
        End Get
        Set(ByVal Value As Single)
            ' The thickness is raised to at least DeckelDicke, so with DeckelDicke 12 a value of 5
            ' becomes 12. The field is set directly, without prop.SetProperty or the base setter.
            If Value < 0 Then Exit Property
            If Value < _DeckelDicke Then Value = _DeckelDicke
            _BauteilDicke = Value
        End Set
    End Property

    ''' <summary>
    ''' Überschreibt die geerbte Eigenschaft aus der Machart Platte Standard
    ''' </summary>
    Public Overrides Property BauteilLaenge As Single
        Get
            Return _BauteilLaenge
        End Get
        Set(ByVal Value As Single)
            ' Length is raised to at least twice the wall thickness: with WandDicke 12, the value
            ' 20 becomes 24. A negative value is ignored.
            If Value < 0 Then Exit Property
            If Value < 2 * _WandDicke Then Value = 2 * _WandDicke
            _BauteilLaenge = Value
        End Set
    End Property

    ''' <summary>
    ''' Überschreibt die geerbte Eigenschaft aus der Machart Platte Standard
    ''' </summary>
    Public Overrides Property BauteilBreite As Single
        Get
            Return _BauteilBreite
        End Get
        Set(ByVal Value As Single)
            ' Same lower bound of twice WandDicke for the width, also written straight to the
            ' field.
            If Value < 0 Then Exit Property
            If Value < 2 * _WandDicke Then Value = 2 * _WandDicke
            _BauteilBreite = Value
        End Set
    End Property
#End Region 'Properties


#Region "Constructors"
    ''' <summary>
    ''' Runs after MyBase.New and overwrites its values. WandDicke 12 stays below half of the
    ''' smaller plan size of 100, and DeckelDicke 12 stays below the thickness of 150.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        _WandDicke = 12
        _DeckelModus = cInputData.enDeckelModus.Unten
        _DeckelDicke = 12
        _BauteilDicke = 150
        _BauteilLaenge = 150
        _BauteilBreite = 100
        AddEventHandlers()
    End Sub
#End Region 'Constructors

#Region "Methods"
    ''' <summary>
    ''' Funktion, die alle Eigenschaften als XML-kodiert zurückgibt
    ''' </summary>
    Public Overrides Function GetXML() As String
        Dim erg As String = ""
        erg &= "<Geometry_SchachtRechteckig>"
        erg &= MyBase.GetXML
        erg &= "<WandDicke value='" & WandDicke.ToString(CultureInfo.InvariantCulture) & "'/>"
        ' The enum is written by name, and LoadXML turns that name back into the value with
        ' Enum.Parse.
        erg &= "<DeckelModus value='" & DeckelModus.ToString() & "'/>"
        erg &= "<DeckelDicke value='" & DeckelDicke.ToString(CultureInfo.InvariantCulture) & "'/>"
        erg &= "</Geometry_SchachtRechteckig>"
        Return erg
    End Function

    ''' <summary>
    ''' Expects the Geometry_SchachtRechteckig element. The base loads its Geometry_PlatteStandard
    ''' child, then the three sizes are read again from that child with fallbacks 150, 100 and 150.
    ''' </summary>
    Public Overrides Sub LoadXML(node As XmlNode)
        RemoveEventHandlers()
        MyBase.LoadXML(node.SelectSingleNode("Geometry_PlatteStandard"))
        _BauteilLaenge = Single.Parse(cXMLWorks.GetValue(node.SelectSingleNode("Geometry_PlatteStandard/BauteilLaenge"), 150).ToString.Replace(",", "."), CultureInfo.InvariantCulture)
        _BauteilBreite = Single.Parse(cXMLWorks.GetValue(node.SelectSingleNode("Geometry_PlatteStandard/BauteilBreite"), 100).ToString.Replace(",", "."), CultureInfo.InvariantCulture)
        _BauteilDicke = Single.Parse(cXMLWorks.GetValue(node.SelectSingleNode("Geometry_PlatteStandard/BauteilDicke"), 150).ToString.Replace(",", "."), CultureInfo.InvariantCulture)
        _WandDicke = Single.Parse(cXMLWorks.GetValue(node.SelectSingleNode("WandDicke"), 12).ToString.Replace(",", "."), CultureInfo.InvariantCulture)
        ' Enum.Parse returns Object, which Option Strict Off lets the assignment convert to the
        ' enum; the fallback is Unten. The setter is bypassed, so loading raises no
        ' DeckelModusChanged.
        _DeckelModus = [Enum].Parse(GetType(cInputData.enDeckelModus), cXMLWorks.GetValue(node.SelectSingleNode("DeckelModus"), cInputData.enDeckelModus.Unten))
        _DeckelDicke = Single.Parse(cXMLWorks.GetValue(node.SelectSingleNode("DeckelDicke"), 12).ToString.Replace(",", "."), CultureInfo.InvariantCulture)
        AddEventHandlers()
    End Sub


    ''' <summary>
    ''' Funktion zum Erzeugen eines Clones unter Verwendung der NichtOverridable Clone(CloneObj as <meldeFen.cBauteilData>) Funktion
    ''' </summary>
    Public Function Clone() As cGeometrie_SchachtRechteckig
        Dim erg As New cGeometrie_SchachtRechteckig
        CloneTo(erg)
        Return erg
    End Function

    ''' <summary>
    ''' SUB, welche die Eigenschaften dieser Instanz in die Eigenschaften der Instanz CloneObj kopiert.
    ''' </summary>
    ''' <param name="CloneObj">Referenz auf die zu klonende Instanz</param>
    Public Overloads Sub CloneTo(ByRef CloneObj As cGeometrie_SchachtRechteckig)
        ' The target's fields are written directly, so the target raises no DeckelModusChanged
        ' even when its mode differs.
        RemoveEventHandlers()
        MyBase.CloneTo(CloneObj)

        With CloneObj
            ._WandDicke = WandDicke
            ._DeckelModus = DeckelModus
            ._DeckelDicke = DeckelDicke
        End With

        AddEventHandlers()
    End Sub

    ''' <summary>
    ''' Liefert TRUE, wenn die Werte die selben sind.
    ''' </summary>
    Public Overloads Function DataEquals(data As cGeometrie_SchachtRechteckig) As Boolean
        ' Base values are compared first, then WandDicke, DeckelModus and DeckelDicke; any
        ' mismatch returns False.
        If data Is Nothing Then Return False
        If Not MyBase.DataEquals(data) Then Return False
        If WandDicke <> data.WandDicke Then Return False
        If DeckelModus <> data.DeckelModus Then Return False
        If DeckelDicke <> data.DeckelDicke Then Return False

        Return True
    End Function
#End Region 'Methods
End Class
