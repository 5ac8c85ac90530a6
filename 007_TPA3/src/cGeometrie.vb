''' <summary>
''' Models three component geometries on top of the plate base class: a round shaft whose cover can
''' sit at the top or the bottom, a pipe, and a rectangular beam. The property setters ignore
''' negative values and clamp paired dimensions against each other. LoadXML and CloneTo write the
''' backing fields directly, so they skip that clamping. GetXML nests the base class XML inside a
''' class-specific element, and LoadXML reads it back from the child Geometry_PlatteStandard plus
''' the class's own elements, so the two must change together. The shaft and the pipe detach their
''' event handlers around loading and copying, then reattach them.
''' </summary>
Public Class cGeometrie_SchachtRund
    Inherits cGeometrie_PlatteStandard


#Region "Delegates"

    ''' <summary>
    ''' Raised only when DeckelModus really changes, and the argument passed is the new mode value
    ''' rather than the geometry object.
    ''' </summary>
    Public Event DeckelModusChanged(sender As Object)
#End Region

#Region "Properties"

    ''' <summary>
    ''' The defaults 100 and 120 already satisfy the inner ≤ outer rule that the diameter setters
    ''' keep.
    ''' </summary>
    Private _DurchmesserInnen As Single = 100
    Private _DurchmesserAussen As Single = 120
    Private _DeckelModus As cInputData.enDeckelModus = cInputData.enDeckelModus.Unten
    ''' <summary>
    ''' The default of 12 is below the thickness of 150 set in the constructor, so the cover ≤
    ''' thickness rule holds from construction on.
    ''' </summary>
    Private _DeckelDicke As Single = 12

    ''' <summary>
    ''' Innendurchmesser.
    ''' </summary>
    Public Property DurchmesserInnen As Single
        Get
            Return Me._DurchmesserInnen
        End Get
        Set(value As Single)
            If value < 0 Then Exit Property
            ' Clamping makes the order of updates matter. With inner 100 and outer 120, setting
            ' inner 50 and then outer 60 gives 50/60. Setting outer 60 first raises it to 100,
            ' giving 50/100.
            If value > Me.DurchmesserAussen Then value = Me.DurchmesserAussen
            prop.SetProperty(_DurchmesserInnen, value)
        End Set
    End Property
    ''' <summary>
    ''' Aussendurchmesser.
    ''' </summary>
    Public Property DurchmesserAussen As Single
        Get
            Return Me._DurchmesserAussen
        End Get
        Set(value As Single)
            If value < 0 Then Exit Property
            ' An outer diameter below the inner one is raised to it; for example, outer 90 with
            ' inner 100 stores 100.
            If value < Me.DurchmesserInnen Then value = Me.DurchmesserInnen
            prop.SetProperty(_DurchmesserAussen, value)
        End Set
    End Property

    ''' <summary>
    ''' Geschlossen Oben / Unten.
    ''' </summary>
    Public Property DeckelModus As cInputData.enDeckelModus
        Get
            Return Me._DeckelModus
        End Get
        Set(value As cInputData.enDeckelModus)
            ' Assigning the current value returns early, so no event fires.
            If Me._DeckelModus = value Then Exit Property
            Me._DeckelModus = value
            RaiseEvent DeckelModusChanged(Me._DeckelModus)
        End Set
    End Property

    Public Property DeckelDicke As Single
        Get
            Return Me._DeckelDicke
        End Get
        Set(value As Single)
            If value < 0 Then Exit Property
            ' Caps the cover at the component thickness; for example, 200 with thickness 150
            ' stores 150.
            If value > Me._BauteilDicke Then value = Me._BauteilDicke
            prop.SetProperty(_DeckelDicke, value)
        End Set
    End Property

    Public Overrides Property BauteilDicke As Single
        Get
            Return Me._BauteilDicke
        End Get
        Set(value As Single)
            If value < 0 Then Exit Property
            ' Overrides the base property so the thickness cannot drop under the cover; for
            ' example, 10 with cover 12 stores 12.
            If value < Me._DeckelDicke Then value = Me._DeckelDicke
            prop.SetProperty(Me._BauteilDicke, value)
        End Set
    End Property
#End Region

#Region "Constructor"
    Public Sub New()
        MyBase.New()
        ' Writes the field directly, bypassing the setter's clamp.
        Me._BauteilDicke = 150
        AddEventHandlers()
    End Sub

#End Region

#Region "Functions"
    Public Overrides Function GetXML() As String
        Dim ret As String = ""
        ret &= "<Geometry_SchachtRund>"
        ret &= MyBase.GetXML
        ' InvariantCulture keeps a dot as the decimal separator (for example 120.5), so the text
        ' is the same under any locale.
        ret &= "<DurchmesserAussen value='" & Me.DurchmesserAussen.ToString(System.Globalization.CultureInfo.InvariantCulture) & "'/>"
        ret &= "<DurchmesserInnen value='" & Me.DurchmesserInnen.ToString(System.Globalization.CultureInfo.InvariantCulture) & "'/>"
        ret &= "<DeckelModus value='" & Me.DeckelModus.ToString() & "'/>"
        ret &= "<DeckelDicke value='" & Me.DeckelDicke.ToString(System.Globalization.CultureInfo.InvariantCulture) & "'/>"
        ret &= "</Geometry_SchachtRund>"
        Return ret
    End Function

    Public Overrides Sub LoadXML(node As System.Xml.XmlNode)
        ' Handlers stay detached until every field is read.
        RemoveEventHandlers()
        MyBase.LoadXML(node.SelectSingleNode("Geometry_PlatteStandard"))
        ' After the base load, the length is read again with a fallback of 200 when the element is
        ' missing. Replacing commas lets "120,5" parse as 120.5.
        Me._BauteilLaenge = Single.Parse(meldeFen.cXMLWorks.GetValue(node.SelectSingleNode("Geometry_PlatteStandard/BauteilLaenge"), 200).ToString.Replace(",", "."), System.Globalization.CultureInfo.InvariantCulture)
        ' Fields are assigned directly, so values from the file are taken without clamping or the
        ' DeckelModusChanged event.
        Me._DurchmesserAussen = Single.Parse(meldeFen.cXMLWorks.GetValue(node.SelectSingleNode("DurchmesserAussen"), 120).ToString.Replace(",", "."), System.Globalization.CultureInfo.InvariantCulture)
        Me._DurchmesserInnen = Single.Parse(meldeFen.cXMLWorks.GetValue(node.SelectSingleNode("DurchmesserInnen"), 100).ToString.Replace(",", "."), System.Globalization.CultureInfo.InvariantCulture)
        ' GetXML writes the mode by its enum name, and it is parsed back by name, with Unten as
        ' the fallback.
        Me._DeckelModus = System.Enum.Parse(GetType(cInputData.enDeckelModus), meldeFen.cXMLWorks.GetValue(node.SelectSingleNode("DeckelModus"), cInputData.enDeckelModus.Unten))
        Me._DeckelDicke = Single.Parse(meldeFen.cXMLWorks.GetValue(node.SelectSingleNode("DeckelDicke"), 12).ToString.Replace(",", "."), System.Globalization.CultureInfo.InvariantCulture)
        AddEventHandlers()
    End Sub

    Public Shadows Function Clone() As cGeometrie_SchachtRund
        Dim ret As New cGeometrie_SchachtRund
        ' Starts from a default instance whose fields CloneTo then overwrites.
        CloneTo(ret)
        Return ret
    End Function

    Public Shadows Sub CloneTo(ByRef CloneObj As cGeometrie_SchachtRund)
        ' Detaches this instance's handlers during the copy. The clone's fields are set directly,
        ' so neither its setters nor its event run.
        RemoveEventHandlers()
        MyBase.CloneTo(CloneObj)
        With CloneObj
            ._DurchmesserAussen = Me.DurchmesserAussen
            ._DurchmesserInnen = Me.DurchmesserInnen
            ._DeckelModus = Me.DeckelModus
            ._DeckelDicke = Me.DeckelDicke
        End With
        AddEventHandlers()
    End Sub

    Public Shadows Function DataEquals(data As cGeometrie_SchachtRund) As Boolean
        If data Is Nothing Then Return False
        ' The base fields are compared first, then the shaft's own fields with exact Single
        ' equality.
        If Not MyBase.DataEquals(data) Then Return False

        If Not Me.DurchmesserAussen = data.DurchmesserAussen Then Return False
        If Not Me.DurchmesserInnen = data.DurchmesserInnen Then Return False
        If Not Me.DeckelModus = data.DeckelModus Then Return False
        If Not Me.DeckelDicke = data.DeckelDicke Then Return False
        Return True
    End Function


#End Region

End Class


Public Class cGeometrie_Rohr
    Inherits cGeometrie_PlatteStandard

#Region "Properties"

    ''' <summary>
    ''' Same defaults and inner ≤ outer rule as the round shaft.
    ''' </summary>
    Private _DurchmesserInnen As Single = 100
    Private _DurchmesserAussen As Single = 120

    Public Property DurchmesserInnen As Single
        Get
            Return Me._DurchmesserInnen
        End Get
        Set(value As Single)
            If value < 0 Then Exit Property
            ' Same clamping as the shaft, so the order of updates matters in the same way.
            If value > Me.DurchmesserAussen Then value = Me.DurchmesserAussen
            prop.SetProperty(_DurchmesserInnen, value)
        End Set
    End Property
    Public Property DurchmesserAussen As Single
        Get
            Return Me._DurchmesserAussen
        End Get
        Set(value As Single)
            If value < 0 Then Exit Property
            If value < Me.DurchmesserInnen Then value = Me.DurchmesserInnen
            prop.SetProperty(_DurchmesserAussen, value)
        End Set
    End Property

#End Region

#Region "Constructor"
    Public Sub New()
        MyBase.New()
        ' A length of 200 matches the fallback used in LoadXML.
        Me._BauteilLaenge = 200
        AddEventHandlers()
    End Sub

#End Region

#Region "Functions"
    Public Overrides Function GetXML() As String
        Dim ret As String = ""
        ret &= "<Geometry_Rohr>"
        ret &= MyBase.GetXML
        ret &= "<DurchmesserAussen value='" & Me.DurchmesserAussen.ToString(System.Globalization.CultureInfo.InvariantCulture) & "'/>"
        ret &= "<DurchmesserInnen value='" & Me.DurchmesserInnen.ToString(System.Globalization.CultureInfo.InvariantCulture) & "'/>"
        ret &= "</Geometry_Rohr>"
        Return ret
    End Function

    Public Overrides Sub LoadXML(node As System.Xml.XmlNode)
        RemoveEventHandlers()
        MyBase.LoadXML(node.SelectSingleNode("Geometry_PlatteStandard"))
        ' Reads the length again from the base element with fallback 200. The diameters follow
        ' with fallbacks 120 and 100, without clamping.
        Me._BauteilLaenge = Single.Parse(meldeFen.cXMLWorks.GetValue(node.SelectSingleNode("Geometry_PlatteStandard/BauteilLaenge"), 200).ToString.Replace(",", "."), System.Globalization.CultureInfo.InvariantCulture)
        Me._DurchmesserAussen = Single.Parse(meldeFen.cXMLWorks.GetValue(node.SelectSingleNode("DurchmesserAussen"), 120).ToString.Replace(",", "."), System.Globalization.CultureInfo.InvariantCulture)
        Me._DurchmesserInnen = Single.Parse(meldeFen.cXMLWorks.GetValue(node.SelectSingleNode("DurchmesserInnen"), 100).ToString.Replace(",", "."), System.Globalization.CultureInfo.InvariantCulture)
        AddEventHandlers()
    End Sub

    Public Shadows Function Clone() As cGeometrie_Rohr
        Dim ret As New cGeometrie_Rohr
        CloneTo(ret)
        Return ret
    End Function

    Public Shadows Sub CloneTo(ByRef CloneObj As cGeometrie_Rohr)
        RemoveEventHandlers()
        ' Base fields first, then the two diameters, written straight into the clone's backing
        ' fields.
        MyBase.CloneTo(CloneObj)
        With CloneObj
            ._DurchmesserAussen = Me.DurchmesserAussen
            ._DurchmesserInnen = Me.DurchmesserInnen
        End With
        AddEventHandlers()
    End Sub

    Public Shadows Function DataEquals(data As cGeometrie_Rohr) As Boolean
        If data Is Nothing Then Return False
        If Not MyBase.DataEquals(data) Then Return False

        ' Exact Single comparison, so values that differ only by rounding count as unequal.
        If Not Me.DurchmesserAussen = data.DurchmesserAussen Then Return False
        If Not Me.DurchmesserInnen = data.DurchmesserInnen Then Return False
        Return True
    End Function


#End Region

End Class

''' <summary>
''' Adds no fields of its own; it differs from the base only in its defaults and its XML wrapper
''' element. Unlike the other two classes, it neither calls AddEventHandlers in its constructor nor
''' detaches handlers in LoadXML.
''' </summary>
Public Class cGeometrie_BalkenRechteck
    Inherits cGeometrie_PlatteStandard

#Region "Constructor"
    Public Sub New()
        MyBase.New()
        Me._BauteilLaenge = 500
        Me._BauteilBreite = 30
        ' Sets fields directly, so the defaults 500/30/50 skip any setter checks.
        Me._BauteilDicke = 50
    End Sub
#End Region

#Region "Functions"
    Public Overrides Function GetXML() As String
        Dim ret As String = ""
        ret &= "<Geometry_BalkenRechteck>"
        ret &= MyBase.GetXML
        ret &= "</Geometry_BalkenRechteck>"
        Return ret
    End Function

    Public Overrides Sub LoadXML(node As System.Xml.XmlNode)
        MyBase.LoadXML(node.SelectSingleNode("Geometry_PlatteStandard"))
        ' After the base load, length, width and thickness are read again with the beam defaults
        ' 500, 30 and 50 as fallbacks, overwriting what the base load assigned.
        Me._BauteilLaenge = Single.Parse(meldeFen.cXMLWorks.GetValue(node.SelectSingleNode("Geometry_PlatteStandard/BauteilLaenge"), 500).ToString.Replace(",", "."), System.Globalization.CultureInfo.InvariantCulture)
        Me._BauteilBreite = Single.Parse(meldeFen.cXMLWorks.GetValue(node.SelectSingleNode("Geometry_PlatteStandard/BauteilBreite"), 30).ToString.Replace(",", "."), System.Globalization.CultureInfo.InvariantCulture)
        Me._BauteilDicke = Single.Parse(meldeFen.cXMLWorks.GetValue(node.SelectSingleNode("Geometry_PlatteStandard/BauteilDicke"), 50).ToString.Replace(",", "."), System.Globalization.CultureInfo.InvariantCulture)
    End Sub
#End Region

End Class
