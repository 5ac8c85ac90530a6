''' <summary>
''' A ToolStrip that supplies the project explorer's command buttons and a drop-down button hosting
''' a data viewer. Button clicks become calls on a cDataBox, while events from the box and the
''' hosted viewer are relayed to the owner or to the buttons. The DataBox property must be set
''' before any command button is clicked, because ToolStrip_Click calls the box directly, and the
''' setter also hands the box to the hosted viewer. Paste starts disabled and turns on only when the
''' box raises EnablePasteButton. The drop-down normally closes when the viewer loses focus, but
''' that rule is suspended from the start of a delete or rename until it completes.
''' </summary>
Public Class ProjExplToolStrip
	Inherits ToolStrip

    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below follow whichever box is assigned; assigning
    ''' through DataBox moves those handlers to the new box.
    ''' </summary>
    Private WithEvents _DataBox As cDataBox

    Public WithEvents tsBtnShowHideProjExplorer As New ToolStripButton
    Public WithEvents tsSepSeparator2 As New ToolStripSeparator
    Public WithEvents tsBtnNewComponent As New ToolStripButton
    Public WithEvents tsBtnNewPosition As New ToolStripButton
    Public WithEvents tsBtnRename As New ToolStripButton
    Public WithEvents tsBtnDelete As New ToolStripButton
    Public WithEvents tsBtnCopy As New ToolStripButton
    Public WithEvents tsBtnPaste As New ToolStripButton
    Public WithEvents tsBtnAdoptPosition As New ToolStripButton
    Public WithEvents tsSepSeparator1 As New ToolStripSeparator
	Public WithEvents tsBtnDataViewer As New ToolStripDropDownButton
    Public WithEvents tsDataHost As New cProjExplTreeViewHostWithToolbar
    Public WithEvents tsDropDown As New ToolStripDropDown

    ''' <summary>
    ''' Silver marks the transparent pixels in the Copy, Paste and Delete images, and Magenta does
    ''' so in the other images.
    ''' </summary>
    Dim MyTransparentColor1 As Color = Color.Silver
    Dim MyTransparentColor2 As Color = Color.Magenta

    Public Event ShowHideProjExplorer()
    Public Event InvalidateInputArea()

    Public Property DataBox As cDataBox
        Get
            Return _DataBox
        End Get
        Set(ByVal value As cDataBox)
            _DataBox = value
            ' Keeps the hosted viewer working on the same box as the buttons.
            tsDataHost.DataBox = _DataBox
        End Set
    End Property

    Public Sub New()
        MyBase.New()

        ' Fills the tooltips from resources, including the hosted viewer's own strings.
        SetAppStrings()

        Font = New Font("Arial", 9)
        ' _DataBox is still Nothing during construction, so the real box only reaches the host
        ' through the property setter.
        tsDataHost.DataBox = DataBox
        tsSepSeparator2.Name = "tsSepSeparator2"
        tsDataHost.Size = New Size(236, 300)
        tsDropDown.Items.Add(tsDataHost)

        tsBtnDataViewer.Name = "tsDropDownDataViewer"
        tsBtnDataViewer.DisplayStyle = ToolStripItemDisplayStyle.Text
        tsBtnDataViewer.Font = New Font(Font, Drawing.FontStyle.Bold)
        tsBtnDataViewer.TextAlign = ContentAlignment.MiddleCenter
        tsBtnDataViewer.Text = "Current Choice"
        tsBtnDataViewer.AutoSize = False
		' AutoSize is off so the button keeps a fixed width of 240; its height is one less than
		' its current height.
		tsBtnDataViewer.Size = New Size(240, tsBtnDataViewer.Height - 1)
		tsBtnDataViewer.DropDown = tsDropDown
        Items.Add(tsBtnDataViewer)

        tsBtnNewComponent.Name = "tsBtnNewComponent"
        tsBtnNewComponent.Image = My.Resources.tpa3NewComponentHS
        Items.Add(tsBtnNewComponent)

        tsBtnNewPosition.Name = "tsBtnNewPosition"
        tsBtnNewPosition.Image = My.Resources.tpa3NewPositionHS
        tsBtnNewPosition.ImageTransparentColor = MyTransparentColor2
        Items.Add(tsBtnNewPosition)

        tsBtnRename.Name = "tsBtnRename"
        tsBtnRename.Image = My.Resources.tpa3RenameHS
        Items.Add(tsBtnRename)

        tsBtnCopy.Name = "tsBtnCopy"
        tsBtnCopy.Image = My.Resources.CopyHS
        tsBtnCopy.ImageTransparentColor = MyTransparentColor1
        Items.Add(tsBtnCopy)

        tsBtnPaste.Name = "tsBtnPaste"
        tsBtnPaste.Image = My.Resources.PasteHS
        tsBtnPaste.ImageTransparentColor = MyTransparentColor1
        tsBtnPaste.Enabled = False
        Items.Add(tsBtnPaste)

        tsBtnDelete.Name = "tsBtnDelete"
        tsBtnDelete.Image = My.Resources.DeleteHS
        tsBtnDelete.ImageTransparentColor = MyTransparentColor1
        Items.Add(tsBtnDelete)

        tsSepSeparator1.Name = "tsSepSeparator1"
        Items.Add(tsSepSeparator1)

        tsBtnShowHideProjExplorer.Name = "tsBtnShowHideProjExplorer"
        tsBtnShowHideProjExplorer.Image = My.Resources.ProjectExplorer
        tsBtnShowHideProjExplorer.ImageTransparentColor = MyTransparentColor2
        tsBtnShowHideProjExplorer.CheckOnClick = True
        tsBtnShowHideProjExplorer.Checked = True
        Items.Add(tsBtnShowHideProjExplorer)

        tsBtnAdoptPosition.Name = "tsBtnAdoptPosition"
        tsBtnAdoptPosition.Image = My.Resources.tpa3PositionCurrentHS
        tsBtnAdoptPosition.ImageTransparentColor = MyTransparentColor2

        ' Attached with AddHandler rather than Handles so it can be detached while a delete or
        ' rename is running.
        AddHandler tsDataHost.DataViewerLostFocus, AddressOf tsDataHost_DataViewerLostFocus
    End Sub

    Private Sub tsDataHost_InvalidateInputArea() Handles tsDataHost.InvalidateInputArea
        RaiseEvent InvalidateInputArea()
    End Sub

    ''' <summary>
    ''' The sender is identified by the Name assigned in the constructor, so each button needs a
    ''' unique name.
    ''' </summary>
    Public Sub ToolStrip_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsBtnNewComponent.Click, tsBtnNewPosition.Click,
		tsBtnRename.Click, tsBtnDelete.Click, tsBtnCopy.Click, tsBtnPaste.Click
		If TypeOf sender Is ToolStripButton Then
			Select Case DirectCast(sender, ToolStripButton).Name
				Case tsBtnNewComponent.Name : DataBox.AddNewComponent()
				Case tsBtnNewPosition.Name : DataBox.AddNewPosition()
				Case tsBtnRename.Name : DataBox.Rename()
				Case tsBtnDelete.Name : DataBox.Delete()
				Case tsBtnCopy.Name : DataBox.Copy()
				Case tsBtnPaste.Name : DataBox.Paste()
				Case tsBtnAdoptPosition.Name
			End Select
		End If
	End Sub

	Private Sub DataBox_EnablePasteButton() Handles _DataBox.EnablePasteButton
		' Within this class nothing disables Paste again, so once the box signals, Paste stays
		' enabled.
		If tsBtnPaste.Enabled = False Then tsBtnPaste.Enabled = True
	End Sub
	Private Sub DataBox_InvalidateDataViewer() Handles _DataBox.InvalidateDataViewer
		tsDataHost.Me_InvalidateDataViewer()
	End Sub

	Public Sub SetAppStrings()
		tsBtnNewComponent.ToolTipText = My.Resources.ProjExplToolStrip_ttNewComponent
		tsBtnNewPosition.ToolTipText = My.Resources.ProjExplToolStrip_ttNewPosition
		tsBtnRename.ToolTipText = My.Resources.ProjExplToolStrip_ttRename
		tsBtnCopy.ToolTipText = My.Resources.ProjExplToolStrip_ttCopy
		tsBtnPaste.ToolTipText = My.Resources.ProjExplToolStrip_ttPaste
		tsBtnDelete.ToolTipText = My.Resources.ProjExplToolStrip_ttDelete
		tsBtnShowHideProjExplorer.ToolTipText = My.Resources.ProjExplToolStrip_ttShowHideProjectExplorer
		tsBtnAdoptPosition.ToolTipText = My.Resources.ProjExplToolStrip_ttAdoptPosition
		tsDataHost.SetAppStrings()
	End Sub

	Private Sub tsBtnShowHideProjExplorer_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsBtnShowHideProjExplorer.Click
		RaiseEvent ShowHideProjExplorer()
	End Sub

	Private Sub tsBtnDataViewer_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsBtnDataViewer.Click
		' Moves focus into the hosted viewer unless the drop-down already has it, so that a later
		' loss of focus can close the drop-down.
		If tsDropDown.Focused = False Then tsDataHost.Focus()
	End Sub
	''' <summary>
	''' Runs only while attached; the delete and rename handlers below detach and reattach it.
	''' </summary>
	Private Sub tsDataHost_DataViewerLostFocus()
		tsDropDown.Close()
	End Sub

	''' <summary>
	''' Detaching keeps the drop-down open while a delete or rename is in progress, even if the
	''' viewer loses focus.
	''' </summary>
	Private Sub ProjExplDropDown_DeleteOrRenameStarted() Handles tsDataHost.DeleteStarted, tsDataHost.RenameStarted
		RemoveHandler tsDataHost.DataViewerLostFocus, AddressOf tsDataHost_DataViewerLostFocus
	End Sub
	''' <summary>
	''' Reattaches, so focus loss closes the drop-down again once the operation has finished.
	''' </summary>
	Private Sub ProjExplDropDown_DeleteOrRenameCompleted() Handles tsDataHost.DeleteCompleted, tsDataHost.RenameCompleted
		AddHandler tsDataHost.DataViewerLostFocus, AddressOf tsDataHost_DataViewerLostFocus
	End Sub

End Class
