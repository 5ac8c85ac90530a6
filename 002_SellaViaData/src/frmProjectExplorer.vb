''' <summary>
''' Shows a structure of components and positions as a tree and lets the user build and rearrange it
''' through a toolbar, a context menu, drag and drop, in-place renaming and a regex search. Display
''' hands over the StructureData and shows the form; Load then subscribes to the data's events and
''' builds the tree with NewTreeView. Each DataTreeNode carries the DataElement it stands for. Every
''' edit changes both the data model and the matching node, and data events (Updating,
''' AddNewElement, ElementReplaced) keep the tree in step with changes made elsewhere. The selected
''' node and _Data.SelectedElement are kept equal, and only the selected element's TextChanged event
''' is subscribed, so that renames update its node.
''' </summary>
Public Class frmProjectExplorer

  Public Sub New()
    MyBase.New()

    'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
    InitializeComponent()

    'Hinzufügen von Initialisierungen nach dem Aufruf von InitializeComponent()

  End Sub

  Private _Data As StructureData
  ''' <summary>
  ''' Node of the "positions" folder, which stands for the root component; it is the fallback parent
  ''' whenever no component is selected.
  ''' </summary>
  Private _NodePos As DataTreeNode
  ''' <summary>
  ''' Node that DataElement_TextChanged renames; it is set on every selection change, so it holds
  ''' the currently selected node.
  ''' </summary>
  Private _BeforeSelectNode As DataTreeNode
  Private _CopyNode As StructureElement

  Private _DoClose As Boolean = False
  ''' <summary>
  ''' When False, closing the form only hides it, so the owner must set this to True before a real
  ''' Close.
  ''' </summary>
  Public Property DoClose() As Boolean
    Get
      Return _DoClose
    End Get
    Set(ByVal Value As Boolean)
      _DoClose = Value
    End Set
  End Property

  Private _ShowStatusInIcon As Boolean = False

  Private _IsCopyFromClipBoard As Boolean = False

  Private _Language As meldeFen.cLanguage = Nothing
  ''' <summary>
  ''' Setting a language subscribes to its Changed event, so SetLanguage runs on later language
  ''' changes; Display's default language gets no such handler.
  ''' </summary>
  Public Property Language() As meldeFen.cLanguage
    Get
      Return _Language
    End Get
    Set(ByVal Value As meldeFen.cLanguage)
      _Language = Value
      If Not _Language Is Nothing Then
        AddHandler _Language.Changed, AddressOf _Language_Changed
      End If
    End Set
  End Property

  ''' <summary>
  ''' The new list must hold at least as many images as the designer list, because node images are
  ''' chosen by fixed index (0 to 6). Assigning it also appends the status-icon variants of images 5
  ''' and 6.
  ''' </summary>
  Public Property TreeViewImageList() As System.Windows.Forms.ImageList
    Get
      Return TreeViewProject.ImageList
    End Get
    Set(ByVal Value As System.Windows.Forms.ImageList)
      If Value.Images.Count < ImageListTreeView.Images.Count Then
        Throw New Exception(String.Format("TreeViewImageList: Es müssen mindestens {0} Elemente in der ImageList vorhanden sein!", ImageListTreeView.Images.Count.ToString))
      End If
      TreeViewProject.ImageList = Value
      ShowStatusInIconsInImageList()
    End Set
  End Property

  ''' <summary>
  ''' The menu items take their images from the toolbar list by fixed index, so the list must follow
  ''' the designer list's order (0 new component, 1 new position, 2 delete, 3 copy, 4 insert, 5 cut,
  ''' 6 edit).
  ''' </summary>
  Public Property ToolBarImageList() As System.Windows.Forms.ImageList
    Get
      Return ToolBar_Project.ImageList
    End Get
    Set(ByVal Value As System.Windows.Forms.ImageList)
      If Value.Images.Count < ImageListToolBar.Images.Count Then
        Throw New Exception(String.Format("ToolBarImageList: Es müssen mindestens {0} Elemente in der ImageList vorhanden sein!", ImageListToolBar.Images.Count.ToString))
      End If
      ToolBar_Project.ImageList = Value
      NewComponentToolStripMenuItem.Image = ToolBar_Project.ImageList.Images(0)
      NewPositionToolStripMenuItem.Image = ToolBar_Project.ImageList.Images(1)
      EditToolStripMenuItem.Image = ToolBar_Project.ImageList.Images(6)
      CutToolStripMenuItem.Image = ToolBar_Project.ImageList.Images(5)
      CopyToolStripMenuItem.Image = ToolBar_Project.ImageList.Images(3)
      InsertToolStripMenuItem.Image = ToolBar_Project.ImageList.Images(4)
      DeleteToolStripMenuItem.Image = ToolBar_Project.ImageList.Images(2)

    End Set
  End Property

  ''' <summary>
  ''' Read when position nodes are created or replaced. Changing it does not redraw nodes that
  ''' already exist.
  ''' </summary>
  Public Property ShowStatusInIcon() As Boolean
    Get
      Return _ShowStatusInIcon
    End Get
    Set(ByVal Value As Boolean)
      _ShowStatusInIcon = Value
    End Set
  End Property

  ''' <summary>
  ''' Captions for the root folder (0), the project node (1) and the positions folder (2), filled
  ''' from the language or, in Load, from resources.
  ''' </summary>
  Private _nodeCaptions(4) As String
  ''' <summary>
  ''' Slot 0 holds the delete confirmation text.
  ''' </summary>
  Private _msg(0) As String
  Private Sub _Language_Changed(ByVal Sender As Object, ByVal e As System.EventArgs)
    SetLanguage()
  End Sub

  Private _LanguageUsed As Boolean = False
  ''' <summary>
  ''' Loads this form's strings from the language and sets _LanguageUsed so that Load does not
  ''' overwrite the captions with resource defaults. The default texts for new components and
  ''' positions are shared static values, so they affect every instance. The language is cleared
  ''' after reading.
  ''' </summary>
  Private Sub SetLanguage()
    With _Language
      _LanguageUsed = True
      .Load(Me.Name)
      Me.Text = .GetString("Caption")
      TBB_NewComponent.ToolTipText = .GetString("TBB_NewComponent_TTT")
      TBB_NewPosition.ToolTipText = .GetString("TBB_NewPosition_TTT")
      TBB_Delete.ToolTipText = .GetString("TBB_Delete_TTT")
      TBB_Cut.ToolTipText = .GetString("TBB_Cut_TTT")
      TBB_Copy.ToolTipText = .GetString("TBB_Copy_TTT")
      TBB_Insert.ToolTipText = .GetString("TBB_Insert_TTT")


      _nodeCaptions(0) = .GetString("TVNode_Root")
      _nodeCaptions(1) = .GetString("TVNode_Projekt")
      _nodeCaptions(2) = .GetString("TVNode_Positions")
      _nodeCaptions(3) = .GetString("TVNode_Pos")
      _msg(0) = .GetString("msg_1")

      NewComponentToolStripMenuItem.Text = .GetString("mnuNewComponent")
      NewPositionToolStripMenuItem.Text = .GetString("mnuNewPosition")
      CutToolStripMenuItem.Text = .GetString("mnuCut")
      EditToolStripMenuItem.Text = .GetString("mnuConRename")
      CopyToolStripMenuItem.Text = .GetString("mnuConCopy")
      InsertToolStripMenuItem.Text = .GetString("mnuConInsert")
      DeleteToolStripMenuItem.Text = .GetString("mnuConDelete")

      StructureComponent.DefaulText = .GetString("NewComponent")
      StructurePosition.DefaulText = .GetString("NewPosition")
      ExpandFrame1.HeaderText = .GetString("lblSearch")
      .Clear()
    End With
  End Sub

  ''' <summary>
  ''' Runs on the first Show, so Display must have set _Data before this point; the data event
  ''' subscriptions and NewTreeView both use it.
  ''' </summary>
  Private Sub frmProjectExplorer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    If _LanguageUsed = False Then
      _nodeCaptions(0) = My.Resources.Projectfolder
      _nodeCaptions(1) = My.Resources.Project
      _nodeCaptions(2) = My.Resources.Positions
      _msg(0) = My.Resources.DoYouWantToDeleteThisItem
    End If
    ' The selection handlers are attached by hand so that Data_AddNewElement can detach and
    ' reattach them while it changes the selection.
    AddHandler TreeViewProject.BeforeSelect, AddressOf TreeViewProject_BeforeSelect
    AddHandler TreeViewProject.AfterSelect, AddressOf TreeViewProject_AfterSelect
    ' If no caller has supplied a toolbar list, the designer list is applied through the property
    ' so that the menu items still get their images.
    If NewComponentToolStripMenuItem.Image Is Nothing Then ToolBarImageList = ImageListToolBar
    ExpandFrame1.Expand = False

    AddHandler _Data.Updating, AddressOf Data_Updating
    AddHandler _Data.PositionHandlingChanged, AddressOf Data_PositionHandlingChanged
    AddHandler _Data.AddNewElement, AddressOf Data_AddNewElement
    AddHandler _Data.ElementReplaced, AddressOf Data_ElementReplaced

    If _LanguageUsed = False Then ExpandFrame1.HeaderText = My.Resources.Search
    NewTreeView()

  End Sub

  ''' <summary>
  ''' Central command handler; the context menu forwards to it through PerformClick. Any exception
  ''' is shown in a message box instead of being raised.
  ''' </summary>
  Private Sub ToolBar_Project_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar_Project.ButtonClick
    Try
      ' With nothing selected, the positions folder is selected, so the commands act on the root
      ' component.
      If TreeViewProject.SelectedNode Is Nothing Then TreeViewProject.SelectedNode = _NodePos

      If e.Button Is TBB_NewComponent Or e.Button Is TBB_NewPosition Then
        ' es wurde der Button TBB_NewComponent oder TBB_NewPosition gedrückt
        Dim thisNode As DataTreeNode = Nothing
        ' Chooses the parent for the new element: a selected component itself, or the parent node
        ' of a selected position. Anything else, including the positions folder whose element is
        ' Nothing, falls back to _NodePos and the root component.
        If TypeOf CType(TreeViewProject.SelectedNode, DataTreeNode).NodeDataElement Is StructureComponent Then
          thisNode = CType(TreeViewProject.SelectedNode, DataTreeNode)
        ElseIf TypeOf CType(TreeViewProject.SelectedNode, DataTreeNode).NodeDataElement Is StructurePosition Then
          thisNode = CType(TreeViewProject.SelectedNode.Parent, DataTreeNode)
        End If
        If thisNode Is Nothing Then
          thisNode = _NodePos
          _Data.SetCurrentComponentToRoot()
        Else
          If Not TypeOf thisNode.NodeDataElement Is StructureComponent And Not TypeOf thisNode.NodeDataElement Is StructurePosition Then
            thisNode = _NodePos
            _Data.SetCurrentComponentToRoot()
          End If
        End If
        If e.Button Is TBB_NewComponent Then
          ' The data model creates the element under its current component, and AddDataTreeNode
          ' then adds the matching node under thisNode.
          AddDataTreeNode(thisNode, _Data.CurrentComponent.AddComponent())
        Else
          AddDataTreeNode(thisNode, _Data.CurrentComponent.AddPosition())
        End If
      ElseIf e.Button Is TBB_Copy Or e.Button Is TBB_Cut Then
        If TypeOf _Data.SelectedElement Is StructureElement Then
          ' Refresh runs before CreateClone so that the clipboard copy holds the latest data.
          ' Enabling the buttons afterwards turns on Insert.
          _Data.Refresh() 'Daten aktualisieren
          _Data.CreateClone() 'Klonkopie erstellen
          SetEnabledTreeViewButtons()
          If e.Button Is TBB_Cut Then
            ' Cut is copy followed by removing the element from both the data and the tree.
            _Data.DeleteCurrentElement()
            TreeViewProject.SelectedNode.Remove()
          End If
        End If
      ElseIf e.Button Is TBB_Insert Then
        ' VB's And evaluates both operands. The branch runs when a clipboard element exists and a
        ' structure element is selected.
        If Not _Data.CopyElement Is Nothing And TypeOf _Data.SelectedElement Is StructureElement Then
          'Kopie aus Clipboard einfügen
          _IsCopyFromClipBoard = True
          If TypeOf CType(TreeViewProject.SelectedNode, DataTreeNode).NodeDataElement Is StructureComponent Then
            _Data.AddCopyAtCurrentComponent()
            'der Knoten wird nicht hier sondern in Data_AddNewElement hinzugefügt
          Else
            ' A selected position gets the copy inserted before it in the data, and
            ' InsertDataTreeNode puts the new node at the same sibling index.
            Dim newElement As StructureElement = _Data.InsertCopyAtCurrentElement()
            InsertDataTreeNode(CType(TreeViewProject.SelectedNode, DataTreeNode), newElement)
          End If
          ' The flag stays True only during the paste, so Data_AddNewElement does not move the
          ' selection to the pasted node.
          _IsCopyFromClipBoard = False
        Else
          'Kopie aus Clipboard am primären Component einfügen
          Dim thisNode As DataTreeNode = Nothing
          ' With no structure element selected, the clipboard element is cloned and appended to
          ' the root component.
          _IsCopyFromClipBoard = True
          thisNode = _NodePos
          _Data.SetCurrentComponentToRoot()
          If TypeOf _Data.CopyElement Is StructureComponent Then
            AddDataTreeNode(thisNode, _Data.CurrentComponent.AddComponent(_Data.CopyElement.Clone))
          ElseIf TypeOf _Data.CopyElement Is StructurePosition Then
            AddDataTreeNode(thisNode, _Data.CurrentComponent.AddPosition(_Data.CopyElement.Clone))
          End If
          _IsCopyFromClipBoard = False
        End If
      ElseIf e.Button Is TBB_Delete Then
        ' Button2 (No) is the default, so pressing Enter does not delete.
        If System.Windows.Forms.MessageBox.Show(_msg(0), My.Resources.Messages.Warning, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
          _Data.DeleteCurrentElement()
          TreeViewProject.SelectedNode.Remove()
        End If
      ElseIf e.Button Is TBB_TreeViewRefresh Then
        NewTreeView()
      End If

    Catch ex As Exception
      System.Windows.Forms.MessageBox.Show(ex.Message, My.Resources.Messages.ErrorText, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Try
  End Sub

  ''' <summary>
  ''' Hiding instead of closing keeps the tree and its subscriptions alive for the next Display,
  ''' unless DoClose allows a real close.
  ''' </summary>
  Private Sub frmProjectExplorer_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
    If Not _DoClose Then
      e.Cancel = True
      Me.Hide()
    End If
  End Sub

  ''' <summary>
  ''' Takes the top-left pixel as the icon's background colour; the image is copied into a Bitmap to
  ''' read it.
  ''' </summary>
  Private Function BackgroundImageColor(ByVal image As Image) As Color
    Dim b As Bitmap
    b = New Bitmap(image)
    Dim c As Color = b.GetPixel(0, 0)
    b.Dispose()
    Return c
  End Function

  ''' <summary>
  ''' For each status icon k, overlays the icon on the position images 5 and 6 and appends the
  ''' result, so every status adds a pair. With a base list of exactly seven images, status s lands
  ''' at 7 + 2s and 8 + 2s, which is the 5 + 2*(Status + 1) used by AddDataTreeNode.
  ''' </summary>
  Private Sub ShowStatusInIconsInImageList()
    If TreeViewProject.ImageList Is Nothing Or StatusIconImageList.Images Is Nothing Then Exit Sub
    Dim ii As Image, icon As Image, g As Graphics, ia As System.Drawing.Imaging.ImageAttributes, rc As Rectangle, k As Integer
    For k = 0 To StatusIconImageList.Images.Count - 1
      For i As Integer = 5 To 6
        ii = TreeViewProject.ImageList.Images(i)
        g = Graphics.FromImage(ii)
        icon = StatusIconImageList.Images(k)
        ia = New System.Drawing.Imaging.ImageAttributes
        ' Low and high key are the same colour, so only that exact background colour is drawn
        ' transparent over the base image.
        ia.SetColorKey(BackgroundImageColor(icon), BackgroundImageColor(icon))
        rc = New Rectangle(0, 0, ii.Width, ii.Height)
        g.DrawImage(icon, rc, 0, 0, ii.Width, ii.Height, GraphicsUnit.Pixel, ia)
        TreeViewProject.ImageList.Images.Add(ii)
        ia.Dispose()
        g.Dispose()
        icon.Dispose()
        ii.Dispose()
      Next
    Next

  End Sub

  ''' <summary>
  ''' Must be called before the form is first shown, because Load and NewTreeView read _Data.
  ''' </summary>
  Public Sub Display(ByVal Data As StructureData)
    _Data = Data
    If _Language Is Nothing Then _Language = New meldeFen.cLanguage()

    Me.Show()
  End Sub

  ''' <summary>
  ''' Three cases: the root folder, the project node or no selection disable everything; the
  ''' positions folder allows only new elements and paste; a component or position allows every
  ''' command. Insert is enabled only while a clipboard element exists.
  ''' </summary>
  Private Sub SetEnabledTreeViewButtons()
    If Not TreeViewProject.SelectedNode Is Nothing Then
      Dim DS As DataTreeNode = CType(TreeViewProject.SelectedNode, DataTreeNode)
      If DS.NodeDataElement Is Nothing Then
        ' Nodes whose element is Nothing are the root folder and the positions folder; the check
        ' against Nodes(0) tells them apart.
        If TreeViewProject.SelectedNode Is TreeViewProject.Nodes(0) Then 'Root
          TBB_NewComponent.Enabled = False
          TBB_NewPosition.Enabled = False
          TBB_Delete.Enabled = False
          TBB_Copy.Enabled = False
          TBB_Insert.Enabled = False
          TBB_Cut.Enabled = False
        Else
          TBB_NewComponent.Enabled = True
          TBB_NewPosition.Enabled = True
          TBB_Delete.Enabled = False
          TBB_Copy.Enabled = False
          TBB_Insert.Enabled = Not _Data.CopyElement Is Nothing
          TBB_Cut.Enabled = False
        End If
      Else
        If TypeOf DS.NodeDataElement Is StructureProject Then
          TBB_NewComponent.Enabled = False
          TBB_NewPosition.Enabled = False
          TBB_Delete.Enabled = False
          TBB_Copy.Enabled = False
          TBB_Insert.Enabled = False
          TBB_Cut.Enabled = False
        Else
          TBB_NewComponent.Enabled = True
          TBB_NewPosition.Enabled = True
          TBB_Delete.Enabled = True
          TBB_Copy.Enabled = True
          TBB_Cut.Enabled = True
          TBB_Insert.Enabled = Not _Data.CopyElement Is Nothing
        End If
      End If
    Else
      TBB_NewComponent.Enabled = False
      TBB_NewPosition.Enabled = False
      TBB_Delete.Enabled = False
      TBB_Insert.Enabled = False
      TBB_Copy.Enabled = False
      TBB_Cut.Enabled = False
    End If
  End Sub

  ''' <summary>
  ''' Rebuilds the whole tree: the root folder (image 0) holds the project node (image 1, bound to
  ''' _Data.Project) and the positions folder (image 2), which is then filled recursively from the
  ''' root component. SetSelectedNode_Project and SetSelectedNode_Position rely on that child order.
  ''' </summary>
  Private Sub NewTreeView()
    With TreeViewProject
      .BeginUpdate()
      .Nodes.Clear()

      Dim index As Integer = .Nodes.Add(New DataTreeNode(_nodeCaptions(0), 0, 0))
      Dim NodePosComponent As DataTreeNode = CType(.Nodes(index), DataTreeNode)

      index = NodePosComponent.Nodes.Add(New DataTreeNode(_nodeCaptions(1), 1, 1))
      Dim NodeProject As DataTreeNode = CType(NodePosComponent.Nodes(index), DataTreeNode)
      NodeProject.NodeDataElement = _Data.Project


      index = NodePosComponent.Nodes.Add(New DataTreeNode(_nodeCaptions(2), 2, 2))
      _NodePos = CType(NodePosComponent.Nodes(index), DataTreeNode)

      For Each element As StructureElement In _Data.RootComponent.List
        AddDataTreeNode(_NodePos, element)
      Next

      ' Restores the data's selection. A project selection, or an element without a node, selects
      ' the root folder instead.
      If Not _Data.SelectedElement Is Nothing Then
        If TypeOf _Data.SelectedElement Is StructureProject Then
          TreeViewProject.SelectedNode = TreeViewProject.Nodes(0)
        Else
          TreeViewProject.SelectedNode = GetDataTreeNode(TreeViewProject.Nodes(0), _Data.SelectedElement)
        End If
        If TreeViewProject.SelectedNode Is Nothing Then TreeViewProject.SelectedNode = TreeViewProject.Nodes(0)
      Else
        TreeViewProject.SelectedNode = TreeViewProject.Nodes(0)
      End If
      .ExpandAll()
      .EndUpdate()
    End With
  End Sub

  ''' <summary>
  ''' Component nodes use images 3 and 4 and get their children added recursively. Position nodes
  ''' use 5 and 6, or the status pair when ShowStatusInIcon is set, e.g. Status 1 gives 5 + 2*2 = 9
  ''' and 10. Any other element type adds nothing and returns Nothing.
  ''' </summary>
  Private Function AddDataTreeNode(ByVal ParentNode As DataTreeNode, ByVal NewElement As StructureElement) As DataTreeNode
    Dim index As Integer = 0
    Dim NewNode As DataTreeNode = Nothing
    If TypeOf NewElement Is StructureComponent Then
      index = ParentNode.Nodes.Add(New DataTreeNode(NewElement.Text, 3, 4))
      NewNode = CType(ParentNode.Nodes(index), DataTreeNode)
      NewNode.NodeDataElement = NewElement
      Dim Component As StructureComponent = CType(NewElement, StructureComponent)

      For Each element As StructureElement In Component.List
        AddDataTreeNode(NewNode, element)
      Next
    ElseIf TypeOf NewElement Is StructurePosition Then
      Dim defaultimage1 As Integer = 5
      Dim defaultimage2 As Integer = 6
      If _ShowStatusInIcon Then
        defaultimage1 += 2 * (CType(NewElement, StructurePosition).Status + 1)
        defaultimage2 = defaultimage1 + 1

      End If
      index = ParentNode.Nodes.Add(New DataTreeNode(NewElement.Text, defaultimage1, defaultimage2))
      NewNode = CType(ParentNode.Nodes(index), DataTreeNode)
      NewNode.NodeDataElement = NewElement
    End If
    Return NewNode
  End Function

  ''' <summary>
  ''' Same node building as AddDataTreeNode, but the new node takes AtNode's index in AtNode's
  ''' parent, so it appears just before AtNode. AtNode must have a parent.
  ''' </summary>
  Private Function InsertDataTreeNode(ByVal AtNode As DataTreeNode, ByVal NewElement As StructureElement) As DataTreeNode
    If AtNode Is Nothing Or NewElement Is Nothing Then Return Nothing
    Dim index As Integer = 0
    Dim NewNode As DataTreeNode = Nothing
    Dim thisNode As TreeNode = AtNode.Parent
    index = AtNode.Index
    If TypeOf NewElement Is StructureComponent Then
      NewNode = New DataTreeNode(NewElement.Text, 3, 4)
      thisNode.Nodes.Insert(AtNode.Index, NewNode)
      NewNode.NodeDataElement = NewElement
      Dim Component As StructureComponent = CType(NewElement, StructureComponent)
      For Each element As StructureElement In Component.List
        AddDataTreeNode(NewNode, element)
      Next
    ElseIf TypeOf NewElement Is StructurePosition Then

      Dim defaultimage1 As Integer = 5
      Dim defaultimage2 As Integer = 6
      If _ShowStatusInIcon Then
        defaultimage1 += 2 * (CType(NewElement, StructurePosition).Status + 1)
        defaultimage2 = defaultimage1 + 1
      End If
      NewNode = New DataTreeNode(NewElement.Text, defaultimage1, defaultimage2)
      thisNode.Nodes.Insert(AtNode.Index, NewNode)
      NewNode.NodeDataElement = NewElement
    End If
    Return NewNode
  End Function

  ''' <summary>
  ''' Depth-first search by reference for the node bound to element; the first match wins. Every
  ''' child is read as DataTreeNode, so the subtree must hold only such nodes.
  ''' </summary>
  Private Function GetDataTreeNode(ByVal node As System.Windows.Forms.TreeNode, ByVal element As StructureElement) As DataTreeNode
    Dim childnode As DataTreeNode
    For Each childnode In node.Nodes
      If childnode.NodeDataElement Is element Then Return childnode
      Dim knoten As DataTreeNode = GetDataTreeNode(childnode, element)
      If Not knoten Is Nothing Then Return knoten
    Next
    Return Nothing
  End Function

  ''' <summary>
  ''' Nodes(0).Nodes(0) is the project node and Nodes(0).Nodes(1) the positions folder, as
  ''' NewTreeView creates them.
  ''' </summary>
  Public Sub SetSelectedNode_Project()
    TreeViewProject.SelectedNode = TreeViewProject.Nodes(0).Nodes(0)
  End Sub

  Public Sub SetSelectedNode_Position()
    TreeViewProject.SelectedNode = TreeViewProject.Nodes(0).Nodes(1)
  End Sub

  Private Sub TreeViewProject_BeforeSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs)
    _BeforeSelectNode = CType(TreeViewProject.SelectedNode, DataTreeNode)
  End Sub

  ''' <summary>
  ''' Moves the TextChanged subscription from the previously selected element to the new one, so
  ''' only the selected element's renames reach _BeforeSelectNode.
  ''' </summary>
  Private Sub TreeViewProject_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs)
    Dim DS As DataTreeNode = CType(TreeViewProject.SelectedNode, DataTreeNode)
    If DS Is Nothing Then Exit Sub
    Dim lastDE As DataElement = _Data.SelectedElement
    _Data.SelectedElement = DS.NodeDataElement
    If Not lastDE Is Nothing Then RemoveHandler lastDE.TextEvent.TextChanged, AddressOf DataElement_TextChanged
    If Not _Data.SelectedElement Is Nothing Then AddHandler _Data.SelectedElement.TextEvent.TextChanged, AddressOf DataElement_TextChanged
    _BeforeSelectNode = CType(TreeViewProject.SelectedNode, DataTreeNode)
    SetEnabledTreeViewButtons()
  End Sub

  Private Sub TreeViewProject_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TreeViewProject.DoubleClick
    _Data.Restore()
  End Sub

  ''' <summary>
  ''' Every drag over the tree is accepted as a move; DragDrop checks the payload.
  ''' </summary>
  Private Sub TreeView_List_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeViewProject.DragEnter
    e.Effect = DragDropEffects.Move
  End Sub

  Private Sub TreeView_List_ItemDrag(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles TreeViewProject.ItemDrag
    Me.DoDragDrop(e.Item, DragDropEffects.Move)
  End Sub

  ''' <summary>
  ''' Walks up the parents of BaseNode and returns True if CompareNode is among them. At the top of
  ''' the tree the function ends without Return, which yields False.
  ''' </summary>
  Private Function IsParentItSelf(ByVal BaseNode As TreeNode, ByVal CompareNode As TreeNode) As Boolean
    Dim ParentNode As TreeNode = BaseNode.Parent
    If Not ParentNode Is Nothing Then
      If ParentNode Is CompareNode Then
        Return True
      Else
        Return IsParentItSelf(ParentNode, CompareNode)
      End If
    End If
  End Function

  ''' <summary>
  ''' Moves a dragged node in both the data and the tree. Dropping on a position, or holding only
  ''' Ctrl (KeyState exactly 8, so Ctrl+Shift = 12 does not count), inserts the source before the
  ''' target. Dropping on a component appends the source to it. Drops on folders or on the source
  ''' itself are ignored, and a component cannot be dropped into its own subtree.
  ''' </summary>
  Private Sub TreeView_List_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeViewProject.DragDrop
    Try
      If e.Data.GetDataPresent(GetType(DataTreeNode)) Then
        Dim Pos As Point
        Pos = TreeViewProject.PointToClient(New Point(e.X, e.Y))
        Dim targetdataNode As DataTreeNode = CType(TreeViewProject.GetNodeAt(Pos), DataTreeNode)
        Dim sourcedataNode As DataTreeNode = _
         CType(e.Data.GetData(GetType(DataTreeNode)), DataTreeNode)
        If Not targetdataNode.Equals(sourcedataNode) And TypeOf targetdataNode.NodeDataElement Is StructureElement Then
          If TypeOf sourcedataNode.NodeDataElement Is StructureComponent Then
            'wenn Ziel im Quellknoten wäre, kann Quelle nicht auf Ziel verschoben werden
            If IsParentItSelf(targetdataNode, sourcedataNode) Then Exit Sub
          End If
          If TypeOf targetdataNode.NodeDataElement Is StructurePosition Or e.KeyState = 8 Then 'Wenn Ziel eine Position ist oder STRG gedrückt ist (KeyState 8), wird die Quelle vor dem Ziel eingefügt
            Dim targetComponent As StructureComponent = CType(targetdataNode.NodeDataElement, StructureElement).Parent
            Dim sourceElement As StructureElement = CType(sourcedataNode.NodeDataElement, StructureElement)
            Dim sourceComponent As StructureComponent = CType(sourcedataNode.NodeDataElement, StructureElement).Parent
            ' The source is removed before the target index is read, so data and tree use the same
            ' shifted index. For siblings A(0), B(1), C(2), dropping A on C removes A, leaving C
            ' at 1, and inserting at 1 gives B, A, C.
            sourceComponent.List.Remove(sourcedataNode.NodeDataElement)
            sourcedataNode.Remove()
            'Quelle beim Ziel einfügen
            targetComponent.Insert(targetdataNode.Index, sourceElement)
            Dim newNode As DataTreeNode = sourcedataNode
            newNode.NodeDataElement = sourceElement
            targetdataNode.Parent.Nodes.Insert(targetdataNode.Index, newNode)
            ' The node text is set again from the element in case the two differ.
            If Not newNode.Text.Equals(newNode.NodeDataElement.Text) Then newNode.Text = newNode.NodeDataElement.Text
          ElseIf TypeOf targetdataNode.NodeDataElement Is StructureComponent Then
            Dim targetComponent As StructureComponent = CType(targetdataNode.NodeDataElement, StructureComponent)
            Dim sourceElement As StructureElement = CType(sourcedataNode.NodeDataElement, StructureElement)
            Dim sourceComponent As StructureComponent = CType(sourcedataNode.NodeDataElement, StructureElement).Parent
            'Quelle entfernen
            sourceComponent.List.Remove(sourcedataNode.NodeDataElement)
            'Quelle im Ziel anfügen
            targetComponent.Add(sourceElement)
            Dim newNode As DataTreeNode = sourcedataNode
            newNode.NodeDataElement = sourceElement
            sourcedataNode.Remove()
            targetdataNode.Nodes.Add(newNode)
            If Not newNode.Text.Equals(newNode.NodeDataElement.Text) Then newNode.Text = newNode.NodeDataElement.Text

          End If
        End If
      End If
    Catch ex As Exception
      System.Windows.Forms.MessageBox.Show(ex.Message, My.Resources.Messages.ErrorText, MessageBoxButtons.OK, MessageBoxIcon.Error)
      Exit Sub
    End Try


  End Sub

  ''' <summary>
  ''' Raised by the selected element, so it renames the selected node.
  ''' </summary>
  Private Sub DataElement_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    If Not _BeforeSelectNode Is Nothing Then _BeforeSelectNode.Text = _Data.SelectedElement.Text
  End Sub

  ''' <summary>
  ''' Any bulk data update rebuilds the tree from scratch.
  ''' </summary>
  Private Sub Data_Updating(ByVal sender As Object, ByVal e As System.EventArgs)
    NewTreeView()
  End Sub

  Private Sub Data_PositionHandlingChanged(ByVal sender As Object, ByVal e As System.EventArgs)
  End Sub

  ''' <summary>
  ''' Adds a node for an element created elsewhere, under the positions folder when its parent is
  ''' the root component, or else under the parent's node if one is found.
  ''' </summary>
  Private Sub Data_AddNewElement(ByVal sender As Object, ByVal e As AddNewStructureElementEventArgs)
    Dim parent As StructureElement = e.Element.Parent
    Dim newnode As DataTreeNode = Nothing
    If e.Element.Parent Is _Data.RootComponent Then
      newnode = AddDataTreeNode(_NodePos, e.Element)
    Else
      Dim knoten As DataTreeNode = GetDataTreeNode(TreeViewProject.Nodes(0), e.Element.Parent)
      If Not knoten Is Nothing Then
        newnode = AddDataTreeNode(knoten, e.Element)
      End If
    End If
    ' Outside a clipboard paste, the new node is selected with the tree selection events detached
    ' and data events switched off, so the selection does not echo back. AfterSelect's work (text
    ' subscription, _BeforeSelectNode, buttons) is then done by hand.
    If Not newnode Is Nothing And Not _IsCopyFromClipBoard Then
      RemoveHandler TreeViewProject.BeforeSelect, AddressOf TreeViewProject_BeforeSelect
      RemoveHandler TreeViewProject.AfterSelect, AddressOf TreeViewProject_AfterSelect
      If Not _Data.SelectedElement Is Nothing Then RemoveHandler _Data.SelectedElement.TextEvent.TextChanged, AddressOf DataElement_TextChanged
      TreeViewProject.SelectedNode = newnode
      _Data.AllowingSendEvents = False
      _Data.SelectedElement = CType(TreeViewProject.SelectedNode, DataTreeNode).NodeDataElement
      _BeforeSelectNode = CType(TreeViewProject.SelectedNode, DataTreeNode)
      _Data.AllowingSendEvents = True
      AddHandler TreeViewProject.BeforeSelect, AddressOf TreeViewProject_BeforeSelect
      AddHandler TreeViewProject.AfterSelect, AddressOf TreeViewProject_AfterSelect
      AddHandler _Data.SelectedElement.TextEvent.TextChanged, AddressOf DataElement_TextChanged
      SetEnabledTreeViewButtons()
    End If
  End Sub

  ''' <summary>
  ''' Rebinds the node of the old element to the new one, searching only below the positions folder.
  ''' The text is kept, and a position's icon pair is recomputed from its status when status icons
  ''' are on.
  ''' </summary>
  Private Sub Data_ElementReplaced(ByVal sender As Object, ByVal e As ElementReplacedEventArgs)
    Dim knoten As DataTreeNode = GetDataTreeNode(_NodePos, e.OldElement)
    If Not knoten Is Nothing Then
      knoten.NodeDataElement = e.NewElement
      If TypeOf e.NewElement Is StructurePosition And _ShowStatusInIcon Then
        knoten.ImageIndex = 5 + 2 * (CType(e.NewElement, StructurePosition).Status + 1)
        knoten.SelectedImageIndex = knoten.ImageIndex + 1
      End If
    End If
  End Sub

  ''' <summary>
  ''' Selects the node under the mouse first, so the toolbar states refreshed by AfterSelect match
  ''' it; the menu items then copy those states.
  ''' </summary>
  Private Sub ContextMenuStrip1_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
    Dim node As TreeNode
    node = TreeViewProject.GetNodeAt(TreeViewProject.PointToClient(Control.MousePosition))
    If Not node Is Nothing Then
      If Not TreeViewProject.SelectedNode Is node Then TreeViewProject.SelectedNode = node
    End If
    NewComponentToolStripMenuItem.Enabled = TBB_NewComponent.Enabled
    NewPositionToolStripMenuItem.Enabled = TBB_NewPosition.Enabled

    ' Rename is offered only for positions, and never while the data is in CreatePosition mode.
    If _Data.PositionHandling = StructureData.Handling.CreatePosition Then
      EditToolStripMenuItem.Visible = False
    Else
      EditToolStripMenuItem.Visible = TypeOf CType(TreeViewProject.SelectedNode, DataTreeNode).NodeDataElement Is StructurePosition
    End If
    CutToolStripMenuItem.Enabled = TBB_Cut.Enabled
    CopyToolStripMenuItem.Enabled = TBB_Copy.Enabled
    InsertToolStripMenuItem.Enabled = TBB_Insert.Enabled
    DeleteToolStripMenuItem.Enabled = TBB_Delete.Enabled

  End Sub

  ''' <summary>
  ''' Forwards each menu item to its toolbar button, so both use the same command code in
  ''' ToolBar_Project_ButtonClick.
  ''' </summary>
  Private Sub ContextMenu1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
   NewComponentToolStripMenuItem.Click, _
   NewPositionToolStripMenuItem.Click, _
   InsertToolStripMenuItem.Click, _
   DeleteToolStripMenuItem.Click, _
   CutToolStripMenuItem.Click, _
   CopyToolStripMenuItem.Click
    If sender Is NewComponentToolStripMenuItem Then
      ToolBar_Project.PerformClick(TBB_NewComponent)
    ElseIf sender Is NewPositionToolStripMenuItem Then
      ToolBar_Project.PerformClick(TBB_NewPosition)
    ElseIf sender Is CutToolStripMenuItem Then
      ToolBar_Project.PerformClick(TBB_Cut)
    ElseIf sender Is CopyToolStripMenuItem Then
      ToolBar_Project.PerformClick(TBB_Copy)
    ElseIf sender Is InsertToolStripMenuItem Then
      ToolBar_Project.PerformClick(TBB_Insert)
    ElseIf sender Is DeleteToolStripMenuItem Then
      ToolBar_Project.PerformClick(TBB_Delete)
    End If
  End Sub

  ''' <summary>
  ''' Label editing is enabled only for this rename and turned off again in AfterLabelEdit.
  ''' </summary>
  Private Sub mnuConRename_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditToolStripMenuItem.Click
    TreeViewProject.LabelEdit = True
    TreeViewProject.SelectedNode.BeginEdit()
  End Sub

  Private Sub TreeViewProject_AfterLabelEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.NodeLabelEditEventArgs) Handles TreeViewProject.AfterLabelEdit
    ' Label is Nothing when the edit is cancelled, and the element is then left unchanged.
    If Not e.Label Is Nothing And Not TreeViewProject.SelectedNode Is Nothing Then
      CType(TreeViewProject.SelectedNode, DataTreeNode).NodeDataElement.Text = e.Label
    End If
    TreeViewProject.LabelEdit = False
  End Sub

  ''' <summary>
  ''' The splitter is shown only while the search frame is expanded.
  ''' </summary>
  Private Sub ExpandFrame1_ExpandChanged(ByVal sender As Object, ByVal e As SellaVia.Windows.ExpandChangedEventArgs) Handles ExpandFrame1.ExpandChanged
    Splitter1.Visible = e.Expand
  End Sub

  ''' <summary>
  ''' Treats the combo text as a case-insensitive regular expression and lists every node below the
  ''' positions folder whose text matches. An invalid pattern throws and is reported in a message
  ''' box. The term is added at the top of the history when it is new.
  ''' </summary>
  Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
    Me.listboxSearch.Items.Clear()
    If Me.cbSearch.Text.Length > 0 Then

      Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

      Try
        Dim element As TreeNode
        For Each element In _NodePos.Nodes
          SourceNode(element, Me.cbSearch.Text)
        Next
        If Not Me.cbSearch.Items.Contains(Me.cbSearch.Text) Then Me.cbSearch.Items.Insert(0, Me.cbSearch.Text)
      Catch ex As Exception

        System.Windows.Forms.MessageBox.Show(ex.Message, My.Resources.Messages.ErrorText, MessageBoxButtons.OK, MessageBoxIcon.Error)
      End Try

      Me.Cursor = System.Windows.Forms.Cursors.Default

    End If
  End Sub

  ''' <summary>
  ''' Tests the node and then its subtree depth-first, so matches are listed in tree order.
  ''' </summary>
  Private Sub SourceNode(ByVal node As TreeNode, ByVal pattern As String)
    Dim m As System.Text.RegularExpressions.Match
    m = System.Text.RegularExpressions.Regex.Match(node.ToString, pattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase)
    If m.Success Then
      Me.listboxSearch.Items.Add(node)
    End If
    Dim element As TreeNode
    For Each element In node.Nodes
      SourceNode(element, pattern)
    Next
  End Sub

  Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click

    Me.cbSearch.Text = String.Empty
    Me.listboxSearch.Items.Clear()

  End Sub

  ''' <summary>
  ''' Selecting a result selects the same node in the tree, which runs AfterSelect.
  ''' </summary>
  Private Sub listboxSearch_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles listboxSearch.SelectedIndexChanged
    TreeViewProject.SelectedNode = CType(Me.listboxSearch.SelectedItem, TreeNode)
  End Sub

#Region "DataTreeNode Class"

  ''' <summary>
  ''' TreeNode that carries its DataElement; the root folder and the positions folder carry Nothing.
  ''' </summary>
  Private Class DataTreeNode
    Inherits System.Windows.Forms.TreeNode

    Private _NodeDataElement As DataElement = Nothing
    Public Property NodeDataElement() As DataElement
      Get
        Return _NodeDataElement
      End Get
      Set(ByVal Value As DataElement)
        _NodeDataElement = Value
      End Set
    End Property

    Public Sub New()
    End Sub

    Public Sub New(ByVal text As String)
      MyBase.New(text)
    End Sub

    Public Sub New(ByVal text As String, ByVal children As System.Windows.Forms.TreeNode())
      MyBase.New(text, children)
    End Sub

    Public Sub New(ByVal text As String, ByVal ImageIndex As Integer, ByVal SelectedImageIndex As Integer)
      MyBase.New(text, ImageIndex, SelectedImageIndex)
    End Sub

    Public Sub New(ByVal text As String, ByVal ImageIndex As Integer, ByVal SelectedImageIndex As Integer, ByVal children As System.Windows.Forms.TreeNode())
      MyBase.New(text, ImageIndex, SelectedImageIndex, children)
    End Sub

    ''' <summary>
    ''' Returning only Text makes the search list show the plain node text, because the list box
    ''' displays items through ToString.
    ''' </summary>
    Public Overrides Function ToString() As String
      Return Text
    End Function

  End Class

#End Region


End Class
