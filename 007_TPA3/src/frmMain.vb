' Holds the main window's view and update logic and routes events from the data box and the child
' windows to the right refresh. Four view properties keep the preview/results split, the toolbar
' buttons and ViewMode in step, so at most one full view or full screen mode is active at a time.
' At startup the update check reads its permission from stored settings, may ask the user, writes
' the answer back, and then either starts a background check or hides its status controls. Other
' handlers refresh results, redraw only the affected preview pane, and switch the input tab that
' edits a picked graphic item. Adopting a position checks the entered name against the project
' tree before it overwrites or adds a position and recalculates.
Imports SellaVia.StringSplitter
Imports SellaVia.Update
Imports SellaVia.Update.WpfDialog
Imports SellaVia.Setting
Imports System.Resources
Imports System.IO

Partial Public Class frmMain
    Inherits Form

#Region "Declarations"
    ''' <summary>
    ''' When True, Version appends betaVersion to the title text. The field is Shared because
    ''' Version is Shared and reads it without an instance.
    ''' </summary>
    Public Shared isBeta As Boolean = False
    ''' <summary>
    ''' Suffix added after the three-part version, and only while isBeta is True.
    ''' </summary>
    Public Shared betaVersion = "Beta 1"
    ''' <summary>
    ''' Guards DoInputArea. ProjectExplorer_InvalidateInputArea builds the input area only while
    ''' this is False and then sets it True, so later invalidations do nothing until it is set back
    ''' to False.
    ''' </summary>
    Public Shared IsInputAreaValid As Boolean = False
    Public Shared Function Version() As String
        Dim sVers As String = My.Application.Info.AssemblyName & " " & My.Application.Info.Version.ToString(3)
        If isBeta Then sVers += " " + betaVersion
        Return sVers
    End Function

    ''' <summary>
    ''' Image indexes follow the Add order: 0 NewPosition, 1 DataList, 2 PartsList. A control that
    ''' picks images by index depends on this order, so new images belong at the end.
    ''' </summary>
    Private Function BuildImageListFromResources_imgList1() As ImageList
        Dim imgList As New ImageList
        Dim imgCollection As ImageList.ImageCollection = imgList.Images

        imgCollection.Add(My.Resources.NewPosition)
        imgCollection.Add(My.Resources.DataList)
        imgCollection.Add(My.Resources.PartsList)

        Return imgList
    End Function
    ''' <summary>
    ''' Indexes run 0 to 6 in Add order, from Project_Explorer to ActivePosition. Inserting an image
    ''' in the middle shifts every later index.
    ''' </summary>
    Private Function BuildImageListFromResources_imgList_tsProjectExplorer() As ImageList
        Dim imgList As New ImageList
        Dim imgCollection As ImageList.ImageCollection = imgList.Images

        imgCollection.Add(My.Resources.Project_Explorer)
        imgCollection.Add(My.Resources.NewPosition)
        imgCollection.Add(My.Resources.EditName)
        imgCollection.Add(My.Resources.DELETE)
        imgCollection.Add(My.Resources.COPY)
        imgCollection.Add(My.Resources.PASTE)
        imgCollection.Add(My.Resources.ActivePosition)

        Return imgList
    End Function

    ''' <summary>
    ''' Because the field is WithEvents, the Handles clauses below attach to whatever instance is
    ''' assigned here. Assigning a new instance moves those handlers to it.
    ''' </summary>
    Public WithEvents DataBox As cDataBox

    ''' <summary>
    ''' BackGroundUpdate_Init fills this from the stored Allowed setting, and the user's answer in
    ''' BackgroundUpdater_AskUser may replace it. Check_BackGroundUpdate tests it to decide whether
    ''' a background search starts.
    ''' </summary>
    Public Shared BackgroundUpdaterAutomaticAllowed As String
    ''' <summary>
    ''' Mirrors _BackGroundUpdaterAskUser after it is read or after the dialog, and this value is
    ''' what gets saved back under AskUser.
    ''' </summary>
    Public Shared BackGroundUpdaterMustAsk As String


    ''' <summary>
    ''' Child windows, declared WithEvents so the Handles clauses below receive their events.
    ''' UpdateResults and the preview handlers return early while wResults or wPreview is Nothing.
    ''' </summary>
    Private WithEvents wProjectExplorer As frmProjectExplorer
    Private WithEvents wInput As frmInput
    Private WithEvents wProjectProps As frmProjectProps
    Private WithEvents wComponent As frmComponentProps
    Private WithEvents wPreview As frmPreview
    Private WithEvents wResults As frmResults

    ''' <summary>
    ''' The four view property setters enable only the flip button of the side that fills the view
    ''' area, and disable both in Standard.
    ''' </summary>
    Friend WithEvents tsBtnPreviewFlipView As ToolStripButton
    Friend WithEvents tsBtnResultsFlipView As ToolStripButton
    ''' <summary>
    ''' Status bar controls used only for the background update check. BackGroundUpdater_DoNotShow
    ''' hides and disables them.
    ''' </summary>
    Friend WithEvents ToolStripStatusLabel_Update As ToolStripStatusLabel
    Friend WithEvents ToolStripProgressBar_Update As ToolStripProgressBar

#Region "Application Information"
#End Region

#Region "View-Properties"

    ''' <summary>
    ''' ViewMode holds one of these five states, and each view property setter assigns it as its
    ''' last step. The title-label handlers act only when it is not Standard.
    ''' </summary>
    Private Enum enViewMode
        Standard = 0
        PreviewFullView = 1
        ResultsFullView = 2
        PreviewFullScreen = 3
        ResultsFullScreen = 4
    End Enum
    ''' <summary>
    ''' True calls SetGUI_FullScreen(False), clears the other three flags and their buttons,
    ''' collapses Panel1 so only Panel2 shows, and enables only the results flip button. False
    ''' returns to Standard with both panels shown. Every setter writes all four backing flags,
    ''' which keeps at most one of them True.
    ''' </summary>
    Public Property bResultsFullView As Boolean
        Get
            Return _bResultsFullView
        End Get
        Set(value As Boolean)
            ' Full screen is left before any flag changes, so coming from either full screen mode
            ' restores the window before the panel layout switches.
            If value = True Then
                'Call the Sub: SetGUI_FullScreen and set it to leave full screen views.
                SetGUI_FullScreen(False)
                Me._bResultsFullScreen = False
                Me._bPreviewFullScreen = False
                Me.tsBtnResultsFullScreen.Checked = False
                Me.tsBtnPreviewFullScreen.Checked = False

                Me._bResultsFullView = True
                Me._bPreviewFullView = False
                Me.tsBtnResultsFullView.Checked = True
                Me.tsBtnPreviewFullView.Checked = False

                Me.tsBtnResultsFlipView.Enabled = True
                Me.tsBtnPreviewFlipView.Enabled = False
                Me.spcViewArea.Panel1Collapsed = True
                Me.spcViewArea.Panel2Collapsed = False
                ViewMode = enViewMode.ResultsFullView

            Else
                'Call the Sub: SetGUI_FullScreen and set it to leave full screen views.
                SetGUI_FullScreen(False)
                'set form back to normal
                Me._bResultsFullScreen = False
                Me._bPreviewFullScreen = False
                Me.tsBtnResultsFullScreen.Checked = False
                Me.tsBtnPreviewFullScreen.Checked = False

                Me._bResultsFullView = False
                Me._bPreviewFullView = False
                Me.tsBtnResultsFullView.Checked = False
                Me.tsBtnPreviewFullView.Checked = False

                Me.tsBtnResultsFlipView.Enabled = False
                Me.tsBtnPreviewFlipView.Enabled = False
                Me.spcViewArea.Panel1Collapsed = False
                Me.spcViewArea.Panel2Collapsed = False
                ViewMode = enViewMode.Standard
            End If
        End Set
    End Property

    ''' <summary>
    ''' Counterpart of bResultsFullView. True collapses Panel2, keeps Panel1 and enables only the
    ''' preview flip button. The False branch is the same in all four setters, so setting any of
    ''' them False resets every view flag, not just its own.
    ''' </summary>
    Public Property bPreviewFullView As Boolean
        Get
            Return _bPreviewFullView
        End Get
        Set(value As Boolean)
            If value = True Then
                'Call the Sub: SetGUI_FullScreen and set it to leave full screen views.
                SetGUI_FullScreen(False)
                Me._bResultsFullScreen = False
                Me._bPreviewFullScreen = False
                Me.tsBtnResultsFullScreen.Checked = False
                Me.tsBtnPreviewFullScreen.Checked = False

                Me._bResultsFullView = False
                Me._bPreviewFullView = True
                Me.tsBtnResultsFullView.Checked = False
                Me.tsBtnPreviewFullView.Checked = True

                Me.tsBtnResultsFlipView.Enabled = False
                Me.tsBtnPreviewFlipView.Enabled = True
                Me.spcViewArea.Panel1Collapsed = False
                Me.spcViewArea.Panel2Collapsed = True
                ViewMode = enViewMode.PreviewFullView

            Else
                'Call the Sub: SetGUI_FullScreen and set it to leave full screen views.
                SetGUI_FullScreen(False)
                'set form back to normal
                Me._bResultsFullScreen = False
                Me._bPreviewFullScreen = False
                Me.tsBtnResultsFullScreen.Checked = False
                Me.tsBtnPreviewFullScreen.Checked = False

                Me._bResultsFullView = False
                Me._bPreviewFullView = False
                Me.tsBtnResultsFullView.Checked = False
                Me.tsBtnPreviewFullView.Checked = False

                Me.tsBtnResultsFlipView.Enabled = False
                Me.tsBtnPreviewFlipView.Enabled = False
                Me.spcViewArea.Panel1Collapsed = False
                Me.spcViewArea.Panel2Collapsed = False
                ViewMode = enViewMode.Standard
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same panel layout as bPreviewFullView, but it calls SetGUI_FullScreen(True) first and checks
    ''' the preview full-screen button instead of the full-view one. ViewMode becomes
    ''' PreviewFullScreen.
    ''' </summary>
    Public Property bPreviewFullScreen As Boolean
        Get
            Return _bPreviewFullScreen
        End Get
        Set(value As Boolean)
            If value = True Then
                'Call the Sub: SetGUI_FullScreen and set it to become full screen.
                SetGUI_FullScreen(True)
                Me._bResultsFullScreen = False
                Me._bPreviewFullScreen = True
                Me.tsBtnResultsFullScreen.Checked = False
                Me.tsBtnPreviewFullScreen.Checked = True

                Me._bResultsFullView = False
                Me._bPreviewFullView = False
                Me.tsBtnResultsFullView.Checked = False
                Me.tsBtnPreviewFullView.Checked = False

                Me.tsBtnResultsFlipView.Enabled = False
                Me.tsBtnPreviewFlipView.Enabled = True
                Me.spcViewArea.Panel1Collapsed = False
                Me.spcViewArea.Panel2Collapsed = True
                ViewMode = enViewMode.PreviewFullScreen

            Else
                'Call the Sub: SetGUI_FullScreen and set it to leave full screen views.
                SetGUI_FullScreen(False)
                'set form back to normal
                Me._bResultsFullScreen = False
                Me._bPreviewFullScreen = False
                Me.tsBtnResultsFullScreen.Checked = False
                Me.tsBtnPreviewFullScreen.Checked = False

                Me._bResultsFullView = False
                Me._bPreviewFullView = False
                Me.tsBtnResultsFullView.Checked = False
                Me.tsBtnPreviewFullView.Checked = False

                Me.tsBtnResultsFlipView.Enabled = False
                Me.tsBtnPreviewFlipView.Enabled = False
                Me.spcViewArea.Panel1Collapsed = False
                Me.spcViewArea.Panel2Collapsed = False
                ViewMode = enViewMode.Standard
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same panel layout as bResultsFullView, but with SetGUI_FullScreen(True) and the results
    ''' full-screen button checked. ViewMode becomes ResultsFullScreen.
    ''' </summary>
    Public Property bResultsFullScreen As Boolean
        Get
            Return _bResultsFullScreen
        End Get
        Set(value As Boolean)
            If value = True Then
                'Call the Sub: SetGUI_FullScreen and set it to become full screen.
                SetGUI_FullScreen(True)
                Me._bResultsFullScreen = True
                Me._bPreviewFullScreen = False
                Me.tsBtnResultsFullScreen.Checked = True
                Me.tsBtnPreviewFullScreen.Checked = False

                Me._bResultsFullView = False
                Me._bPreviewFullView = False
                Me.tsBtnResultsFullView.Checked = False
                Me.tsBtnPreviewFullView.Checked = False

                Me.tsBtnResultsFlipView.Enabled = True
                Me.tsBtnPreviewFlipView.Enabled = False
                Me.spcViewArea.Panel1Collapsed = True
                Me.spcViewArea.Panel2Collapsed = False
                ViewMode = enViewMode.ResultsFullScreen

            Else
                'Call the Sub: SetGUI_FullScreen and set it to leave full screen views.
                SetGUI_FullScreen(False)
                'set form back to normal
                Me._bResultsFullScreen = False
                Me._bPreviewFullScreen = False
                Me.tsBtnResultsFullScreen.Checked = False
                Me.tsBtnPreviewFullScreen.Checked = False

                Me._bResultsFullView = False
                Me._bPreviewFullView = False
                Me.tsBtnResultsFullView.Checked = False
                Me.tsBtnPreviewFullView.Checked = False

                Me.tsBtnResultsFlipView.Enabled = False
                Me.tsBtnPreviewFlipView.Enabled = False
                Me.spcViewArea.Panel1Collapsed = False
                Me.spcViewArea.Panel2Collapsed = False
                ViewMode = enViewMode.Standard
            End If
        End Set
    End Property


#End Region


    ''' <summary>
    ''' Both title labels share this handler, so what a click does depends only on ViewMode, not on
    ''' which title was clicked. Each non-Standard mode passes the button of the opposite panel's
    ''' matching mode to tsBtnView_Click, for example tsBtnPreviewFullView while in ResultsFullView.
    ''' </summary>
    Private Sub tsLabelTitels_Click(sender As Object, e As EventArgs) Handles tsLabelTitelResults.Click, tsLabelTitelPreview.Click
        Select Case Me.ViewMode
            Case enViewMode.Standard
                'do nothing.
            Case enViewMode.ResultsFullView
                'restore to standard by "clicking" the correct button/menu
                tsBtnView_Click(Me.tsBtnPreviewFullView, EventArgs.Empty)
            Case enViewMode.PreviewFullView
                'restore to standard by "clicking" the correct button/menu
                tsBtnView_Click(Me.tsBtnResultsFullView, EventArgs.Empty)
            Case enViewMode.ResultsFullScreen
                'restore to standard by "clicking" the correct button/menu
                tsBtnView_Click(Me.tsBtnPreviewFullScreen, EventArgs.Empty)
            Case enViewMode.PreviewFullScreen
                'restore to standard by "clicking" the correct button/menu
                tsBtnView_Click(Me.tsBtnResultsFullScreen, EventArgs.Empty)
        End Select
    End Sub

    ''' <summary>
    ''' The hand cursor and caption colour appear only outside Standard, which matches the modes in
    ''' which a click does something. DirectCast fits because the Handles clause lists only the two
    ''' title labels.
    ''' </summary>
    Private Sub tsLabelTitels_MouseEnter(sender As Object, e As EventArgs) Handles tsLabelTitelResults.MouseEnter, tsLabelTitelPreview.MouseEnter
        If ViewMode <> enViewMode.Standard Then
            Dim sender_ToolStripLabel = DirectCast(sender, ToolStripLabel)
            sender_ToolStripLabel.ForeColor = SystemColors.ActiveCaption
            Me.Cursor = Cursors.Hand
        End If
    End Sub

    ''' <summary>
    ''' Undoes the colour and cursor that MouseEnter set, under the same ViewMode test.
    ''' </summary>
    Private Sub tsLabelTitels_MouseLeave(sender As Object, e As EventArgs) Handles tsLabelTitelResults.MouseLeave, tsLabelTitelPreview.MouseLeave
        If ViewMode <> enViewMode.Standard Then
            Dim sender_ToolStripLabel = DirectCast(sender, ToolStripLabel)
            sender_ToolStripLabel.ForeColor = SystemColors.ControlText
            Me.Cursor = Cursors.Default
        End If
    End Sub

#End Region

#Region "Funktionen"

    ''' <summary>
    ''' When the CitrixEnabled setting is on, no check runs and the status controls are only hidden.
    ''' Otherwise the method loads AskUser (default True) and Allowed (default False) from the
    ''' BackgroundUpdater section, asks the user if required, and then starts or hides the check.
    ''' </summary>
    Private Sub BackGroundUpdate_Init()
        If Not My.Settings.CitrixEnabled Then
            _BackGroundUpdaterAskUser = GetValue("BackgroundUpdater", "AskUser", True)
            BackGroundUpdaterMustAsk = _BackGroundUpdaterAskUser
            BackgroundUpdaterAutomaticAllowed = CBool(GetValue("BackgroundUpdater", "Allowed", False))
            ' The dialog must come before Check_BackGroundUpdate because the answer can change
            ' BackgroundUpdaterAutomaticAllowed, which that method tests.
            If _BackGroundUpdaterAskUser = True Then BackgroundUpdater_AskUser()
            Check_BackGroundUpdate()
        Else
            BackGroundUpdater_DoNotShow()
        End If
    End Sub
    ''' <summary>
    ''' Shows a yes/no dialog with a checkbox and returns the resulting permission. When
    ''' _BackGroundUpdaterAskUser is False, nothing is shown or saved, and the current
    ''' BackgroundUpdaterAutomaticAllowed is returned unchanged.
    ''' </summary>
    Private Function BackgroundUpdater_AskUser() As Boolean
        If _BackGroundUpdaterAskUser = True Then
            Dim AppName As String = Application.ProductName
            Dim Caption As String = String.Format(My.Resources.Resources.frmMain_BackGroundUpdaterAskUser_Caption, AppName)
            Dim Cr As String = Environment.NewLine
            Dim S As String = String.Format(My.Resources.Resources.frmMain_BackGroundUpdaterAskUser_Caption0,
                     AppName, Cr)
            Dim S1 As String = String.Format(My.Resources.Resources.frmMain_BackGroundUpdaterAskUser_Caption1, Cr)
            Dim S2 As String = String.Format(My.Resources.Resources.frmMain_BackGroundUpdaterAskUser_Caption2,
                     AppName)
            ' The message is S, S1 and S2, each followed by a newline, because the format places
            ' Cr ({0}) after each part. Using disposes the dialog only after its result and
            ' checkbox have been read.
            Using dlg As New frmCustomDialog(True, String.Format("{1}{0}{2}{0}{3}{0}", Cr, S, S1, S2), Caption, 2, False)

                dlg.ShowDialog()

                ' Every result other than Yes, closing the dialog included, counts as a refusal.
                If dlg.DialogResult = DialogResult.Yes Then
                    BackgroundUpdaterAutomaticAllowed = True
                Else
                    BackgroundUpdaterAutomaticAllowed = False
                End If
                ' A checked box turns asking off for later starts. An unchecked box leaves the
                ' flag as it was, so this line never turns asking back on.
                If dlg.IsChecked Then _BackGroundUpdaterAskUser = Not dlg.IsChecked
                BackGroundUpdaterMustAsk = _BackGroundUpdaterAskUser
            End Using

            ' Both values are written back so the next BackGroundUpdate_Init reads them. Allowed
            ' is saved even when the user will be asked again.
            SetValue("BackgroundUpdater", "Allowed", BackgroundUpdaterAutomaticAllowed)
            SetValue("BackgroundUpdater", "AskUser", BackGroundUpdaterMustAsk)
        End If
        Return BackgroundUpdaterAutomaticAllowed
    End Function
    ''' <summary>
    ''' With permission, starts a BackgroundUpdateCheck for the product name and hooks
    ''' UpdateSearchCompleted, which hides the status label and progress bar when the search ends.
    ''' Without permission they are hidden at once.
    ''' </summary>
    Private Sub Check_BackGroundUpdate()
        If BackgroundUpdaterAutomaticAllowed = True Then
            Dim BGUpdater As New BackgroundUpdateCheck()
            AddHandler BGUpdater.UpdateSearchCompleted, AddressOf Disable_UpdateProgressBar
            BGUpdater.Start(Application.ProductName)
        Else
            BackGroundUpdater_DoNotShow()
        End If

    End Sub
    ''' <summary>
    ''' Shared by the Citrix path, the no-permission path and the search-completed event, so all
    ''' three leave the status bar in the same state.
    ''' </summary>
    Private Sub BackGroundUpdater_DoNotShow()
        ToolStripStatusLabel_Update.Visible = False
        ToolStripProgressBar_Update.Visible = False
        ToolStripProgressBar_Update.Enabled = False
    End Sub
    ''' <summary>
    ''' Its signature fits the UpdateSearchCompleted handler attached in Check_BackGroundUpdate. The
    ''' arguments are ignored.
    ''' </summary>
    Private Sub Disable_UpdateProgressBar(sender As Object, e As EventArgs)
        BackGroundUpdater_DoNotShow()
    End Sub
    ''' <summary>
    ''' Runs on data box, input window or results window events and does nothing while wResults is
    ''' Nothing. After the results refresh, the frmAnkerauswahl page is rebuilt only when the input
    ''' tab at index 5 is selected, so pages that are not showing are left alone.
    ''' </summary>
    Private Sub UpdateResults() Handles DataBox.InvalidateResultsPanel, wInput.SelectedAnchorChanged, wInput.InvalidateResults, wResults.SelectedAnchorChanged
        If wResults Is Nothing Then Exit Sub
        wResults.UpdateResults()
        Dim Selected_Is_Ankerauswahl As Boolean = wInput.tabMainInput.SelectedIndex = 5
        If Selected_Is_Ankerauswahl = True Then
            wInput.DoPage(frmAnkerauswahl)
        End If
    End Sub
    ''' <summary>
    ''' Forwards notices raised by the data box to the input window, which displays them.
    ''' </summary>
    Private Sub ShowAppNotices(notices As List(Of cNotice)) Handles DataBox.ShowAppNotices
        wInput.ShowAppNotices(notices)
    End Sub
    ''' <summary>
    ''' Writes the GetApplicationVersion text as UTF-16 (Encoding.Unicode) and replaces any existing
    ''' file at pathToFile.
    ''' </summary>
    Private Sub SaveAppVersionToFile(pathToFile As String)
        IO.File.WriteAllText(pathToFile, GetApplicationVersion(), System.Text.Encoding.Unicode)
    End Sub
    Public Function GetApplicationVersion() As String
        Dim DateVersion As Date = File.GetLastWriteTime(My.Application.Info.DirectoryPath + "\" + My.Application.Info.AssemblyName + ".exe")
        Return My.Application.Info.ProductName + " , Built: " + My.Application.Info.Version.ToString() + ", " + DateVersion.ToString()
    End Function
#End Region

#Region "SelGraphicItem"
    ''' <summary>
    ''' Brings up the input tab that edits the picked item: index 4 for anchors, 2 for point and
    ''' linear loads, 1 for openings. When that tab is already selected, setting SelectedIndex to
    ''' the same value raises no change event, so the method redraws the preview and rebuilds the
    ''' page itself. Nothing and other sender types are ignored.
    ''' </summary>
    Private Sub SelectedGraphicItemChanged(sender As Object)
        With Me.wInput.tabMainInput
            If sender Is Nothing Then Exit Sub
            If TypeOf (sender) Is cAnchor Then
                If .SelectedIndex <> 4 Then
                    ' Shown for the first time, the anchor page binds its grid anew (Mono), which
                    ' enters row 0 and would take the selection from the picked anchor.
                    Dim iAnker As Integer = DataBox.LocalPosition.InputData.AnkerLage.SelectedIndex
                    .SelectedIndex = 4
                    ' Puts back the anchor index saved before the tab switch.
                    DataBox.LocalPosition.InputData.AnkerLage.SelectedIndex = iAnker
                Else
                    InvalidatePreview_TOP()
                    wInput.DoPage(frmAnkeranordnung)
                End If

            ElseIf TypeOf (sender) Is cPointLoad Then
                If .SelectedIndex <> 2 Then
                    .SelectedIndex = 2
                Else
                    InvalidatePreview_TOP()
                    wInput.DoPage(frmGewicht)
                End If

            ElseIf TypeOf (sender) Is cLinearLoad Then
                If .SelectedIndex <> 2 Then
                    .SelectedIndex = 2
                Else
                    InvalidatePreview_TOP()
                    wInput.DoPage(frmGewicht)
                End If

            ElseIf TypeOf (sender) Is cOpening Then
                If .SelectedIndex <> 1 Then
                    .SelectedIndex = 1
                Else
                    ' For openings, Platte_Standard redraws the top view, while Wand_Standard and
                    ' Wand_Sandwich redraw the front view. Any other element type redraws nothing,
                    ' but the geometry page is still rebuilt.
                    Select Case DataBox.LocalPosition.InputData.ElementTyp
                        Case cInputData.enElementTyp.Platte_Standard
                            InvalidatePreview_TOP()
                        Case cInputData.enElementTyp.Wand_Standard
                            InvalidatePreview_FRONT()
                        Case cInputData.enElementTyp.Wand_Sandwich
                            InvalidatePreview_FRONT()
                    End Select
                    wInput.DoPage(frmGeometrie)
                End If
            End If
        End With
    End Sub
    ''' <summary>
    ''' In Front view the whole preview is redrawn, and in Split view only its front pane is. Any
    ''' other ViewType redraws nothing here.
    ''' </summary>
    Private Sub InvalidatePreview_FRONT() Handles wInput.InvalidatePreview_FRONT
        If Me.wPreview Is Nothing Then Exit Sub
        If cPreviewBase.ViewType = cPreviewBase.enViewType.Front Then
            Me.wPreview.Invalidate()
        ElseIf cPreviewBase.ViewType = cPreviewBase.enViewType.Split Then
            Me.wPreview.wFRONT.Invalidate()
        End If
    End Sub
    ''' <summary>
    ''' Same pattern as InvalidatePreview_FRONT for the top drawing: the whole preview in Top view,
    ''' only wTOP in Split view, and nothing otherwise.
    ''' </summary>
    Private Sub InvalidatePreview_TOP() Handles wInput.InvalidatePreview_TOP
        If Me.wPreview Is Nothing Then Exit Sub
        If cPreviewBase.ViewType = cPreviewBase.enViewType.Top Then
            Me.wPreview.Invalidate()
        ElseIf cPreviewBase.ViewType = cPreviewBase.enViewType.Split Then
            Me.wPreview.wTOP.Invalidate()
        End If
    End Sub
    ''' <summary>
    ''' Redraws the whole preview window whatever the ViewType, for changes that affect every pane.
    ''' </summary>
    Private Sub InvalidatePreview_AllViews() Handles DataBox.InvalidatePreviewPanel, wInput.InvalidatePreviewPane
        If Me.wPreview Is Nothing Then Exit Sub
        Me.wPreview.Invalidate()
    End Sub
    ''' <summary>
    ''' Validates the name typed in the input window, then either overwrites an existing position of
    ''' that name after confirmation or adds a new one. Both paths end with Calculate. An empty
    ''' name, "root" in any casing, or a name already used by a component is refused with an error
    ''' box.
    ''' </summary>
    Private Sub wInput_AdoptPosition() Handles wInput.AdoptPosition
        Dim enteredPositionName As String = ""
        enteredPositionName = wInput.txtPositionsName.Text

        ' The comparison with "root" goes through ToLower, so "Root" and "ROOT" are refused as
        ' well.
        If enteredPositionName = "" Or enteredPositionName.ToLower = "root" Then
            'Position hat noch keinen Namen --> MsgBox
            MessageBox.Show(My.Resources.cDataBox_InvalidPositionName,
                    "TPA 3", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

        Else
            'Position ist benannt und kann übernommen werden. 
            If DataBox.CheckPositionName(enteredPositionName, DataBox.RootComponent) Then
                ' No is the default button, so pressing Enter leaves the existing position
                ' unchanged.
                If MessageBox.Show(My.Resources.cDataBox_PositionAlreadyExists,
                                   "TPA 3", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    ' After the lookup, OldLocalPosition is used as the matching stored position.
                    ' The current input data and results are copied into it, and the stored object
                    ' itself is kept rather than replaced.
                    Dim OldLocalPosition As cDataElement = Nothing
                    DataBox.FindPositionByName(enteredPositionName, DataBox.RootComponent, OldLocalPosition)
                    DataBox.LocalPosition.InputData.CloneTo(OldLocalPosition.InputData)
                    DataBox.LocalPosition.Results.CloneTo(OldLocalPosition.Results)
                    DataBox.Calculation.Calculate()
                End If

            Else
                If DataBox.CheckComponentName(enteredPositionName, DataBox.RootComponent) Then
                    'Einen Grundteil mit gleichen Namen gibt es bereits --> MsgBox
                    MessageBox.Show(My.Resources.cDataBox_InvalidPositionName,
                    "TPA 3", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

                Else
                    ' IsAdoptingPosition is True only while AddNewAdoptedPosition runs and is
                    ' reset before Calculate.
                    DataBox.IsAdoptingPosition = True

                    DataBox.AddNewAdoptedPosition(enteredPositionName)
                    DataBox.IsAdoptingPosition = False
                    DataBox.Calculation.Calculate()
                End If
            End If

        End If
    End Sub
#End Region

#Region "DataBox"
    ''' <summary>
    ''' The window title is Version plus the project file name, for example "App 3.1.4 - plan", or
    ''' Version alone when the file name is empty.
    ''' </summary>
    Private Sub DataBox_CurrentProjectChanged() Handles DataBox.CurrentProjectChanged
        With DataBox.AllgemProjektDaten
            If Not .ProjectFileName = "" Then
                Me.Text = Version() & " - " & .ProjectFileName
            Else
                Me.Text = Version()
            End If
        End With
    End Sub
#End Region
#Region "Events_GUI_wInput"
    ''' <summary>
    ''' Copies the current position's Anzahl into both numeric fields, so the input window and the
    ''' explorer's position properties show the same count whichever of them raised the event.
    ''' </summary>
    Private Sub InvalidateProperties_EventHandler() Handles wProjectExplorer.InvalidateProperties, wInput.InvalidateProperties
        With DataBox.LocalPosition.InputData
            wInput.numAnzahl.Value = .Allgemein.Anzahl
            wProjectExplorer.wPositionProps.numAnzahl.Value = .Allgemein.Anzahl
        End With
    End Sub
    Private Sub wComponent_InvalidateDataViewers() Handles wProjectExplorer.InvalidateDataViewers, wComponent.InvalidateDataViewers
        'Set all Data-Viewers to coherent states
        InvalidateMyDataViewers()
    End Sub
    ''' <summary>
    ''' Refreshes the toolbar's data host and the explorer tree together so the two viewers do not
    ''' drift apart.
    ''' </summary>
    Private Sub InvalidateMyDataViewers()
        tsProjectExplorer.tsDataHost.Me_InvalidateDataViewer()
        wProjectExplorer.tvProjectExplorer.Me_InvalidateDataViewer()
    End Sub
    ''' <summary>
    ''' Shows the three strings in the info labels, then checks the first optional preview view and
    ''' calls its CheckedChanged handler directly. The preview therefore updates even when that
    ''' radio button was already checked and no event would fire.
    ''' </summary>
    Private Sub wInput_ElementTypChanged(ByVal verwendung As String, ByVal hebElem As String, ByVal elemTyp As String) Handles wInput.ElementTypChanged
        lblVerwendungInfo.Text = verwendung
        lblHebendesElementInfo.Text = hebElem
        lblElementTypInfo.Text = elemTyp
        wPreview.radOptionalView1.Checked = True
        wPreview.radOptionalView_CheckedChanged(wPreview.radOptionalView1, EventArgs.Empty)
    End Sub
    ''' <summary>
    ''' Shows the load case text passed by the input window in the status info label.
    ''' </summary>
    Private Sub wLastfall_LastfallChanged(ByVal lastfall As String) Handles wInput.LastfallChanged
        lblLastfallInfo.Text = lastfall
    End Sub
    ''' <summary>
    ''' Shows the anchor system text passed by the input window in its info label.
    ''' </summary>
    Private Sub wAnkerauswahl_AnkersystemChanged(ByVal ankersystem As String) Handles wInput.AnkersystemChanged
        lblAnkersystemInfo.Text = ankersystem
    End Sub
#End Region
#Region "AppStrings"
    ''' <summary>
    ''' Loads the product name and the support and site strings from resources into shared fields,
    ''' and resets the title to Version without a project name. Every item in the DEBUG menu's
    ''' drop-down gets empty text.
    ''' </summary>
    Public Sub SetAppStrings()
        sAppProductName = My.Resources.General_Application_ProductName
        Me.Text = Version()
        sEmailAddress = My.Resources.frmMain_EmailAddressToTechSupport
        sWWW = My.Resources.frmMain_WWWAddressToCorpSite
        For Each item As ToolStripItem In tsMenuItem_DEBUG.DropDownItems
            item.Text = ""
        Next
    End Sub
#End Region
#Region "Inputarea"

    ''' <summary>
    ''' Both the explorer window and the toolbar raise this event, and DoInputArea runs only on the
    ''' first event after IsInputAreaValid was cleared. Setting the flag after the build makes
    ''' repeated events do nothing.
    ''' </summary>
    Private Sub ProjectExplorer_InvalidateInputArea() Handles wProjectExplorer.InvalidateInputArea, tsProjectExplorer.InvalidateInputArea
        If Not IsInputAreaValid Then
            DoInputArea()
            IsInputAreaValid = True
        End If
    End Sub

#End Region
End Class
