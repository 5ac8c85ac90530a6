' Keeps an ordered list of point loads whose Num values track their position, together with a
' selected index. AddLoad and InsertLoad hook each load's ValueChanged, so per-load changes are
' forwarded with the load as sender. Add, insert and remove raise the event with the list itself
' as sender. Loads put in through inherited List methods are not hooked.
Imports SellaVia

Public Class cPointLoadList
    Inherits List(Of cPointLoad)
#Region "Events"
    Public Event ValueChanged(sender As Object)
#End Region
#Region "Properties"
    Private _SelectedIndex As Integer = 0
    Public Property SelectedIndex As Integer
        Get
            Return _SelectedIndex
        End Get
        Set(value As Integer)
            _SelectedIndex = value
        End Set
    End Property
#End Region
#Region "Shared-Subs/Function"
#End Region
#Region "Subs/Function"
    ''' <summary>
    ''' Appending does not renumber, so the new load keeps whatever Num it came with.
    ''' </summary>
    Public Shadows Sub AddLoad(obj As cPointLoad)
        MyBase.Add(obj)
        AddHandler obj.ValueChanged, AddressOf cLoad_ValueChanged
        RaiseEvent ValueChanged(Me)
    End Sub
    Public Sub InsertLoad(index As Integer, obj As cPointLoad)
        MyBase.Insert(index, obj)
        AddHandler obj.ValueChanged, AddressOf cLoad_ValueChanged
        For i As Integer = 0 To Me.Count - 1
            Me.Item(i).Num = i + 1
        Next
        ' The inserted load becomes the selection, whatever was selected before.
        Me._SelectedIndex = index
        RaiseEvent ValueChanged(Me)
    End Sub
    ''' <summary>
    ''' Nums are rebuilt as 1..Count; e.g. removing index 0 from three loads turns Nums 2, 3
    ''' into 1, 2. A selection past the end moves to the new last load.
    ''' </summary>
    Public Sub RemoveLoadAt(index As Integer)
        ' Detaching has to happen while the load is still reachable at index. An invalid index
        ' throws here, before the list changes.
        RemoveHandler Me.Item(index).ValueChanged, AddressOf cLoad_ValueChanged
        MyBase.RemoveAt(index)
        For i As Integer = 0 To Me.Count - 1
            Me.Item(i).Num = i + 1
        Next
        If Me._SelectedIndex >= Me.Count Then Me._SelectedIndex = Math.Max(0, Me.Count - 1)
        RaiseEvent ValueChanged(Me)
    End Sub
    Public Sub New()
        AddEventHandlers()
    End Sub
#End Region
#Region "Eventhandler"
    Private Sub cLoad_ValueChanged(sender As Object)
        RaiseEvent ValueChanged(sender)
    End Sub
#End Region
    Public Sub AddEventHandlers()
    End Sub
    Public Sub RemoveEventHandlers()
    End Sub

End Class
