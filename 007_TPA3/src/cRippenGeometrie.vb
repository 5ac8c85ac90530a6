' Holds the rib layout of a ribbed slab (axis spacing, axis count, rib height, and bottom and top
' rib width) and keeps these values consistent with each other when they are set. The Achse setter
' reads PlattenTyp from the parent passed to the constructor, and for Kasettendecke it recomputes
' AchsenAnzahl, which has no setter of its own. Property writes go through prop, whose
' ValueChanged is passed on as this class's ValueChanged. LoadXML detaches that link while it
' writes fields directly. GetXML and LoadXML use the same element names.
Imports meldeFen

Public Class cRippenGeometrie

#Region "Declarations"
    ''' <summary>
    ''' Handler for an event, when a field of Me-Object was changed
    ''' </summary>
    Public Delegate Sub ValueChangedEventHandler(ByVal sender As Object)
    ''' <summary>
    ''' Handler for an event, when a field of Me-Object was changed
    ''' </summary>
    Public Event ValueChanged As ValueChangedEventHandler
#End Region

#Region "Properties"
    Friend _Achse As Single = 120
    Friend _AchsenAnzahl As Integer = 2
    Friend _RippenHoehe As Single = 50
    Friend _RippenBreiteUnten As Single = 17
    Friend _RippenBreiteOben As Single = 22

#End Region

#Region "PublicFunctions"

    ''' <summary>
    ''' elementLaenge matters only to the setter; the getter ignores it. For Pi and Kasettendecke
    ''' the spacing must lie between the top rib width and elementLaenge minus that width, so length
    ''' 500 with top width 22 allows 22 to 478, and any other value is ignored. Because
    ''' elementLaenge defaults to 0, setting Achse for these two types without passing the length
    ''' always fails the check. Other types accept any non-negative value and leave AchsenAnzahl
    ''' unchanged.
    ''' </summary>
    Public Property Achse(Optional ByVal elementLaenge As Single = 0) As Single
        Get
            Return _Achse
        End Get
        Set(ByVal value As Single)
            If value < 0 Then Exit Property
            Select Case _ParentElement.PlattenTyp
                Case cGeometrie_PlatteStandard.enPlattenTyp.Pi
                    If value > (elementLaenge - _RippenBreiteOben) Or value < _RippenBreiteOben Then Exit Property
                Case cGeometrie_PlatteStandard.enPlattenTyp.Kasettendecke
                    If value > (elementLaenge - _RippenBreiteOben) Or value < _RippenBreiteOben Then Exit Property
                    ' Axis count from length and spacing. Example: length 500 and spacing 120 give
                    ' Floor(500 / 120) + 1 = 5. The remainder 500 Mod 120 = 20 is below a top width of
                    ' 22, so the count becomes 4. A remainder of at least the top width keeps the
                    ' extra axis.
                    Dim tmpAchsenAnzahl As Integer = (CInt(Math.Floor(elementLaenge / value)) + 1)
                    ' A raw count below 2 is kept as it is, without the remainder adjustment.
                    If tmpAchsenAnzahl < 2 Then
                        _AchsenAnzahl = tmpAchsenAnzahl
                    Else
                        If (elementLaenge Mod value) >= _RippenBreiteOben Then
                            _AchsenAnzahl = tmpAchsenAnzahl
                        Else
                            _AchsenAnzahl = tmpAchsenAnzahl - 1
                        End If
                    End If
            End Select
            prop.SetProperty(_Achse, value)
        End Set
    End Property
    Public ReadOnly Property AchsenAnzahl() As Integer
        Get
            Return _AchsenAnzahl
        End Get
    End Property

    Public Property RippenHoehe() As Single
        Get
            Return _RippenHoehe
        End Get
        Set(ByVal value As Single)
            If value < 0 Then Exit Property
            prop.SetProperty(_RippenHoehe, value)
        End Set
    End Property

    Public Property RippenBreiteUnten() As Single
        Get
            Return _RippenBreiteUnten
        End Get
        Set(ByVal value As Single)
            If value < 0 Then Exit Property
            ' The bottom width is capped at the top width; with a top width of 22, a request of 30
            ' stores 22.
            If value > _RippenBreiteOben Then value = _RippenBreiteOben
            prop.SetProperty(_RippenBreiteUnten, value)
        End Set
    End Property

    Public Property RippenBreiteOben() As Single
        Get
            Return _RippenBreiteOben
        End Get
        Set(ByVal value As Single)
            If value < 0 Then Exit Property
            ' The top width is capped at the axis spacing. If the top width then falls below the
            ' bottom width, the bottom width is lowered to match by a direct field write, which
            ' raises no event of its own. Example: with bottom 17, setting the top to 15 leaves
            ' both at 15.
            If value > _Achse Then value = _Achse
            prop.SetProperty(_RippenBreiteOben, value)
            If value < _RippenBreiteUnten Then _RippenBreiteUnten = value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' This must be set before the Achse setter runs, because that setter reads PlattenTyp through
    ''' it.
    ''' </summary>
    Dim _ParentElement As cRippenDecke
    Public Property ParentElement() As cRippenDecke
        Get
            Return _ParentElement
        End Get
        Set(ByVal value As cRippenDecke)
            _ParentElement = value
        End Set
    End Property

#Region "PropertyEventHandling"
    Protected WithEvents prop As cProperty = New cProperty
    Protected Sub Property_ValueChanged(ByVal sender As Object)
        RaiseEvent ValueChanged(sender)
    End Sub

    Private Sub AddEventHandlers()
        AddHandler prop.ValueChanged, AddressOf Property_ValueChanged
    End Sub

    Private Sub RemoveEventHandlers()
        RemoveHandler prop.ValueChanged, AddressOf Property_ValueChanged
    End Sub
#End Region

    ''' <summary>
    ''' AchsenAnzahl is written as stored, and LoadXML reads it back rather than recomputing it from
    ''' the spacing.
    ''' </summary>
    Public Overridable Function GetXML() As String

        Dim tmpXML As String = ""
        tmpXML &= "<RippenGeometrie>"
        tmpXML &= "<Achse value='" & Me.Achse().ToString(Globalization.CultureInfo.InvariantCulture) & "'/>"
        tmpXML &= "<AchsenAnzahl value='" & Me.AchsenAnzahl.ToString() & "'/>"
        tmpXML &= "<RippenHoehe value='" & Me.RippenHoehe.ToString(Globalization.CultureInfo.InvariantCulture) & "'/>"
        tmpXML &= "<RippenBreiteUnten value='" & Me.RippenBreiteUnten.ToString(Globalization.CultureInfo.InvariantCulture) & "'/>"
        tmpXML &= "<RippenBreiteOben value='" & Me.RippenBreiteOben.ToString(Globalization.CultureInfo.InvariantCulture) & "'/>"
        tmpXML &= "</RippenGeometrie>"
        Return tmpXML
    End Function

    ''' <summary>
    ''' Missing elements fall back to 60, 2, 30, 15 and 10, not to the field defaults. Values are
    ''' stored without the setters' range checks or the width and count adjustments.
    ''' </summary>
    Public Overridable Sub LoadXML(ByVal node As Xml.XmlNode)
        'Prevent cProperty-Events from firering
        RemoveEventHandlers()
        _Achse = Single.Parse(cXMLWorks.GetValue(node.SelectSingleNode("Achse"), 60).ToString().Replace(",", "."), Globalization.CultureInfo.InvariantCulture)
        _AchsenAnzahl = cXMLWorks.GetValue(node.SelectSingleNode("AchsenAnzahl"), 2)
        _RippenHoehe = Single.Parse(cXMLWorks.GetValue(node.SelectSingleNode("RippenHoehe"), 30).ToString().Replace(",", "."), Globalization.CultureInfo.InvariantCulture)
        _RippenBreiteUnten = Single.Parse(cXMLWorks.GetValue(node.SelectSingleNode("RippenBreiteUnten"), 15).ToString().Replace(",", "."), Globalization.CultureInfo.InvariantCulture)
        _RippenBreiteOben = Single.Parse(cXMLWorks.GetValue(node.SelectSingleNode("RippenBreiteOben"), 10).ToString().Replace(",", "."), Globalization.CultureInfo.InvariantCulture)
        AddEventHandlers()
    End Sub


    ''' <summary>
    ''' The copy keeps the same parent reference. CloneTo writes fields directly, so none of the
    ''' adjustment logic runs again.
    ''' </summary>
    Public Function Clone() As cRippenGeometrie
        Dim obj As cRippenGeometrie = New cRippenGeometrie(_ParentElement)
        Me.CloneTo(obj)
        Return obj
    End Function

    Public Sub CloneTo(ByRef CloneObj As cRippenGeometrie)
        RemoveEventHandlers()
        With CloneObj
            ._Achse = Me._Achse
            ._AchsenAnzahl = Me._AchsenAnzahl
            ._RippenHoehe = Me._RippenHoehe
            ._RippenBreiteUnten = Me._RippenBreiteUnten
            ._RippenBreiteOben = Me._RippenBreiteOben
        End With
        AddEventHandlers()
    End Sub

    ''' <summary>
    ''' Compares the five stored values with exact equality; ParentElement is not compared.
    ''' </summary>
    Public Function DataEquals(ByVal data As cRippenGeometrie) As Boolean
        If data Is Nothing Then Return False

        If Me.Achse() <> data.Achse() Then Return False
        If Me.AchsenAnzahl <> data.AchsenAnzahl Then Return False
        If Me.RippenHoehe <> data.RippenHoehe Then Return False
        If Me.RippenBreiteUnten <> data.RippenBreiteUnten Then Return False
        If Me.RippenBreiteOben <> data.RippenBreiteOben Then Return False

        Return True
    End Function

    Public Sub New(myParentElement As cRippenDecke)
        _ParentElement = myParentElement
        AddEventHandlers()
    End Sub
End Class
