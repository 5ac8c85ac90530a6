''' <summary>
''' Shows a cDataBox's hierarchy of components and positions as tree nodes, with the root node
''' captioned by the project name, and keeps the data box's current component and position in step
''' with the selected node. The whole tree is rebuilt from RootComponent on each invalidation, and
''' selection is then restored by name. Selecting a node writes the matching item back into the data
''' box, swaps icons, hides context-menu items that do not apply, sets a main-form button caption
''' and raises InvalidateInputArea. Renaming, context-menu commands and drag-and-drop change the
''' data model first and then rebuild the tree. Nodes are tied to data only by name: each node's
''' Name equals its data item's name, and lookups take the first match.
''' </summary>
Public Class ProjExplTreeView
    Inherits TreeView

    ''' <summary>
    ''' The Handles clauses below for EnableLabelEdit, EnablePasteButton and InvalidateDataViewer
    ''' attach to whatever object is assigned through DataBox. Most handlers use DataBox and its
    ''' CurrentComponent without null checks, so both must be set before the tree raises events.
    ''' </summary>
    Private WithEvents _DataBox As cDataBox
    Public Property DataBox() As cDataBox
        Get
            Return Me._DataBox
        End Get

        Set(ByVal value As cDataBox)
            Me._DataBox = value
        End Set
    End Property

    ''' <summary>
    ''' Shared by every instance. It is set on each mouse-down to the node under the cursor, or to
    ''' Nothing over empty space.
    ''' </summary>
    Public Shared UserNode As TreeNode

    ''' <summary>
    ''' Drag state. MyDropComponent or MyDropPosition is filled in DragEnter from the dragged node;
    ''' the position lookup runs only when no component matched, so at most one of them is set.
    ''' MyTargetComponent is filled in DragOver, and DragDrop reads all three.
    ''' </summary>
    Private MyTargetComponent As cDataComponent = Nothing
    Private MyDropPosition As cDataElement = Nothing
    Private MyDropComponent As cDataComponent = Nothing
    ''' <summary>
    ''' SetAppStrings adds the six items in a fixed order: 0 new component, 1 new position, 2
    ''' rename, 3 copy, 4 paste, 5 delete. Me_AfterSelect hides items by these indexes, so the order
    ''' must not change.
    ''' </summary>
    Private WithEvents MyContextMenu As New ContextMenuStrip

    Private WithEvents tsMnuItem_NewComponent As New ToolStripMenuItem
    Private WithEvents tsMnuItem_NewPosition As New ToolStripMenuItem
    Private WithEvents tsMnuItem_Rename As New ToolStripMenuItem
    Private WithEvents tsMnuItem_Copy As New ToolStripMenuItem
    Private WithEvents tsMnuItem_Paste As New ToolStripMenuItem
    Private WithEvents tsMnuItem_Delete As New ToolStripMenuItem

    ''' <summary>
    ''' The constructor fills this list and assigns it to ImageList. Its keys are the strings used
    ''' for ImageKey and SelectedImageKey throughout the class.
    ''' </summary>
    Private MyImageList As New ImageList

#Region "Events"

    ''' <summary>
    ''' These events are shared, so a raise from any instance reaches the handlers of every
    ''' instance.
    ''' </summary>
    Public Shared Event InvalidateDataViewer()
    Public Shared Event InvalidateInputArea()
    ''' <summary>
    ''' This is raised only by the focused tree. Its handler rebuilds only trees that are not
    ''' focused, so the tree that acted does not rebuild itself.
    ''' </summary>
    Public Shared Event InvalidateDataViewerAfterAction()

    Public Event RenameStarted()
    ''' <summary>
    ''' Raised at the end of each label edit that passes the null-label and selection checks,
    ''' including rejected names. It is not raised when a duplicate name reopens editing.
    ''' </summary>
    Public Event RenameCompleted()

#End Region


#Region "Private Methods"

    ''' <summary>
    ''' Starts an in-place rename of the selected node, but only while this tree has focus. The name
    ''' comes from the selected component or, failing that, the selected position; if neither is
    ''' selected, nothing happens. LabelEdit is switched on here and off again in Me_AfterLabelEdit.
    ''' </summary>
    Private Sub DataBox_EnableLabelEdit() Handles _DataBox.EnableLabelEdit
        If Me.Focused Then
            Dim MyString As String = ""
            If Me._DataBox.CurrentComponent.IsSelected Then
                MyString = Me._DataBox.CurrentComponent.Name
            ElseIf Me._DataBox.CurrentPosition.IsSelected Then
                MyString = Me._DataBox.CurrentPosition.InputData.Allgemein.Name
            Else
                Exit Sub
            End If
            ' The root is never renamed. The check ignores case, so "Root" is blocked too.
            If MyString.ToLower <> "root" Then
                Me.LabelEdit = True
                ' Prevents restarting an edit that is already in progress on the node.
                If (Me.SelectedNode.IsEditing = False) Then
                    Me.SelectedNode.BeginEdit()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Works on the main form's data box, not on this control's DataBox. The selected position's
    ''' input data is cloned into LocalPosition before recalculating, and the input area is then
    ''' flagged invalid so it shows the new values.
    ''' </summary>
    Private Sub ProjExplTreeView_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DoubleClick
        With frmMain.DataBox

            'clicking in the treeview with the mouse:
            ' if the user double-clicks on some item in the treeview the corresponding
            '   item of 'localposition' gets copies from 'currentPosition'
            '   then calculations are made and the inputArea gets refreshed.


            If .CurrentPosition IsNot Nothing Then
                If .CurrentPosition.IsSelected = True Then
                    .CurrentPosition.InputData.CloneTo(.LocalPosition.InputData)
                    .Calculation.Calculate()    'has to be done here!
                    'Refresh the input area control, so the right values are displayed
                    frmMain.IsInputAreaValid = False
                    RaiseEvent InvalidateInputArea()
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Handler for the shared after-action event. A focused tree skips the rebuild because it
    ''' already reflects its own change.
    ''' </summary>
    Private Sub Me_InvalidateDataViewerAfterAction() Handles Me.InvalidateDataViewerAfterAction
        If Me.Focused = False Then
            Me_InvalidateDataViewer()
        End If
    End Sub

    ''' <summary>
    ''' Paste starts disabled, as set in SetAppStrings. This class enables it only in response to
    ''' the data box's event and never disables it again.
    ''' </summary>
    Private Sub DataBox_EnablePasteButton() Handles _DataBox.EnablePasteButton
        If Me.tsMnuItem_Paste.Enabled = False Then
            Me.tsMnuItem_Paste.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Returns the project file name without its folder and extension. For example,
    ''' "D:\work\Plant.A.dat" splits into parts ending in "Plant.A.dat", and cutting at the first
    ''' dot leaves "Plant".
    ''' </summary>
    Private Function GetProjectName() As String
        Dim MyString As String = Me.DataBox.AllgemProjektDaten.ProjectFileName

        If MyString <> "" Then
            Dim sa() As String = MyString.Split(New Char() {"\"c, IO.Path.DirectorySeparatorChar})
            MyString = sa(sa.GetUpperBound(0))
            ' Expects the file name to contain a dot. Without one, IndexOf returns -1 and
            ' Substring(0, -1) throws.
            MyString = MyString.Substring(0, MyString.IndexOf("."))
        Else
            ' A project with no file name yet is captioned with the localized new-project text.
            MyString = My.Resources.ProjExplTreeView_NewProject
        End If

        Return MyString
    End Function

    ''' <summary>
    ''' Rebuilds the whole tree from the data model. It handles both this class's shared event and
    ''' the data box's event, and it is also called directly after a rename. BeginUpdate and
    ''' EndUpdate keep the control from repainting node by node while the tree is rebuilt.
    ''' </summary>
    Public Sub Me_InvalidateDataViewer() Handles Me.InvalidateDataViewer, _DataBox.InvalidateDataViewer
        Me.BeginUpdate()

        Me.Nodes.Clear()
        Dim n As TreeNode = New TreeNode(GetProjectName())
        ' Naming the node "root" lets the name-based lookups match it to the root component. Its
        ' Text shows the project name instead.
        n.Name = "root"
        n.ImageKey = "FolderClose.png"
        n.SelectedImageKey = "FolderClose.png"

        ' ImageKey follows the root's stored expanded state. SelectedImageKey starts as the closed
        ' folder and is corrected in Me_AfterSelect and in the collapse/expand handler.
        If Me.DataBox.RootComponent.IsExpanded = True Then
            n.Expand()
            n.ImageKey = "FolderOpen.png"
        Else
            n.Collapse()
            n.ImageKey = "FolderClose.png"
        End If

        Me.Nodes.Add(n)

        ' Builds the rest of the tree below the root node just added.
        FillTreeView(Me.DataBox.RootComponent, Me.Nodes(0))

        ' Restores the selection by name after Clear discarded it. The selected position wins;
        ' otherwise the current component is used, which finds the root node when that component
        ' is the root. Find searches all levels and the first match is taken.
        Dim tn As TreeNode()
        If Not Me.DataBox.CurrentPosition Is Nothing Then
            If Me.DataBox.CurrentPosition.IsSelected Then
                tn = Me.Nodes.Find(Me.DataBox.CurrentPosition.InputData.Allgemein.Name, True)
            Else
                tn = Me.Nodes.Find(Me.DataBox.CurrentComponent.Name, True)
            End If
        Else
            tn = Me.Nodes.Find(Me.DataBox.CurrentComponent.Name, True)
        End If

        ' Setting SelectedNode raises AfterSelect, which re-applies the selection to the data box.
        ' If no node matches, no node is selected by this code.
        If tn.Length > 0 Then Me.SelectedNode = tn(0)

        Me.EndUpdate()


    End Sub

    ''' <summary>
    ''' Adds a node for each of the component's positions, then a node for each child component,
    ''' recursing into each child, so positions always come before subcomponents under a parent.
    ''' Node Name is copied from Text so that Nodes.Find and the data box's name lookups work. The
    ''' parent node is then expanded or collapsed to the component's stored state.
    ''' </summary>
    Private Sub FillTreeView(ByVal component As cDataComponent, ByVal n As TreeNode)

        For Each Position As cDataElement In component.PositionsList
            Dim tn As New TreeNode(Position.InputData.Allgemein.Name)
            tn.Name = tn.Text
            tn.ImageKey = "tpa3PositionHS.png"
            tn.SelectedImageKey = "tpa3PositionCurrentHS.png"
            n.Nodes.Add(tn)
        Next


        For Each Comp As cDataComponent In component.ComponentsList
            Dim tn As New TreeNode(Comp.Name)
            tn.Name = tn.Text
            tn.ImageKey = "tpa3ComponentHS.png"
            tn.SelectedImageKey = "tpa3ComponentCurrentHS.png"
            n.Nodes.Add(tn)
            ' LastNode is the component node just added, so its children go beneath it.
            FillTreeView(Comp, n.LastNode)
        Next

        If component.IsExpanded = True Then
            n.Expand()
        Else
            n.Collapse()
        End If

    End Sub

    ''' <summary>
    ''' Copies the node's new expanded state back into the component with the same name, so a later
    ''' rebuild restores it. Position nodes find no component and are skipped. For the root, the
    ''' selected icon switches between open and closed folder.
    ''' </summary>
    Private Sub Me_AfterCollapseOrAfterExpand(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles Me.AfterCollapse, Me.AfterExpand
        Dim Component As cDataComponent = Nothing
        Me.DataBox.FindComponentByName(e.Node.Name, Me.DataBox.RootComponent, Component)
        If Not Component Is Nothing Then
            Component.IsExpanded = e.Node.IsExpanded
            If Component.Name.ToLower = "root" Then
                If Component.IsExpanded Then
                    e.Node.SelectedImageKey = "FolderOpen.png"
                Else
                    e.Node.SelectedImageKey = "FolderClose.png"
                End If
            End If
        End If

        ' Only the focused tree raises this event, and the focused tree itself does not rebuild in
        ' response.
        If Me.Focused Then
            RaiseEvent InvalidateDataViewerAfterAction()
        End If
    End Sub

    ''' <summary>
    ''' Clears IsSelected on every position and component in the subtree, depth first.
    ''' </summary>
    Private Sub DeselectAllComponentsAndPositions(ByVal c As cDataComponent)
        For Each Position As cDataElement In c.PositionsList
            Position.IsSelected = False
        Next
        c.IsSelected = False
        For Each Comp As cDataComponent In c.ComponentsList
            DeselectAllComponentsAndPositions(Comp)
        Next
    End Sub

    ''' <summary>
    ''' Maps the newly selected node back onto the data box. It resets the old current icons, clears
    ''' every selection flag and then resolves the node name, trying components before positions, so
    ''' a component wins if a position shares its name. It then sets the current component and
    ''' position, adjusts menu items, sets the caption and invalidates the input area.
    ''' </summary>
    Private Sub Me_AfterSelect(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles Me.AfterSelect
        Dim MyNode As TreeNode = e.Node
        Dim tn As TreeNode()

        ' tn(0) assumes the previous current component still has a node. That holds because the
        ' tree is built from the same data.
        If Me.DataBox.CurrentComponent.Name.ToLower <> "root" Then
            tn = Nodes.Find(Me.DataBox.CurrentComponent.Name, True)
            tn(0).ImageKey = "tpa3ComponentHS.png"
        Else
            ' The root has no separate icon to reset, so only its flag is cleared here.
            Me.DataBox.CurrentComponent.IsSelected = False
        End If

        If Not Me.DataBox.CurrentPosition Is Nothing Then
            tn = Nodes.Find(Me.DataBox.CurrentPosition.InputData.Allgemein.Name, True)
            tn(0).ImageKey = "tpa3PositionHS.png"
        End If

        ' After this, at most one item gets IsSelected = True, set by one of the branches below.
        DeselectAllComponentsAndPositions(Me.DataBox.RootComponent)

        ' Shows every item again before the branch for the selected kind hides some. The loop
        ' casts each item, and all items added in SetAppStrings are ToolStripMenuItem.
        For Each mi As ToolStripMenuItem In MyContextMenu.Items
            mi.Visible = True
        Next

        Dim MyComponent As cDataComponent = Nothing
        Me.DataBox.FindComponentByName(MyNode.Name, Me.DataBox.RootComponent, MyComponent)
        If Not MyComponent Is Nothing Then
            Me.DataBox.CurrentComponent = MyComponent
            Me.DataBox.CurrentComponent.IsSelected = True
            If Me.DataBox.CurrentComponent.Name.ToLower = "root" Then
                If Me.DataBox.CurrentComponent.IsExpanded Then
                    MyNode.SelectedImageKey = "FolderOpen.png"
                Else    'So, state is Collapsed
                    MyNode.SelectedImageKey = "FolderClose.png"
                End If
            End If

            ' With this main-form option checked, selecting a component also selects that
            ' component's remembered current position, or none if it has no positions. With it
            ' unchecked, no position is current.
            If frmMain.tsMnuProjExplorerWithProps.Checked Then
                If Me.DataBox.CurrentComponent.PositionsList.Count > 0 Then
                    Me.DataBox.CurrentPosition = Me.DataBox.CurrentComponent.CurrentPosition
                Else
                    Me.DataBox.CurrentPosition = Nothing
                End If
                If Not Me.DataBox.CurrentPosition Is Nothing Then
                    tn = Nodes.Find(Me.DataBox.CurrentPosition.InputData.Allgemein.Name, True)
                    tn(0).ImageKey = "tpa3PositionCurrentHS.png"
                End If
            Else
                Me.DataBox.CurrentPosition = Nothing
            End If

            ' The root cannot be renamed or deleted, so items 2 (rename) and 5 (delete) are
            ' hidden.
            If Me.DataBox.CurrentComponent.Name.ToLower = "root" Then
                With MyContextMenu
                    .Items(2).Visible = False
                    .Items(5).Visible = False
                End With
            End If

        Else
            Dim MyPosition As cDataElement = Nothing
            Me.DataBox.FindPositionByName(MyNode.Name, Me.DataBox.RootComponent, MyPosition)
            If Not MyPosition Is Nothing Then
                ' A selected position makes its parent the current component and becomes that
                ' parent's remembered position. The parent's node gets the "current" icon unless
                ' it is the root.
                Me.DataBox.CurrentComponent = MyPosition.Parent
                Me.DataBox.CurrentComponent.CurrentPosition = MyPosition
                Me.DataBox.CurrentPosition = Me.DataBox.CurrentComponent.CurrentPosition
                Me.DataBox.CurrentPosition.IsSelected = True
                If Not Me.DataBox.CurrentComponent Is Nothing Then
                    If Me.DataBox.CurrentComponent.Name.ToLower <> "root" Then
                        tn = Nodes.Find(Me.DataBox.CurrentComponent.Name, True)
                        tn(0).ImageKey = "tpa3ComponentCurrentHS.png"
                    End If
                End If
                ' Positions hold no children and cannot be pasted into, so new component (0), new
                ' position (1) and paste (4) are hidden.
                With MyContextMenu
                    .Items(0).Visible = False
                    .Items(1).Visible = False
                    .Items(4).Visible = False
                End With

            End If
        End If

        ' Sets the main-form button caption. A position under component "Pump" named "P1" shows
        ' "Pump \ P1", and the same position under the root shows "P1". A component shows its own
        ' name, the root shows the project name, and "..." is shown when nothing is current.
        With frmMain.tsProjectExplorer.tsBtnDataViewer
            Dim c As String
            Dim p As String
            If Not Me.DataBox.CurrentPosition Is Nothing Then
                c = Me.DataBox.CurrentComponent.Name
                p = Me.DataBox.CurrentPosition.InputData.Allgemein.Name
                If c.ToLower = "root" Then
                    c = ""
                Else
                    c += " \ "
                End If
                .Text = c & p
            ElseIf Not Me.DataBox.CurrentComponent Is Nothing Then
                If Me.DataBox.CurrentComponent.Name <> "root" Then
                    .Text = Me.DataBox.CurrentComponent.Name
                Else
                    .Text = Me.GetProjectName()
                End If
            Else
                .Text = "..."
            End If
        End With

        'Refresh the input area control, so the right values are displayed
        frmMain.IsInputAreaValid = False
        ' Raised for every selection, even when the node name matched nothing.
        RaiseEvent InvalidateInputArea()

        If Me.Focused Then
            RaiseEvent InvalidateDataViewerAfterAction()
        End If
    End Sub

    ''' <summary>
    ''' One handler serves all six items and dispatches on the sender's Name, which SetAppStrings
    ''' sets uniquely. Each action is carried out by the data box; this class only forwards the
    ''' choice.
    ''' </summary>
    Private Sub tsContexMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsMnuItem_NewComponent.Click, tsMnuItem_NewPosition.Click, tsMnuItem_Delete.Click, tsMnuItem_Rename.Click, tsMnuItem_Copy.Click, tsMnuItem_Paste.Click
        Dim MyArgs As Object = Nothing
        Select Case CType(sender, ToolStripMenuItem).Name
            Case tsMnuItem_NewComponent.Name
                Me.DataBox.AddNewComponent()
            Case tsMnuItem_NewPosition.Name
                Me.DataBox.AddNewPosition()
            Case tsMnuItem_Rename.Name
                Me.DataBox.Rename()
            Case tsMnuItem_Copy.Name
                Me.DataBox.Copy()
            Case tsMnuItem_Paste.Name
                Me.DataBox.Paste()
            Case tsMnuItem_Delete.Name
                Me.DataBox.Delete()
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Handles the end of an in-place rename. A null Label means the edit was cancelled, and the
    ''' method returns at once. The empty name and "root" in any case are rejected. CheckName
    ''' against the whole tree decides whether the name is already taken.
    ''' </summary>
    Private Sub Me_AfterLabelEdit(ByVal sender As Object, ByVal e As NodeLabelEditEventArgs) Handles Me.AfterLabelEdit
        If e.Label Is Nothing Then Exit Sub
        Dim MyString As String = ""
        If Me.DataBox.CurrentComponent.IsSelected Then
            MyString = Me.DataBox.CurrentComponent.Name
        ElseIf Me.DataBox.CurrentPosition.IsSelected Then
            MyString = Me.DataBox.CurrentPosition.InputData.Allgemein.Name
        Else
            Exit Sub
        End If
        If e.Label.Length = 0 Or e.Label.ToLower = "root" Then      'remove the unallowed names
            e.CancelEdit = True
        Else

            Dim MyName As String = e.Label

            ' On a duplicate the message is shown and editing reopens on the same node. The method
            ' returns before LabelEdit is reset and RenameCompleted is raised.
            If Me.DataBox.CheckName(MyName, Me.DataBox.RootComponent) Then
                e.CancelEdit = True
                MessageBox.Show(My.Resources.cDataBox_NameAlreadyExists, "TPA 3")
                e.Node.BeginEdit()
                Exit Sub

            Else


                ' The root is excluded before editing starts in DataBox_EnableLabelEdit, so a
                ' renamed component is not the root. Each parent list is re-sorted so the order
                ' follows the new name. A renamed position's LocalPosition copy gets the new name
                ' too, so it matches the stored position.
                If Me.DataBox.CurrentComponent.IsSelected Then
                    Me.DataBox.CurrentComponent.Name = MyName
                    Me.DataBox.CurrentComponent.Parent.ComponentsList.Sort()
                ElseIf Me.DataBox.CurrentPosition.IsSelected Then
                    Me.DataBox.CurrentPosition.InputData.Allgemein.Name = MyName
                    Me.DataBox.CurrentPosition.Parent.PositionsList.Sort()
                    Me.DataBox.LocalPosition.InputData.Allgemein.Name = MyName
                End If
                ' The node's own edit is cancelled even when the rename succeeds, because the
                ' rebuild below takes the text from the data.
                e.CancelEdit = True
            End If
        End If
        Me.LabelEdit = False

        Me_InvalidateDataViewer()
        RaiseEvent RenameCompleted()
    End Sub

#Region "Drag-Drop Component-Position ........... "

    ''' <summary>
    ''' Starts a move-only drag carrying the TreeNode as its data.
    ''' </summary>
    Private Sub Me_ItemDrag(ByVal sender As Object, ByVal e As ItemDragEventArgs) Handles Me.ItemDrag
        ' Set the drag node and initiate the DragDrop 
        Me.DoDragDrop(e.Item, DragDropEffects.Move)
    End Sub

    ''' <summary>
    ''' Resolves the dragged node to a component or position by its Text. The root node's Text is
    ''' the project name rather than "root", so it does not normally resolve. An unresolved node
    ''' gets no drop effect.
    ''' </summary>
    Private Sub Me_DragEnter(ByVal sender As Object, ByVal e As DragEventArgs) Handles Me.DragEnter
        ' Check for the custom TreeNode format, and allow a move effect if it's present 
        If e.Data.GetDataPresent("System.Windows.Forms.TreeNode", True) = True Then
            Dim MyNode As TreeNode = CType(e.Data.GetData("System.Windows.Forms.TreeNode"), TreeNode)
            MyDropComponent = Nothing
            MyDropPosition = Nothing
            Me.DataBox.FindComponentByName(MyNode.Text, Me.DataBox.RootComponent, MyDropComponent)
            If MyDropComponent Is Nothing Then
                Me.DataBox.FindPositionByName(MyNode.Text, Me.DataBox.RootComponent, MyDropPosition)
            End If

            If Not MyDropComponent Is Nothing Or Not MyDropPosition Is Nothing Then
                e.Effect = DragDropEffects.Move
            Else
                e.Effect = DragDropEffects.None
            End If
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    ''' <summary>
    ''' Accepts a drop only over a component node. The root node is recognised by its text matching
    ''' the project name. Position nodes and empty space give no drop effect.
    ''' </summary>
    Private Sub Me_DragOver(ByVal sender As Object, ByVal e As DragEventArgs) Handles Me.DragOver
        If Not e.Data.GetDataPresent("System.Windows.Forms.TreeNode", True) Then Exit Sub
        ' Check that there is a TreeNode being dragged, no DragDrop of other things
        ' since treeview is also drag source, this test is neccessary since LabelEdit apparently starts Drag 

        ' Determine whether the mouse cursor is over a valid drop target (valid means that the target is a component otherwise is invalid)
        Dim tv As TreeView = CType(sender, TreeView)
        Dim p As Point = tv.PointToClient(New Point(e.X, e.Y))
        Dim targetNode As TreeNode = tv.GetNodeAt(p)

        If targetNode Is Nothing Then
            e.Effect = DragDropEffects.None
            Exit Sub
        End If

        ' Get the Component Node located at the cursor
        Dim TargetComponent As cDataComponent = Nothing
        If targetNode.Text.Equals(GetProjectName) Then TargetComponent = Me.DataBox.RootComponent Else Me.DataBox.FindComponentByName(targetNode.Text, Me.DataBox.RootComponent, TargetComponent)

        If TargetComponent Is Nothing Then
            e.Effect = DragDropEffects.None
        Else
            Dim DropNode As TreeNode = CType(e.Data.GetData("System.Windows.Forms.TreeNode"), TreeNode)

            ' Check if the target node is a child of the node being moved, 
            ' which results in an invalid drop.
            Do Until targetNode Is Nothing
                If targetNode Is DropNode Then
                    e.Effect = DragDropEffects.None
                    Exit Sub
                End If
                targetNode = targetNode.Parent
            Loop

            ' Allow the DROP 
            e.Effect = DragDropEffects.Move
            ' Kept for DragDrop, which does not re-resolve the target.
            MyTargetComponent = TargetComponent
        End If
    End Sub

    ''' <summary>
    ''' Moves the dragged item in the data model and then rebuilds the tree; nodes are not moved
    ''' directly. A moved component becomes current with no current position. A moved position
    ''' becomes the current position of both its new parent and the data box.
    ''' </summary>
    Private Sub Me_DragDrop(ByVal sender As Object, ByVal e As DragEventArgs) Handles Me.DragDrop
        If Not e.Data.GetDataPresent("System.Windows.Forms.TreeNode", True) Then Exit Sub

        ' execute the DROP 
        Dim tv As TreeView = CType(sender, TreeView)
        If Not Me.MyTargetComponent Is Nothing Then
            If Not Me.MyDropComponent Is Nothing Then
                ' The old parent is reached through Parent, so removal must come before Parent is
                ' reassigned.
                Me.MyDropComponent.Parent.ComponentsList.Remove(Me.MyDropComponent)
                Me.MyTargetComponent.ComponentsList.Add(Me.MyDropComponent)
                Me.MyDropComponent.Parent = Me.MyTargetComponent

                Me.MyTargetComponent.ComponentsList.Sort()
                Me.DataBox.CurrentComponent = Me.MyDropComponent
                Me.DataBox.CurrentPosition = Nothing
                RaiseEvent InvalidateDataViewer()
            ElseIf Not Me.MyDropPosition Is Nothing Then
                ' The old parent's remembered position falls back to its first remaining position,
                ' or to Nothing if it has none left.
                Me.MyDropPosition.Parent.PositionsList.Remove(Me.MyDropPosition)
                If Me.MyDropPosition.Parent.PositionsList.Count > 0 Then
                    Me.MyDropPosition.Parent.CurrentPosition = Me.MyDropPosition.Parent.PositionsList(0)
                Else
                    Me.MyDropPosition.Parent.CurrentPosition = Nothing
                End If
                Me.MyTargetComponent.PositionsList.Add(Me.MyDropPosition)
                Me.MyDropPosition.Parent = Me.MyTargetComponent
                Me.MyTargetComponent.CurrentPosition = Me.MyDropPosition
                Me.MyTargetComponent.PositionsList.Sort()
                Me.DataBox.CurrentPosition = Me.MyDropPosition
                RaiseEvent InvalidateDataViewer()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds a fresh popup with six items named and captioned like the context menu, but with
    ''' different images, and shows it. The local item variables hide the fields of the same name.
    ''' </summary>
    Private Sub DoContextMenuThread()


        Dim MyPopUp As New ContextMenuStrip
        Dim tsMnuItem_NewComponent As New ToolStripMenuItem
        Dim tsMnuItem_NewPosition As New ToolStripMenuItem
        Dim tsMnuItem_Rename As New ToolStripMenuItem
        Dim tsMnuItem_Copy As New ToolStripMenuItem
        Dim tsMnuItem_Paste As New ToolStripMenuItem
        Dim tsMnuItem_Delete As New ToolStripMenuItem

        With tsMnuItem_NewComponent
            .Name = "tsMnuItem_NewComponent"
            .Text = My.Resources.ProjExplTreeView_tsMnuItem_NewComponent
            .Image = My.Resources.ComponentCurrent
            MyPopUp.Items.Add(tsMnuItem_NewComponent)
        End With

        With tsMnuItem_NewPosition
            .Name = "tsMnuItem_NewPosition"
            .Text = My.Resources.ProjExplTreeView_tsMnuItem_NewPosition
            .Image = My.Resources.Position
            MyPopUp.Items.Add(tsMnuItem_NewPosition)
        End With

        With tsMnuItem_Rename
            .Name = "tsMnuItem_Rename"
            .Text = My.Resources.ProjExplTreeView_tsMnuItem_Rename
            .Image = My.Resources.Rename
            MyPopUp.Items.Add(tsMnuItem_Rename)
        End With

        With tsMnuItem_Copy
            .Name = "tsMnuItem_Copy"
            .Text = My.Resources.ProjExplTreeView_tsMnuItem_Copy
            .Image = My.Resources.COPY
            .ImageTransparentColor = Color.Silver
            MyPopUp.Items.Add(tsMnuItem_Copy)
        End With

        With tsMnuItem_Paste
            .Name = "tsMnuItem_Paste"
            .Text = My.Resources.ProjExplTreeView_tsMnuItem_Paste
            .Image = My.Resources.PASTE
            .ImageTransparentColor = Color.Silver
            .Enabled = False
            MyPopUp.Items.Add(tsMnuItem_Paste)
        End With

        With tsMnuItem_Delete
            .Name = "tsMnuItem_Delete"
            .Text = My.Resources.ProjExplTreeView_tsMnuItem_Delete
            .Image = My.Resources.DELETE
            .ImageTransparentColor = Color.Silver
            MyPopUp.Items.Add(tsMnuItem_Delete)
        End With

        MyPopUp.Show()

    End Sub

    ''' <summary>
    ''' Records the node under the mouse. A right-click also selects that node, so AfterSelect sets
    ''' the data box and menu visibility for it before a menu is used.
    ''' </summary>
    Private Sub Me_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseDown
        ' Get the tree.
        Dim tv As TreeView = CType(sender, TreeView)
        ' Find the node at the mouse position.
        Dim pt As New Point(e.X, e.Y)
        UserNode = tv.GetNodeAt(pt)

        If e.Button = MouseButtons.Right Then
            If UserNode IsNot Nothing Then
                tv.SelectedNode = UserNode
            End If
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Selects the node under the cursor whenever it changes during a drag, and refuses only a
    ''' target that is the dragged node or lies inside it. Any other node, or empty space, allows a
    ''' move.
    ''' </summary>
    Private Sub tvDataExplorer_DragOver_CodeProject(ByVal sender As Object, ByVal e As DragEventArgs)
        ' Check that there is a TreeNode being dragged, no DragDrop of other things
        ' since treeview is also drag source, this test is neccessary since LabelEdit apparently starts Drag Drop
        If Not e.Data.GetDataPresent("System.Windows.Forms.TreeNode", True) Then Exit Sub

        ' Determine whether the mouse cursor is over a valid drop target (valid means that the target is not a folder)
        Dim tv As TreeView = CType(sender, TreeView)
        Dim p As Point = tv.PointToClient(New Point(e.X, e.Y))
        Dim targetNode As TreeNode = tv.GetNodeAt(p)

        If tv.SelectedNode IsNot targetNode Then
            ' Select the node currently under the cursor
            tv.SelectedNode = targetNode

            Dim DropNode As TreeNode = CType(e.Data.GetData("System.Windows.Forms.TreeNode"), TreeNode)

            ' Check if the target node is a child of the node being moved, 
            ' which results in an invalid drop.
            Do Until targetNode Is Nothing
                If targetNode Is DropNode Then
                    e.Effect = DragDropEffects.None
                    Exit Sub
                End If
                targetNode = targetNode.Parent
            Loop
        End If

        ' Allow the DROP 
        e.Effect = DragDropEffects.Move
    End Sub


    ''' <summary>
    ''' Moves the TreeNode itself under the selected node, or to the top level when nothing is
    ''' selected, then scrolls to it and selects it. Only the tree changes, not the data model.
    ''' </summary>
    Private Sub tvDataExplorer_DragDrop_CodeProject(ByVal sender As Object, ByVal e As DragEventArgs)
        If Not e.Data.GetDataPresent("System.Windows.Forms.TreeNode", True) Then Exit Sub

        ' execute the Drop 
        Dim tv As TreeView = CType(sender, TreeView)
        Dim DropNode As TreeNode = CType(e.Data.GetData("System.Windows.Forms.TreeNode"), TreeNode)

        With tv
            ' drop to selected node - if no node selected drop into root
            Dim targetNode As TreeNode = .SelectedNode
            DropNode.Remove()

            If targetNode Is Nothing Then
                .Nodes.Add(DropNode)
            Else
                targetNode.Nodes.Add(DropNode)
            End If
            DropNode.EnsureVisible()
            .SelectedNode = DropNode
        End With
    End Sub

    ''' <summary>
    ''' Fills the context menu in the order that fixes item indexes 0 to 5. The Names set here are
    ''' what tsContexMenuItem_Click matches. Paste starts disabled until the data box enables it.
    ''' </summary>
    Private Sub SetAppStrings()
        'MyContextMenu
        With tsMnuItem_NewComponent
            .Name = "tsMnuItem_NewComponent"
            .Text = My.Resources.ProjExplTreeView_tsMnuItem_NewComponent
            .Image = My.Resources.tpa3NewComponentHS
            Me.MyContextMenu.Items.Add(tsMnuItem_NewComponent)
        End With

        With tsMnuItem_NewPosition
            .Name = "tsMnuItem_NewPosition"
            .Text = My.Resources.ProjExplTreeView_tsMnuItem_NewPosition
            .Image = My.Resources.tpa3NewPositionHS
            Me.MyContextMenu.Items.Add(tsMnuItem_NewPosition)
        End With

        With tsMnuItem_Rename
            .Name = "tsMnuItem_Rename"
            .Text = My.Resources.ProjExplTreeView_tsMnuItem_Rename
            .Image = My.Resources.tpa3RenameHS
            Me.MyContextMenu.Items.Add(tsMnuItem_Rename)
        End With

        With tsMnuItem_Copy
            .Name = "tsMnuItem_Copy"
            .Text = My.Resources.ProjExplTreeView_tsMnuItem_Copy
            .Image = My.Resources.CopyHS
            .ImageTransparentColor = Color.Silver
            Me.MyContextMenu.Items.Add(tsMnuItem_Copy)
        End With

        With tsMnuItem_Paste
            .Name = "tsMnuItem_Paste"
            .Text = My.Resources.ProjExplTreeView_tsMnuItem_Paste
            .Image = My.Resources.PasteHS
            .ImageTransparentColor = Color.Silver
            .Enabled = False
            Me.MyContextMenu.Items.Add(tsMnuItem_Paste)
        End With

        With tsMnuItem_Delete
            .Name = "tsMnuItem_Delete"
            .Text = My.Resources.ProjExplTreeView_tsMnuItem_Delete
            .Image = My.Resources.DeleteHS
            .ImageTransparentColor = Color.Silver
            Me.MyContextMenu.Items.Add(tsMnuItem_Delete)
        End With

    End Sub

#End Region

#Region "Construction and Destruction"

    Public Sub New()
        Me.Font = New Font("Arial", 9)
        Me.HotTracking = True
        Me.BorderStyle = BorderStyle.None
        ' Drag-and-drop events reach this control only with AllowDrop set.
        Me.AllowDrop = True

        Me.SetAppStrings()

        ' Each image is added and then given the key string that the rest of the class uses, so
        ' these keys must match those strings exactly.
        With MyImageList

            .Images.Add(My.Resources.tpa3ComponentHS)              '0 
            .Images.Add(My.Resources.tpa3ComponentCurrentHS)       '1
            .Images.Add(My.Resources.tpa3PositionHS)               '2
            .Images.Add(My.Resources.tpa3PositionCurrentHS)        '3
            .Images.Add(My.Resources.FolderClose)                  '4
            .Images.Add(My.Resources.FolderOpen)                   '5

            .Images.SetKeyName(0, "tpa3ComponentHS.png")
            .Images.SetKeyName(1, "tpa3ComponentCurrentHS.png")
            .Images.SetKeyName(2, "tpa3PositionHS.png")
            .Images.SetKeyName(3, "tpa3PositionCurrentHS.png")
            .Images.SetKeyName(4, "FolderClose.png")
            .Images.SetKeyName(5, "FolderOpen.png")
        End With
        Me.ImageList = MyImageList
    End Sub

#End Region

End Class
