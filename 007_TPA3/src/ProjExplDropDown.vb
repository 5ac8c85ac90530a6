' ProjExplDropDown combines a project-explorer tree view and its tool strip, handing both the same
' cDataBox and relaying their events outward as its own. Five of the relayed events are Shared, so
' listeners attach to the class rather than to one instance, while rename events stay per
' instance. DoToolbar enables tool-strip buttons from the clipboard and selection state of the
' data box, and SetAppStrings fills button tooltips from resources.
Imports System.Windows.Forms.ToolStripItem

Public Class ProjExplDropDown

#Region "Local Stuff"

    Private WithEvents _DataBox As cDataBox
    ''' <summary>
    ''' Setting this also rebinds the WithEvents handler for InvalidateDataViewer, and passes the
    ''' same box to the tree view and tool strip so all three act on one shared state.
    ''' </summary>
    Public Property DataBox() As cDataBox
        Set(ByVal Value As cDataBox)
            _DataBox = Value
            Me.tvProjectExplorer.DataBox = _DataBox
            Me.tsProjectExplorer.DataBox = _DataBox
        End Set
        Get
            Return _DataBox
        End Get
    End Property

#End Region

#Region "Events Passed"

    ''' <summary>
    ''' Because these are Shared, any instance raising them reaches every class-level subscriber.
    ''' </summary>
    Public Shared Event InvalidateDataViewer()
    Public Shared Event InvalidateInputArea()
    Public Shared Event DataViewerLostFocus()
    Public Shared Event DeleteStarted()
    Public Shared Event DeleteCompleted()
    Public Event RenameStarted()
    Public Event RenameCompleted()

    Private Sub HandleInvalidateDataViewer() Handles _DataBox.InvalidateDataViewer
        RaiseEvent InvalidateDataViewer()
    End Sub
    Private Sub HandleInvalidateInputArea() Handles tvProjectExplorer.InvalidateInputArea
        RaiseEvent InvalidateInputArea()
    End Sub
    ''' <summary>
    ''' The tree view's focus loss is reported under the data-viewer name, with sender and arguments
    ''' dropped.
    ''' </summary>
    Private Sub HandleDataViewerLostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvProjectExplorer.LostFocus
        RaiseEvent DataViewerLostFocus()
    End Sub
    Private Sub HandleDeleteStarted() Handles tsProjectExplorer.DeleteStarted
        RaiseEvent DeleteStarted()
    End Sub
    Private Sub HandleDeleteCompleted() Handles tsProjectExplorer.DeleteCompleted
        RaiseEvent DeleteCompleted()
    End Sub
    Private Sub HandleRenameStarted() Handles tvProjectExplorer.RenameStarted
        RaiseEvent RenameStarted()
    End Sub
    Private Sub HandleRenameCompleted() Handles tvProjectExplorer.RenameCompleted
        RaiseEvent RenameCompleted()
    End Sub
#End Region

#Region "unused"

    Private Sub DoToolbar()
        ' Exits when either the tool strip or the data box is not set, since every later step
        ' reads both.
        If tsProjectExplorer Is Nothing Or DataBox Is Nothing Then Exit Sub
        Dim item As ToolStripItem
        ' First pass: Paste is enabled only if the clipboard holds a component or a position, and
        ' every other item is enabled.
        For Each item In tsProjectExplorer.Items
            If item.Name = tsProjectExplorer.tsBtnPaste.Name Then
                If DataBox.ClipboardComponent Is Nothing And DataBox.ClipboardPosition Is Nothing Then
                    item.Enabled = False
                Else
                    item.Enabled = True
                End If
            Else
                item.Enabled = True
            End If
        Next
        ' Second pass narrows this: a selected position disables new and paste, while a component
        ' named "root" cannot be deleted or renamed.
        If DataBox.CurrentPosition Is Nothing = False Then
            If DataBox.CurrentPosition.IsSelected Then
                With tsProjectExplorer
                    .tsBtnNewComponent.Enabled = False
                    .tsBtnNewPosition.Enabled = False
                    .tsBtnPaste.Enabled = False
                End With
            Else
                If DataBox.CurrentComponent.Name = "root" Then
                    With tsProjectExplorer
                        .tsBtnDelete.Enabled = False
                        .tsBtnRename.Enabled = False
                    End With
                Else
                End If
            End If
        Else
            If DataBox.CurrentComponent.Name = "root" Then
                With tsProjectExplorer
                    .tsBtnDelete.Enabled = False
                    .tsBtnRename.Enabled = False
                End With
            Else
            End If
        End If


    End Sub

#End Region

#Region "Handle Phrases"

    ''' <summary>
    ''' Tooltip texts come from My.Resources, so they follow the resource culture in effect at the
    ''' time of the call.
    ''' </summary>
    Public Sub SetAppStrings()

        tsProjectExplorer.tsBtnNewComponent.ToolTipText = My.Resources.ProjExplToolStrip_ttNewComponent
        tsProjectExplorer.tsBtnNewPosition.ToolTipText = My.Resources.ProjExplToolStrip_ttNewPosition
        tsProjectExplorer.tsBtnRename.ToolTipText = My.Resources.ProjExplToolStrip_ttRename
        tsProjectExplorer.tsBtnCopy.ToolTipText = My.Resources.ProjExplToolStrip_ttCopy
        tsProjectExplorer.tsBtnPaste.ToolTipText = My.Resources.ProjExplToolStrip_ttPaste
        tsProjectExplorer.tsBtnDelete.ToolTipText = My.Resources.ProjExplToolStrip_ttDelete

    End Sub

#End Region


End Class
