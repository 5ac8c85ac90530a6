' Models a ribbed slab: a plate with a given thickness and two rib geometries, one along the
' length (X) and one along the width (Y), built on the standard plate geometry of the base class.
' Setting the length or width checks the new size. For the coffered type it also recounts the rib
' axes in that direction, then stores the value through prop, whose ValueChanged is wired up in
' the constructor. Changes inside either rib geometry are passed on as the slab's own
' ValueChanged. XML nests the base part and both rib geometries inside a RippenDecke element, and
' the two subclasses add one more wrapper element, fix the plate type and set default sizes.
Imports UBSolver.cSolver

''' <summary>
''' Beschreibt die Geometrie der Eingabe. Eigenschaften bzgl. Einwirkung sind  nicht hier enthalten.
''' </summary>


Public Class cRippenDecke
    Inherits cGeometrie_PlatteStandard

#Region "Properties"

    ''' <summary>
    ''' Both rib geometries are created in the constructor with this slab as owner, and
    ''' RippenGeometrie_ValueChanged passes on their ValueChanged events.
    ''' </summary>
    Public WithEvents RippenGeometrie_X As cRippenGeometrie
    Public WithEvents RippenGeometrie_Y As cRippenGeometrie

    Private _PlattenDicke As Single


#Region "Accessproperties"

    Property PlattenDicke() As Single
        Get
            Return _PlattenDicke
        End Get
        Set(ByVal value As Single)
            ' Stored through prop so that a change raises prop.ValueChanged; unlike length and
            ' width, the thickness gets no range check here.
            prop.SetProperty(_PlattenDicke, value)
        End Set
    End Property

    ' WandLänge
    Overrides Property BauteilLaenge As Single
        Get
            Return _BauteilLaenge
        End Get
        Set(ByVal value As Single)
            ' A negative input becomes 0 instead of being refused, and the clamped value must
            ' still pass IsValid together with the current width.
            If value < 0 Then value = 0
            Dim rc As New RectangleF(0, 0, value, _BauteilBreite)

            ' Exit Property skips everything below, so a refused size leaves the stored length and
            ' the axis counts as they were.
            If Not IsValid(rc) Then Exit Property

            With Me

                Select Case PlattenTyp

                    ' Pi plates get neither a length check nor an X recount; their constructor
                    ' sets the X rib geometry to zero.
                    Case enPlattenTyp.Pi
                        'Versatzmaß
                    Case enPlattenTyp.Kasettendecke
                        ' The length must hold at least one top rib width: with RippenBreiteOben =
                        ' 12, a length of 10 is refused.
                        If value < RippenGeometrie_X._RippenBreiteOben Then Exit Property
                        ' The recount runs before the value is stored, so the X axis count already
                        ' fits the new length when prop raises ValueChanged.
                        UpdateAchsenAnzahl_X(value)
                End Select

                prop.SetProperty(_BauteilLaenge, value)

            End With
        End Set
    End Property
    ' WandBreite
    Overrides Property BauteilBreite As Single
        Get
            Return _BauteilBreite
        End Get
        Set(ByVal value As Single)
            If value < 0 Then value = 0
            Dim rc As New RectangleF(0, 0, _BauteilLaenge, value)

            If Not IsValid(rc) Then Exit Property
            'Versatzmaß
            With Me
                Select Case PlattenTyp

                    Case enPlattenTyp.Pi
                        ' For Pi the width must reach past the first Y axis plus one top rib
                        ' width: with Achse(0) = 60 and RippenBreiteOben = 12, any width below 72
                        ' is refused.
                        If value < RippenGeometrie_Y.Achse(0) + RippenGeometrie_Y.RippenBreiteOben Then Exit Property

                    Case enPlattenTyp.Kasettendecke
                        If value < RippenGeometrie_Y.RippenBreiteOben Then Exit Property
                        ' The order is the same as in the length setter: the Y axis count is
                        ' updated before the width is stored.
                        UpdateAchsenAnzahl_Y(value)
                End Select


                prop.SetProperty(_BauteilBreite, value)
            End With
        End Set
    End Property



#End Region

#End Region


#Region "Methods"
#Region "EventHandler"
    Private Sub AddEventHandlers()
        AddHandler prop.ValueChanged, AddressOf Property_ValueChanged
    End Sub

    Private Sub RemoveEventHandlers()
        RemoveHandler prop.ValueChanged, AddressOf Property_ValueChanged
    End Sub
#End Region

#Region "Helpers"
    ''' <summary>
    ''' Counts the rib axes that fit along the length: one per full spacing Achse(0), plus one. It
    ''' then drops the last axis when the leftover piece is narrower than a top rib. The result goes
    ''' into RippenGeometrie_X._AchsenAnzahl.
    ''' </summary>
    Protected Sub UpdateAchsenAnzahl_X(ByVal bauteilLaenge As Single)
        Dim _AchsenAnzahl As Integer
        ' Example: length 500 with axis spacing 80 gives Floor(500 / 80) = 6, plus 1 = 7 axes. The
        ' remainder 500 Mod 80 = 20 then decides between 7 and 6.
        _AchsenAnzahl = CInt(Math.Floor(bauteilLaenge / RippenGeometrie_X.Achse(0))) + 1
        ' A length shorter than one spacing gives Floor = 0 and so a single axis, which is kept
        ' without the remainder test.
        If _AchsenAnzahl < 2 Then ' Wenn die Deckenlänge kleiner als das Felder-Breite ist
            ' Ohne Rippen
            RippenGeometrie_X._AchsenAnzahl = _AchsenAnzahl
        Else
            ' Reached only with at least two axes: the leftover after the last full spacing
            ' decides whether the count is kept or lowered by one.
            If ((bauteilLaenge Mod RippenGeometrie_X.Achse(0)) >= RippenGeometrie_X.RippenBreiteOben) Then
                ' Rest bleibt bestehen
                RippenGeometrie_X._AchsenAnzahl = _AchsenAnzahl
            Else
                ' Rest verschwindet oder kleiner als Schattenfuge
                RippenGeometrie_X._AchsenAnzahl = _AchsenAnzahl - 1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Works like UpdateAchsenAnzahl_X, for the width and the Y ribs. Example: width 250, spacing
    ''' 60 and top rib width 12 give Floor(4.17) + 1 = 5; the remainder 10 is below 12, so 4 axes
    ''' are stored.
    ''' </summary>
    Protected Sub UpdateAchsenAnzahl_Y(ByVal bauteilBreite As Single)
        Dim _AchsenAnzahl As Integer
        _AchsenAnzahl = CInt(Math.Floor(bauteilBreite / RippenGeometrie_Y.Achse(0))) + 1
        If _AchsenAnzahl < 2 Then ' Wenn die Deckenbreite kleiner als das Felder-Breite ist
            ' Ohne Rippen
            RippenGeometrie_Y._AchsenAnzahl = _AchsenAnzahl
        Else
            If ((bauteilBreite Mod RippenGeometrie_Y.Achse(0)) >= RippenGeometrie_Y.RippenBreiteOben) Then
                ' Rest bleibt bestehen
                RippenGeometrie_Y._AchsenAnzahl = _AchsenAnzahl
            Else
                ' Rest verschwindet oder kleiner als Schattenfuge
                RippenGeometrie_Y._AchsenAnzahl = _AchsenAnzahl - 1
            End If
        End If
    End Sub
#End Region

#Region "New"
    ''' <summary>
    ''' Defaults are written to fields, so no setter rule or axis recount runs here; the subclasses
    ''' compute the axis counts after this constructor.
    ''' </summary>
    Sub New()
        RippenGeometrie_X = New cRippenGeometrie(Me)
        RippenGeometrie_Y = New cRippenGeometrie(Me)
        _PlattenDicke = 12.0

        _BauteilBreite = 250
        _BauteilLaenge = 250
        _BauteilDicke = 62
        AddEventHandlers()
    End Sub

#End Region


    ''' <summary>
    ''' Lets listeners of the slab see changes made inside either rib geometry, with that rib
    ''' geometry as sender.
    ''' </summary>
    Private Sub RippenGeometrie_ValueChanged(sender As Object) Handles RippenGeometrie_X.ValueChanged, RippenGeometrie_Y.ValueChanged
        FireValueChanged(sender)
    End Sub


    Overrides Function GetXML() As String
        Dim sXml As String = ""
        ' LoadXML reads back this layout: the base XML, then PlattenDicke, then each rib geometry
        ' inside its own wrapper element.
        sXml += "<RippenDecke>"
        sXml += MyBase.GetXML
        'PlattenDicke
        sXml += "<PlattenDicke value='" & PlattenDicke.ToString(System.Globalization.CultureInfo.InvariantCulture) & "'/>"
        sXml += "<RippenGeometrie_X>"
        sXml += RippenGeometrie_X.GetXML
        sXml += "</RippenGeometrie_X>"
        sXml += "<RippenGeometrie_Y>"
        sXml += RippenGeometrie_Y.GetXML
        sXml += "</RippenGeometrie_Y>"
        sXml += "</RippenDecke>"
        Return sXml
    End Function

    Overrides Sub LoadXML(ByVal node As Xml.XmlNode)

        ' The handlers stay detached while fields are overwritten, and Finally attaches them again
        ' even if parsing throws.
        RemoveEventHandlers() ' disable events
        Try

        ' node must be the RippenDecke element written by GetXML; the base part is read from its
        ' Geometry_PlatteStandard child.
        MyBase.LoadXML(node.SelectSingleNode("Geometry_PlatteStandard"))
        'PlattenDicke
        With Me

            ' The value is written straight to the field, so no event fires and no size rule is
            ' checked. Commas are turned into points first, so a value stored with a decimal comma
            ' still parses under the invariant culture.
            ._PlattenDicke = Single.Parse(meldeFen.cXMLWorks.GetValue(node.SelectSingleNode("PlattenDicke"), 15).ToString.Replace(",", "."), System.Globalization.CultureInfo.InvariantCulture)

            ' Rippengeometrie
            .RippenGeometrie_X.LoadXML(node.SelectSingleNode("RippenGeometrie_X/RippenGeometrie"))
            ' Each path expects the rib geometry's own GetXML to write a RippenGeometrie element
            ' inside the wrapper that GetXML writes. The axis counts are not recomputed here.
            .RippenGeometrie_Y.LoadXML(node.SelectSingleNode("RippenGeometrie_Y/RippenGeometrie"))


        End With
        Finally
            AddEventHandlers() ' enable events
        End Try
    End Sub

#Region "Clone"
    ''' <summary>
    ''' returns clone of cRippenDecke
    ''' </summary>
    Function Clone() As cRippenDecke
        ' Always creates a plain cRippenDecke, even when called on one of the subclasses.
        Dim value As New cRippenDecke
        CloneTo(value)
        Return value
    End Function


    ''' <summary>
    ''' clones one cRippenDecke to another
    ''' </summary>
    ''' <param name="CloneObj">be sure already have a valid instance like: new cRippenDecke()</param>
    Sub CloneTo(ByRef CloneObj As cRippenDecke)
        ' Only this instance's prop handler is detached; the target keeps its handlers while it is
        ' filled.
        RemoveEventHandlers() ' remove events
        With CloneObj
            ' The target is passed to the base CloneTo through a variable of the base type and
            ' then assigned back to CloneObj.
            Dim bcVal As cGeometrie_PlatteStandard = CloneObj
            MyBase.CloneTo(bcVal)
            CloneObj = bcVal
            ._PlattenDicke = _PlattenDicke
            ' The rib geometries are copied into the target's existing instances, so the target's
            ' WithEvents subscriptions on them stay in place.
            RippenGeometrie_X.CloneTo(.RippenGeometrie_X)
            RippenGeometrie_Y.CloneTo(.RippenGeometrie_Y)

        End With
        AddEventHandlers() ' add events
    End Sub
#End Region

#Region "TestDataEquals"

    Public Function DataEquals(data As cRippenDecke) As Boolean
        If data Is Nothing Then Return False
        If Not MyBase.DataEquals(data) Then Return False ' from base class
        ' The thickness is compared exactly, without a tolerance, and the first difference ends
        ' the comparison.
        If Not PlattenDicke = data.PlattenDicke Then Return False


        If Not RippenGeometrie_X.DataEquals(data.RippenGeometrie_X) Then Return False
        If Not RippenGeometrie_Y.DataEquals(data.RippenGeometrie_Y) Then Return False

        Return True

    End Function

#End Region

#End Region

End Class

''' <summary>
''' A coffered slab, with ribs in both directions. Its constructor runs after the cRippenDecke
''' constructor, so the rib geometries and the default width of 250 already exist when the axis
''' counts are computed.
''' </summary>
Public Class cGeometrie_PlatteKasettendecke
    Inherits cRippenDecke
#Region "New"
    Sub New()
        _PlattenTyp = enPlattenTyp.Kasettendecke

        ' AchsenAnzahl x die Rippen neben einander, AchsenAnzahl y die Rippen zueinander

        _BauteilLaenge = 500
        ' The length was set through the field, which skips the setter's recount, so both counts
        ' are computed here from length 500 and width 250.
        UpdateAchsenAnzahl_X(_BauteilLaenge)
        UpdateAchsenAnzahl_Y(_BauteilBreite)

    End Sub

#End Region

#Region "Xml"

    Overrides Function GetXML() As String
        Dim sXml As String = ""

        sXml += "<Geometry_PlatteKasettendecke>"
        sXml += MyBase.GetXML
        sXml += "</Geometry_PlatteKasettendecke>"
        Return sXml
    End Function

    Overrides Sub LoadXML(node As Xml.XmlNode)
        ' Expects its own Geometry_PlatteKasettendecke element and passes the RippenDecke child,
        ' nested as GetXML writes it, on to the base.
        MyBase.LoadXML(node.SelectSingleNode("RippenDecke"))


    End Sub
#End Region


End Class

''' <summary>
''' A Pi slab, with ribs along the width only: the X rib geometry is set to zero and only the Y axis
''' count is computed, from the default width 250.
''' </summary>
Public Class cGeometrie_PlattePi
    Inherits cRippenDecke

#Region "New"
    Sub New()
        _PlattenTyp = enPlattenTyp.Pi
        With RippenGeometrie_X
            ._Achse = 0
            ._AchsenAnzahl = 0
            ._RippenHoehe = 0
            ._RippenBreiteOben = 0
            ._RippenBreiteUnten = 0
        End With
        _BauteilLaenge = 500

        UpdateAchsenAnzahl_Y(_BauteilBreite)

    End Sub

#End Region

#Region "Xml"

    Overrides Function GetXML() As String
        Dim sXml As String = ""

        sXml += "<Geometry_PlattePi>"
        sXml += MyBase.GetXML
        sXml += "</Geometry_PlattePi>"
        Return sXml
    End Function

    Overrides Sub LoadXML(node As Xml.XmlNode)
        MyBase.LoadXML(node.SelectSingleNode("RippenDecke"))

    End Sub
#End Region

End Class
