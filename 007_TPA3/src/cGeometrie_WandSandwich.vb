' Holds the geometry of a layered wall as a list of wall layers. By default there are three
' layers, and the middle one is nearly weightless and has no breadth or length. Changes from the
' layer list and from prop are both raised again as this object's ValueChanged. GetXML writes two
' flags and then every layer in order. LoadXML rebuilds the list from that layout, while cloning
' copies the flags and each layer into new cWall objects; both finish by calling
' UpdateParentElementsOfOpenings on the list.
Imports UBSolver.cSolver

''' <summary>
''' Beschreibt die Geometrie der Eingabe. Eigenschaften bzgl. Einwirkung sind  nicht hier enthalten.
''' </summary>

Public Class cGeometrie_WandSandwich

#Region "Properties"

    ''' <summary>
    ''' Declared WithEvents, so List_ValueChanged passes on changes from the list through its
    ''' Handles clause, without AddEventHandlers.
    ''' </summary>
    Private WithEvents _liWandSchichten As New cWallList
    Public Event ValueChanged(ByVal sender As Object)


#Region "Accessproperties"
    Property WandSchichten As cWallList
        Get
            Return _liWandSchichten
        End Get
        Set(ByVal value As cWallList)
            prop.SetProperty(_liWandSchichten, (value))
        End Set
    End Property

#End Region

#End Region

#Region "Methods"

#Region "EventHandler"
    Protected WithEvents prop As New meldeFen.cProperty
    Protected Sub Property_ValueChanged(ByVal sender As Object)
        RaiseEvent ValueChanged(sender)
    End Sub

    Public Sub AddEventHandlers()
        AddHandler prop.ValueChanged, AddressOf Property_ValueChanged
    End Sub

    ''' <summary>
    ''' Detaches only the prop handler; List_ValueChanged is bound by Handles and keeps passing on
    ''' list changes.
    ''' </summary>
    Public Sub RemoveEventHandlers()
        RemoveHandler prop.ValueChanged, AddressOf Property_ValueChanged
    End Sub
    Private Sub List_ValueChanged(ByVal sender As Object) Handles _liWandSchichten.ValueChanged
        RaiseEvent ValueChanged(sender)
    End Sub
#End Region

#Region "New"
    Sub New()

        ' Default sandwich: outer layers 20 and 12 thick with SpezGewicht 25 around a middle layer
        ' 10 thick with weight 0.001 and zero breadth and length. Each AddWallLayer comes before
        ' the writes to that index, so indexes 0 to 2 are valid.
        WandSchichten.AddWallLayer(New cWall)
        WandSchichten(0)._Num = 1
        WandSchichten(0)._BauteilDicke = 20
        WandSchichten(0)._SpezGewicht = 25
        WandSchichten.AddWallLayer(New cWall)
        WandSchichten(1)._Num = 2
        WandSchichten(1)._BauteilDicke = 10
        WandSchichten(1)._SpezGewicht = 0.001
        WandSchichten(1)._BauteilBreite = 0
        WandSchichten(1)._BauteilLaenge = 0
        WandSchichten.AddWallLayer(New cWall)
        WandSchichten(2)._Num = 3
        WandSchichten(2)._BauteilDicke = 12
        WandSchichten(2)._SpezGewicht = 25

        WandSchichten.UpdateGesamtDicke()

        AddEventHandlers()
    End Sub

#End Region
#Region "Xml"

    Overridable Function GetXML() As String
        Dim sXml As String = ""
        sXml += "<Geometry_WandSandwich>"

        ' Boolean.ToString writes True or False, which LoadXML reads back with GetValue, passing
        ' True.
        sXml += "<WandschichtenDeckungsgleich value='" & WandSchichten.WandschichtenDeckungsgleich.ToString & "'/>"
        sXml += "<AussparungenDeckungsgleich value='" & WandSchichten.AussparungenDeckungsgleich.ToString & "'/>"
        sXml += "<WallLayers>"
        For Each Wand As cWall In WandSchichten
            sXml += Wand.GetXML
        Next
        sXml += "</WallLayers>"

        sXml += "</Geometry_WandSandwich>"
        Return sXml
    End Function

    Overridable Sub LoadXML(node As Xml.XmlNode)
        RemoveEventHandlers()
        ' The flags are written to the underscored members, not to the properties that GetXML
        ' reads.
        WandSchichten._bWandschichtenDeckungsgleich = meldeFen.cXMLWorks.GetValue(node.SelectSingleNode("WandschichtenDeckungsgleich"), True)
        WandSchichten._bAussparungenDeckungsgleich = meldeFen.cXMLWorks.GetValue(node.SelectSingleNode("AussparungenDeckungsgleich"), True)
        ' The old layers are removed before the loop, so the loaded layers fully replace the list.
        WandSchichten.Clear()
        For Each n As Xml.XmlNode In node.SelectSingleNode("WallLayers").ChildNodes
            Dim bWand As New cWall
            bWand.LoadXML(n)
            WandSchichten.Add(bWand)
        Next
        ' Runs only after every layer from the file has been added to the list.
        WandSchichten.UpdateParentElementsOfOpenings()
        AddEventHandlers()
    End Sub
#End Region

#Region "Clone"
    ''' <summary>
    ''' returns clone of cGeometrie_WandSandwich
    ''' </summary>
    Function Clone() As cGeometrie_WandSandwich
        Dim value As New cGeometrie_WandSandwich
        CloneTo(value)
        Return value
    End Function


    ''' <summary>
    ''' clones one cGeometrie_WandSandwich to another
    ''' </summary>
    ''' <param name="CloneObj">be sure already have a valid instance like: new cGeometrie_WandSandwich()</param>
    Sub CloneTo(ByRef CloneObj As cGeometrie_WandSandwich)
        RemoveEventHandlers() ' remove events
        With CloneObj
            .WandSchichten._bWandschichtenDeckungsgleich = WandSchichten._bWandschichtenDeckungsgleich
            .WandSchichten._bAussparungenDeckungsgleich = WandSchichten._bAussparungenDeckungsgleich
            .WandSchichten.Clear()
            ' Each target layer is a new cWall that the source layer copies itself into, so the
            ' two sandwiches share no cWall instances.
            For i As Integer = 0 To WandSchichten.Count - 1
                .WandSchichten.Add(New cWall)
                WandSchichten.Item(i).CloneTo(.WandSchichten(i))
            Next
            ' The target's selection is reset to the first layer, whatever the source had
            ' selected.
            .WandSchichten.SelectedIndex = 0
            .WandSchichten.UpdateParentElementsOfOpenings()
        End With
        AddEventHandlers() ' add events
    End Sub
#End Region

#Region "TestDataEquals"

    Public Function DataEquals(data As cGeometrie_WandSandwich) As Boolean
        If data Is Nothing Then Return False
        If Not WandSchichten.WandschichtenDeckungsgleich = data.WandSchichten.WandschichtenDeckungsgleich Then Return False
        If Not WandSchichten.AussparungenDeckungsgleich = data.WandSchichten.AussparungenDeckungsgleich Then Return False
        ' The count check comes first, so the indexed loop below stays within the range of data's
        ' list.
        If WandSchichten.Count <> data.WandSchichten.Count Then Return False

        For i As Integer = 0 To WandSchichten.Count - 1
            If Not WandSchichten.Item(i).DataEquals(data.WandSchichten(i)) Then Return False
        Next

        Return True

    End Function

#End Region

#End Region

End Class
