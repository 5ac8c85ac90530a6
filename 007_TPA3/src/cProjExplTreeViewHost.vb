Public Class cProjExplTreeViewHost

    Inherits System.Windows.Forms.ToolStripControlHost

    Public Sub New()

        ' The hosted control is created here and never replaced, so the casts below always
        ' succeed.
        MyBase.New(New ProjExplTreeView)
        ' Call further initialization on the Winform control here.
        tvProjectExplorer.Dock = DockStyle.Fill
    End Sub

    ' Expose the control strongly typed
    ' Clients can use this property to access properties, methods,
    ' and so forth in addition to the base host class members that
    ' you explicitly expose.
    Public ReadOnly Property tvProjectExplorer() As ProjExplTreeView
        Get
            Return DirectCast(Control, ProjExplTreeView)
        End Get
    End Property

    Public Property DataBox() As cDataBox
        Get
            Return tvProjectExplorer.DataBox
        End Get
        Set(ByVal value As cDataBox)
            tvProjectExplorer.DataBox = value
        End Set
    End Property

    Public Sub Me_InvalidateDataViewer()
        tvProjectExplorer.Me_InvalidateDataViewer()
    End Sub

    Protected Overrides Sub OnSubscribeControlEvents(ByVal c As Control)

        ' Register winform control event handler with host control' 
        'and cast it to the control to work with it strongly typed.'
        MyBase.OnSubscribeControlEvents(c)

        ' Wire up the host event...using the hosted control.'
        Dim proj As ProjExplTreeView
        ' c is the hosted control; any other type would throw an InvalidCastException.
        proj = CType(c, ProjExplTreeView)

        ' Shared events, so this host hears every ProjExplTreeView, not just its own. Only these
        ' two notices are forwarded.
        AddHandler ProjExplTreeView.InvalidateDataViewer, AddressOf HandleInvalidateDataViewer
        AddHandler ProjExplTreeView.InvalidateInputArea, AddressOf HandleInvalidateInputArea
    End Sub

    Protected Overrides Sub OnUnsubscribeControlEvents(ByVal c As Control)

        ' Unwire from the hosted control's event you wired to in
        ' OnSubscribeControlEvents.
        MyBase.OnUnsubscribeControlEvents(c)

        Dim proj As ProjExplTreeView
        proj = CType(c, ProjExplTreeView)


        ' Must match the AddHandler calls, or a removed host keeps receiving the Shared events.
        RemoveHandler ProjExplTreeView.InvalidateDataViewer, AddressOf HandleInvalidateDataViewer
        RemoveHandler ProjExplTreeView.InvalidateInputArea, AddressOf HandleInvalidateInputArea
    End Sub

    ''' <summary>
    ''' Shared, so listeners attach through the class name.
    ''' </summary>
    Public Shared Event InvalidateDataViewer()
    Private Sub HandleInvalidateDataViewer()

        RaiseEvent InvalidateDataViewer()
    End Sub

    Public Shared Event InvalidateInputArea()
    Private Sub HandleInvalidateInputArea()

        RaiseEvent InvalidateInputArea()
    End Sub

End Class
