' Holds an ordered list of linear loads whose Num values follow list position and tracks a
' selected index. Loads added through AddLoad or InsertLoad have their ValueChanged hooked, so a
' change inside one load is re-raised with that load as sender. Add, insert and remove raise
' ValueChanged with the list as sender.
Imports SellaVia
Public Class cLinearLoadList
    Inherits List(Of cLinearLoad)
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
    Public Shadows Sub AddLoad(obj As cLinearLoad)
        MyBase.Add(obj)
        AddHandler obj.ValueChanged, AddressOf cLinearLoad_ValueChanged
        RaiseEvent ValueChanged(Me)
    End Sub
    Public Sub InsertLoad(index As Integer, obj As cLinearLoad)
        MyBase.Insert(index, obj)
        AddHandler obj.ValueChanged, AddressOf cLinearLoad_ValueChanged
        ' Every load is renumbered from 1. For example, inserting at index 1 into loads numbered
        ' 1, 2, 3 gives the new load Num 2 and shifts the old ones to 3 and 4.
        For i As Integer = 0 To Me.Count - 1
            Me.Item(i).Num = i + 1
        Next
        Me._SelectedIndex = index
        RaiseEvent ValueChanged(Me)
    End Sub
    Public Sub RemoveLoadAt(index As Integer)
        RemoveHandler Me.Item(index).ValueChanged, AddressOf cLinearLoad_ValueChanged
        MyBase.RemoveAt(index)
        For i As Integer = 0 To Me.Count - 1
            Me.Item(i).Num = i + 1
        Next
        ' An emptied list leaves the selection at 0, because Math.Max(0, -1) is 0.
        If Me._SelectedIndex >= Me.Count Then Me._SelectedIndex = Math.Max(0, Me.Count - 1)
        RaiseEvent ValueChanged(Me)
    End Sub
    Public Sub New()
        AddEventHandlers()
    End Sub
    Private Sub cLinearLoad_ValueChanged(sender As Object)
        RaiseEvent ValueChanged(sender)
    End Sub

    Public Sub AddEventHandlers()
    End Sub
    Public Sub RemoveEventHandlers()
    End Sub
#End Region
End Class
