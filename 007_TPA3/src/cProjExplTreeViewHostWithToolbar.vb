''' <summary>
''' Hosts a project-explorer drop-down inside a tool strip and relays its events outward. The
''' constructor creates the hosted control, and the base class calls the subscribe and unsubscribe
''' overrides when that control is attached or detached. Delete and invalidate notifications are
''' shared on both sides, so listeners get them without a reference to this host. Rename
''' notifications stay per instance. Data-box access, focus and app-string setup are passed straight
''' to the inner control.
''' </summary>
Public Class cProjExplTreeViewHostWithToolbar
    Inherits System.Windows.Forms.ToolStripControlHost

    Public Sub New()
        ' The instance built here becomes the base Control, which wProjectExplorer later casts
        ' back, so the cast cannot fail.
        MyBase.New(New ProjExplDropDown)
        wProjectExplorer.Dock = DockStyle.Fill
    End Sub

    Public ReadOnly Property wProjectExplorer() As ProjExplDropDown
        Get
            Return DirectCast(Control, ProjExplDropDown)
        End Get
    End Property

    Public Property DataBox() As cDataBox
        Get
            Return wProjectExplorer.DataBox
        End Get
        Set(ByVal value As cDataBox)
            wProjectExplorer.DataBox = value
        End Set
    End Property

    Public Sub Me_InvalidateDataViewer()
        ' Reaches through the drop-down to its inner tree view rather than asking the drop-down
        ' itself.
        wProjectExplorer.tvProjectExplorer.Me_InvalidateDataViewer()
    End Sub

    Protected Overrides Sub OnSubscribeControlEvents(ByVal c As Control)

        'Register winform control event handler with host control
        'and cast it to the control to work with it strongly typed.
        MyBase.OnSubscribeControlEvents(c)

        ' Wire up the host event...using the hosted control.
        Dim proj As ProjExplDropDown
        proj = CType(c, ProjExplDropDown)

        ' These events are Shared on ProjExplDropDown, so they are attached by type; every host
        ' instance adds its own handler and re-raises the event. With two hosts attached, one
        ' drop-down event reaches listeners of this class twice.
        AddHandler ProjExplDropDown.InvalidateDataViewer, AddressOf HandleInvalidateDataViewer
        AddHandler ProjExplDropDown.InvalidateInputArea, AddressOf HandleInvalidateInputArea
        AddHandler ProjExplDropDown.DataViewerLostFocus, AddressOf HandleDataViewerLostFocus

        AddHandler ProjExplDropDown.DeleteStarted, AddressOf HandleDeleteStarted
        AddHandler ProjExplDropDown.DeleteCompleted, AddressOf HandleDeleteCompleted

        ' Rename events belong to the instance, so they are attached through the cast reference.
        AddHandler proj.RenameStarted, AddressOf HandleRenameStarted
        AddHandler proj.RenameCompleted, AddressOf HandleRenameCompleted
    End Sub

    Protected Overrides Sub OnUnsubscribeControlEvents(ByVal c As Control)

        ' Unwire from the hosted control's event you wired to in OnSubscribeControlEvents
        MyBase.OnUnsubscribeControlEvents(c)

        Dim proj As ProjExplDropDown
        proj = CType(c, ProjExplDropDown)

        ' Each RemoveHandler must mirror an AddHandler above. Until it runs, the shared event
        ' keeps this host referenced and keeps relaying.
        RemoveHandler ProjExplDropDown.InvalidateDataViewer, AddressOf HandleInvalidateDataViewer
        RemoveHandler ProjExplDropDown.InvalidateInputArea, AddressOf HandleInvalidateInputArea
        RemoveHandler ProjExplDropDown.DataViewerLostFocus, AddressOf HandleDataViewerLostFocus

        RemoveHandler ProjExplDropDown.DeleteStarted, AddressOf HandleDeleteStarted
        RemoveHandler ProjExplDropDown.DeleteCompleted, AddressOf HandleDeleteCompleted

        RemoveHandler proj.RenameStarted, AddressOf HandleRenameStarted
        RemoveHandler proj.RenameCompleted, AddressOf HandleRenameCompleted
    End Sub

    Public Shared Event InvalidateDataViewer()
    Private Sub HandleInvalidateDataViewer()
        RaiseEvent InvalidateDataViewer()
    End Sub

    Public Shared Event InvalidateInputArea()
    Private Sub HandleInvalidateInputArea()
        RaiseEvent InvalidateInputArea()
    End Sub

    Public Shared Event DataViewerLostFocus()
    Private Sub HandleDataViewerLostFocus()
        RaiseEvent DataViewerLostFocus()
    End Sub

    Public Shared Event DeleteStarted()
    Private Sub HandleDeleteStarted()
        RaiseEvent DeleteStarted()
    End Sub
    Public Shared Event DeleteCompleted()
    Private Sub HandleDeleteCompleted()
        RaiseEvent DeleteCompleted()
    End Sub

    ''' <summary>
    ''' Instance events, unlike the Shared ones above, so listeners need the host object.
    ''' </summary>
    Public Event RenameStarted()
    Private Sub HandleRenameStarted()
        RaiseEvent RenameStarted()
    End Sub

    Public Event RenameCompleted()
    Private Sub HandleRenameCompleted()
        RaiseEvent RenameCompleted()
    End Sub

    Private Sub cProjectExplorerTreeViewHost2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        ' Focus given to the tool-strip item is moved to the tree view inside the drop-down, so
        ' keyboard input lands there.
        wProjectExplorer.tvProjectExplorer.Focus()
    End Sub

    Public Sub SetAppStrings()
        wProjectExplorer.SetAppStrings()
    End Sub

End Class
