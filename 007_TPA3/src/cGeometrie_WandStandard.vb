' Wraps a single wall as geometry and passes on both its own prop changes and the wall's changes
' as ValueChanged. The wall's event is wired by hand, so each place that replaces the wall
' detaches the handlers from the old wall and attaches them to the new one. GetXML writes the wall
' inside a Geometry_WandStandard element, and LoadXML reads the wall back from that element's
' first child.
Imports UBSolver.cSolver

''' <summary>
''' Beschreibt die Geometrie der Eingabe. Eigenschaften bzgl. Einwirkung sind  nicht hier enthalten.
''' </summary>

Public Class cGeometrie_WandStandard

#Region "Properties"

    Private WithEvents _Wand As New cWall
    Public Event ValueChanged(ByVal sender As Object)
    Public Property Wand As cWall
        Get
            Return _Wand
        End Get
        Set(ByVal value As cWall)
            ' Detaching first stops the replaced wall from passing on its changes; the event
            ' raised afterwards has the new wall as sender.
            RemoveEventHandlers()
            _Wand = value
            AddEventHandlers()
            RaiseEvent ValueChanged(_Wand)
        End Set
    End Property
#Region "Accessproperties"


#End Region

#End Region

#Region "Methods"

#Region "EventHandler"
    Protected WithEvents prop As New meldeFen.cProperty
    Protected Sub Property_ValueChanged(ByVal sender As Object)
        RaiseEvent ValueChanged(sender)
    End Sub

    ''' <summary>
    ''' Must be paired with RemoveEventHandlers, because calling AddHandler twice would run each
    ''' handler twice per event.
    ''' </summary>
    Public Sub AddEventHandlers()
        AddHandler prop.ValueChanged, AddressOf Property_ValueChanged
        AddHandler _Wand.ValueChanged, AddressOf List_ValueChanged
    End Sub

    Public Sub RemoveEventHandlers()
        RemoveHandler prop.ValueChanged, AddressOf Property_ValueChanged
        RemoveHandler _Wand.ValueChanged, AddressOf List_ValueChanged
    End Sub
    Private Sub List_ValueChanged(ByVal sender As Object)
        RaiseEvent ValueChanged(sender)
    End Sub
#End Region

#Region "New"
    Sub New()

        AddEventHandlers()
    End Sub

#End Region
#Region "Xml"

    Overridable Function GetXML() As String
        Dim sXml As String = ""
        sXml += "<Geometry_WandStandard>"
        sXml += _Wand.GetXML

        sXml += "</Geometry_WandStandard>"
        Return sXml
    End Function

    Overridable Sub LoadXML(node As Xml.XmlNode)
        RemoveEventHandlers()
        ' The new wall replaces the old one while the handlers are detached, so only the new wall
        ' is subscribed below.
        _Wand = New cWall
        ' Looks up a child named like node's first child, which returns that first child: the wall
        ' element written by GetXML.
        _Wand.LoadXML(node.SelectSingleNode(node.ChildNodes(0).LocalName))

        AddEventHandlers()
    End Sub
#End Region

#Region "Clone"
    ''' <summary>
    ''' returns clone of cGeometrie_WandStandard
    ''' </summary>
    Function Clone() As cGeometrie_WandStandard
        Dim value As New cGeometrie_WandStandard
        CloneTo(value)
        Return value
    End Function


    ''' <summary>
    ''' clones one cGeometrie_WandStandard to another
    ''' </summary>
    ''' <param name="CloneObj">be sure already have a valid instance like: new cGeometrie_WandStandard()</param>
    Sub CloneTo(ByRef CloneObj As cGeometrie_WandStandard)
        RemoveEventHandlers() ' remove events
        With CloneObj

            ' Copies into the target's existing wall, so the target's subscription on that wall
            ' stays in place.
            _Wand.CloneTo(.Wand)

        End With
        AddEventHandlers() ' add events
    End Sub
#End Region

#Region "TestDataEquals"

    Public Function DataEquals(data As cGeometrie_WandStandard) As Boolean
        If data Is Nothing Then Return False

        ' Compares data's private wall field directly rather than through the Wand property.
        If Not _Wand.DataEquals(data._Wand) Then Return False

        Return True

    End Function

#End Region

#End Region

End Class
