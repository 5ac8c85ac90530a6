' Implements the main form's settings loading, panel toggles, options dialog, file menu, help menu
' and preview toolbar. At startup LoadAppSettings picks a settings source, and the standalone path
' copies stored window geometry, recent files and preview settings into the form and into
' class-level values. File commands replace DataBox with a fresh instance and rebind it to every
' view through SetDataBox. They then load or create data, recalculate, and refresh the recent
' files queue and its menu. Preview toolbar handlers change class-level view and symbol settings,
' then invalidate wPreview so it repaints with them.
Imports meldeFen

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Copies every stored user setting into the form and into class-level option holders. It is
    ''' the fallback for every branch of LoadAppSettings, including the exception path.
    ''' </summary>
    Private Sub LoadAppSettings_StandAlone()

        MyBase.DesktopLocation = My.Settings.MainForm_DesktopLocation
        MyBase.Size = My.Settings.MainForm_Size
        ' Only the maximized case is left untouched here. A stored Normal or Minimized state both
        ' lead to a Normal window.
        If My.Settings.MainForm_WindowState <> FormWindowState.Maximized Then
            MyBase.WindowState = FormWindowState.Normal                     'Fenster immer als Normal (nicht LEButton.Maximized / Minimized) starten
        End If
        ' The stored value is assigned directly to Panel1Collapsed, so it is taken as the
        ' collapsed flag of the left panel.
        Me.spcMain.Panel1Collapsed = My.Settings.MainForm_ProjExplorerVisible


        'AppOptions - Instanzierung muss im Instanziierungscode (Load Anwendung) von AppOptions erfolgen
        If My.Settings.MainForm_RecentFiles IsNot Nothing Then
            ' Stored entries are enqueued in their saved order, so the front of the queue stays
            ' the oldest entry. This matches how UpdateRecentFilesQueue dequeues and how
            ' UpdateRecentFilesMenu lists the entries in reverse.
            For Each s In My.Settings.MainForm_RecentFiles
                RecentFiles.Enqueue(s)
            Next
        Else
            RecentFiles = New Queue(Of String)
        End If
        ' Set before UpdateRecentFilesMenu runs, so the limit is known before the menu is built.
        AppOptions.RecentFilesNumber = My.Settings.MainForm_RecentFilesNumber
        Call UpdateRecentFilesMenu()


        Me.ViewMode = My.Settings.MainForm_ViewMode


        ' These are set through the type names rather than through instances. Every preview and
        ' symbol drawn afterwards reads the restored values.
        cPreviewBase.ViewType = CType(My.Settings.PreviewForm_ViewType, cPreviewBase.enViewType)

        cDimensionLine.Visible = My.Settings.PreviewForm_DimLinesVisible
        cDimensionLine.TextHoehe = My.Settings.PreviewForm_DimLinesTextHeight
        cDimensionLine.DimTextMode = CType(My.Settings.PreviewForm_DimTextMode, cDimensionLine.enDimTextMode)
        cOptions.OpeningsSelectionVisible = My.Settings.PreviewForm_OpeningsSelection
        cGraphSymbol_PointLoad.SizeValue = My.Settings.PreviewForm_LoadSymbolSize
        cGraphSymbol_HeavinessCenter.SizeValue = My.Settings.PreviewForm_AnchorSymbolSize


        ' The second argument is passed as False here. Its meaning is defined inside cLanguage.
        cLanguage.OBJ.SetLanguage(My.Settings.Language, False)
        AppOptions.AppStart = CType(My.Settings.Options_AppStartMode, cOptions.enAppStart)



    End Sub


    ''' <summary>
    ''' Chooses where settings come from. The remote path is used only when the CitrixEnabled
    ''' setting is true and the version check file exists under CitrixLocalPath. Every other case,
    ''' including any exception thrown while checking, loads the standalone settings.
    ''' </summary>
    Private Sub LoadAppSettings()

        Try

            If My.Settings.CitrixEnabled Then

                ' Builds the path by plain concatenation with a backslash. CitrixLocalPath should
                ' therefore not end in a separator, or the path gets a doubled one.
                Dim tempCitrixVersionCheckPath As String = My.Settings.CitrixLocalPath & "\" & My.Settings.AppVersionCheckFileName
                Dim CitrixVersionCheckFileExists As Boolean = My.Computer.FileSystem.FileExists(tempCitrixVersionCheckPath)

                '**** Citrix Umgebung ****

                If CitrixVersionCheckFileExists = True Then
                    'Versionscheck Datei existiert:ldb-datei

                    Call LoadAppSettings_Citrix()


                Else

                    'Versionscheck Datei existiert nicht

                    Call LoadAppSettings_StandAlone()

                End If


            Else

                '**** Standalone Umgebung ****
                Call LoadAppSettings_StandAlone()

            End If


        Catch ex As Exception

            ' Any failure in the remote branch, including one inside LoadAppSettings_Citrix, falls
            ' back here so the form still starts with the local settings.
            Call LoadAppSettings_StandAlone()

        End Try

    End Sub


#Region "Splitter"

#Region "Splitter - Linke Spalte"

    'Click-Event auf linker Spaltenüberschrift
    Private Sub ProjektExplorerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsMnuProjektExplorer.Click

        ' Flips the left panel first, then derives both check marks from the new state. The menu
        ' item and the toolbar button therefore always agree with what is on screen.
        Me.spcMain.Panel1Collapsed = Not (Me.spcMain.Panel1Collapsed)
        If Not Me.spcMain.Panel1Collapsed = True Then
            Me.tsMnuProjektExplorer.Checked = True
            Me.tsProjectExplorer.tsBtnShowHideProjExplorer.Checked = True
        Else
            Me.tsMnuProjektExplorer.Checked = False
            Me.tsProjectExplorer.tsBtnShowHideProjExplorer.Checked = False
        End If

    End Sub

    'Click-Event 'Anzeigen/Ausblenden' des ProjektExplorers in der Symbolleiste
    Private Sub tsBtnShowHide_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Routes the toolbar click through the menu handler so the toggle and check mark logic
        ' lives in one place.
        Call ProjektExplorerToolStripMenuItem_Click(Me.tsMnuProjektExplorer, EventArgs.Empty)
    End Sub

    'CrossClick-Event
    Private Sub capProjExplorer_CrossClicked()
        Call ProjektExplorerToolStripMenuItem_Click(Me.tsMnuProjektExplorer, EventArgs.Empty)
    End Sub

#End Region

#Region "Splitter - Rechte Spalte"


#Region "Design-Elements"

    ''' <summary>
    ''' Draws a one-pixel frame inset by one pixel and leaves the corners open, because each line
    ''' stops two pixels short of the edge. For a width of 100 the top line runs from x=2 to x=97 at
    ''' y=1, and the right line sits at x=98.
    ''' </summary>
    Private Sub panInput_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles panInput.Paint

        Dim gr As Graphics = e.Graphics
        Using p As New Pen(SystemColors.ControlDark)

        '(Obere)Linie  Breite
        gr.DrawLine(p, 2, 1, Me.panInput.Width - 3, 1)
        '(Untere)Linie Breite
        gr.DrawLine(p, 2, Me.panInput.Height - 2, Me.panInput.Width - 3, Me.panInput.Height - 2)

        '(Linke)Linie Höhe
        gr.DrawLine(p, 1, 2, 1, Me.panInput.Height - 3)
        '(Rechte)Linie Höhe
        gr.DrawLine(p, Me.panInput.Width - 2, 2, Me.panInput.Width - 2, Me.panInput.Height - 3)
        End Using


    End Sub

    ''' <summary>
    ''' Walks the control tree depth first and recurses into every child before its own check.
    ''' Labels, buttons, numeric fields, radio buttons and combo boxes at any depth get the font.
    ''' Containers and other control types keep their own font.
    ''' </summary>
    Public Sub ChangeControlFont(ByVal c As Control, ByVal f As Font)

        Dim fc As Control
        For Each fc In c.Controls
            ChangeControlFont(fc, f)
            ' The Or operator evaluates all five type tests. That does not change the result,
            ' because the tests have no side effects.
            If TypeOf fc Is Label Or TypeOf fc Is Button Or TypeOf fc Is NumericUpDown Or TypeOf fc Is RadioButton Or TypeOf fc Is ComboBox Then
                fc.Font = f
            End If
        Next

    End Sub

    Private Sub spcViewArea_Panel2_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles spcViewArea.Paint

    End Sub


#End Region

#Region "Caption-Click"

    ''' <summary>
    ''' Reads the check state after the click. When the item is checked, the explorer's lower area
    ''' is shown and the edit toolbar and the three edit menu items are hidden. When it is
    ''' unchecked, the reverse happens.
    ''' </summary>
    Private Sub tsMnuProjExplorerWithProps_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsMnuProjExplorerWithProps.Click

        If Me.tsMnuProjExplorerWithProps.Checked = True Then

            Me.wProjectExplorer.splitWorkArea.Panel2Collapsed = False
            Me.tsEdit.Visible = False
            Me.tsMnuProjectEdit.Visible = False
            Me.tsMnuComponentEdit.Visible = False
            Me.tsMnuPositionEdit.Visible = False

        Else

            Me.wProjectExplorer.splitWorkArea.Panel2Collapsed = True
            Me.tsEdit.Visible = True
            Me.tsMnuProjectEdit.Visible = True
            Me.tsMnuComponentEdit.Visible = True
            Me.tsMnuPositionEdit.Visible = True

        End If

    End Sub

    ''' <summary>
    ''' Forwards the explorer's own show/hide request into the same toggle path used by the menu and
    ''' toolbar.
    ''' </summary>
    Private Sub wProjectExplorer_ShowHideMe() Handles wProjectExplorer.ShowHideMe

        Call tsBtnShowHide_Click(Me.wProjectExplorer, EventArgs.Empty)

    End Sub

#End Region


#End Region
#End Region

#Region "Extras..."

#Region "... Optionen"

    ''' <summary>
    ''' Fills a new options dialog from DataBox and AppOptions and shows it modally. Values are
    ''' written back only when the dialog returns OK, so Cancel leaves every setting as it was.
    ''' </summary>
    Private Sub OptionenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsMnuOptionen.Click

        Dim fOptions As New frmOptions

        'Initialisierung Datenverwaltung
        With fOptions.wDatenverwaltung
            .txtDefaultPositionName.Text = DataBox.DefaultPositionName
            .txtDefaultCompName.Text = DataBox.DefaultComponentName
        End With


        'Initialisierung Benutzerinfo
        With fOptions.wBenutzerInfo
            .txtAdresse_Zeile1.Text = AppOptions.UserAddress_Line1
            .txtAdresse_Zeile2.Text = AppOptions.UserAddress_Line2
        End With

        'Initialisierung Anwendungsfenster
        With fOptions.wAnwendungsfenster

            ' If AppStart holds neither of the two handled values, both radio buttons keep their
            ' designer defaults.
            If AppOptions.AppStart = cOptions.enAppStart.NewProject Then
                .radNeuesProjektAnlegen.Checked = True
            ElseIf AppOptions.AppStart = cOptions.enAppStart.LastProject Then
                .radLetztesProjektLaden.Checked = True
            End If

            .numRecentFilesNumber.Value = AppOptions.RecentFilesNumber

        End With

        If fOptions.ShowDialog() = Windows.Forms.DialogResult.OK Then

            With fOptions.wDatenverwaltung

                ' An empty name, or one equal to "root" in any letter case, is rejected, and the
                ' previous default name stays in place. The reserved "root" name is also what
                ' tsInputAreaView_Click tests for the current component.
                If .txtDefaultPositionName.Text <> "" And .txtDefaultPositionName.Text.ToLower <> "root" Then
                    DataBox.DefaultPositionName = .txtDefaultPositionName.Text.Trim
                End If

                If .txtDefaultCompName.Text <> "" And .txtDefaultCompName.Text.ToLower <> "root" Then
                    DataBox.DefaultComponentName = .txtDefaultCompName.Text.Trim
                End If

            End With

            With fOptions.wBenutzerInfo
                AppOptions.UserAddress_Line1 = .txtAdresse_Zeile1.Text.Trim
                AppOptions.UserAddress_Line2 = .txtAdresse_Zeile2.Text.Trim

            End With


            With fOptions.wAnwendungsfenster

                If .radNeuesProjektAnlegen.Checked Then
                    AppOptions.AppStart = cOptions.enAppStart.NewProject
                ElseIf .radLetztesProjektLaden.Checked Then
                    AppOptions.AppStart = cOptions.enAppStart.LastProject
                End If

                ' Trims the recent files queue only when the limit actually changed and dropped
                ' below the current count. Raising the limit keeps all the present entries.
                If AppOptions.RecentFilesNumber <> .numRecentFilesNumber.Value Then

                    AppOptions.RecentFilesNumber = CInt(.numRecentFilesNumber.Value)
                    If AppOptions.RecentFilesNumber < Me.RecentFiles.Count Then
                        Dim tmpArr() As String = Me.RecentFiles.ToArray

                        RecentFiles.Clear()
                        ' Keeps the newest entries, which sit at the end of the array. With 6
                        ' entries and a new limit of 4, indices 2 to 5 are re-enqueued in their
                        ' old order.
                        For i As Integer = tmpArr.Length - AppOptions.RecentFilesNumber To tmpArr.Length - 1
                            RecentFiles.Enqueue(tmpArr(i))
                        Next
                        Call UpdateRecentFilesMenu()
                    End If

                End If

            End With

        End If

    End Sub

#End Region

#Region "... ViewAreas"

    ''' <summary>
    ''' Handles both the toolbar buttons and the menu items for the three edit pages. The sender is
    ''' stored as Object so that Name can be read late bound from either type. Senders of any other
    ''' type are ignored.
    ''' </summary>
    Private Sub tsInputAreaView_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsBtnProjectEdit.Click, tsMnuProjectEdit.Click,
        tsBtnPositionEdit.Click, tsMnuPositionEdit.Click, tsBtnComponentEdit.Click, tsMnuComponentEdit.Click

        Dim tmpButton As Object

        If TypeOf sender Is ToolStripButton Then
            tmpButton = CType(sender, ToolStripButton)
        ElseIf TypeOf sender Is ToolStripMenuItem Then
            tmpButton = CType(sender, ToolStripMenuItem)
        Else
            Exit Sub
        End If


        Dim Name = tmpButton.Name

        ' The check marks of both the toolbar and the menu are updated as a set, so exactly one
        ' edit mode is shown as checked in each.
        If Name = tsBtnProjectEdit.Name OrElse Name = tsMnuProjectEdit.Name Then

            Me.tsBtnComponentEdit.Checked = False
            Me.tsBtnPositionEdit.Checked = False
            Me.tsBtnProjectEdit.Checked = True

            Me.tsMnuComponentEdit.Checked = False
            Me.tsMnuPositionEdit.Checked = False
            Me.tsMnuProjectEdit.Checked = True


            Me.wInput.Visible = False
            Me.wComponent.Visible = False
            Me.wProjectProps.Visible = True
            ' DoPage is called after the page becomes visible, so it fills the page that is now
            ' shown.
            Me.wProjectProps.DoPage()

        ElseIf Name = tsBtnComponentEdit.Name OrElse Name = tsMnuComponentEdit.Name Then

            Me.tsBtnProjectEdit.Checked = False
            Me.tsBtnPositionEdit.Checked = False
            Me.tsBtnComponentEdit.Checked = True

            Me.tsMnuProjectEdit.Checked = False
            Me.tsMnuPositionEdit.Checked = False
            Me.tsMnuComponentEdit.Checked = True


            ' The page only switches when the current component is not the reserved "root"
            ' component. Otherwise the check marks change but the previously visible page stays.
            If DataBox.CurrentComponent.Name.ToLower() <> "root" Then
                Me.wInput.Visible = False
                Me.wProjectProps.Visible = False
                Me.wComponent.Visible = True
                Me.wComponent.DoPage()
            End If

        ElseIf Name = tsBtnPositionEdit.Name OrElse Name = tsMnuPositionEdit.Name Then

            Me.tsBtnProjectEdit.Checked = False
            Me.tsBtnComponentEdit.Checked = False
            Me.tsBtnPositionEdit.Checked = True

            Me.tsMnuProjectEdit.Checked = False
            Me.tsMnuComponentEdit.Checked = False
            Me.tsMnuPositionEdit.Checked = True


            ' Without a current position the check marks still move to position edit, but the
            ' visible page does not change.
            If Not DataBox.CurrentPosition Is Nothing Then
                Me.wProjectProps.Visible = False
                Me.wComponent.Visible = False
                Me.wInput.Visible = True
                Me.wInput.DoPage()
            End If

        Else

        End If

    End Sub

#End Region

#Region "... ChangeFont"

    Private Sub tsMnuChangeFont_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsMnuChangeFont.Click


        ' Each click alternates between the larger and the smaller font pair, starting from
        ' whatever bBiggerFont currently holds.
        bBiggerFont = Not (bBiggerFont)

        If bBiggerFont = True Then
            Call ChangeControlFont(Me, New Font("Arial", 9))
        Else
            Call ChangeControlFont(Me, New Font("Microsoft Sans Serif", 8))
        End If

    End Sub

#End Region

#End Region


#Region "Menü - Datei..."

    ''' <summary>
    ''' Shows or hides every item in the status strip. When showing, the update label and the
    ''' progress bar follow the visibility the progress bar had before the call, so a finished or
    ''' idle update is not shown again.
    ''' </summary>
    Private Sub InvalidateStatusBarStrip(ByVal visible As Boolean)

        Dim progvisible As Boolean
        If visible Then
            ' Read before the loop, because the loop below sets that same item visible and would
            ' lose its earlier state.
            progvisible = ToolStripProgressBar_Update.Visible
        End If

        For Each item As ToolStripItem In StatusStripMain.Items
            item.Visible = visible
        Next

        If visible Then
            Me.ToolStripStatusLabel_Update.Visible = progvisible
            Me.ToolStripProgressBar_Update.Visible = progvisible
        End If

    End Sub

    ''' <summary>
    ''' Saves to the known project file when one is set. Otherwise it falls through to Save As,
    ''' which also asks for a name and updates the recent files list.
    ''' </summary>
    Private Sub tsMnuSpeichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsMnuSpeichern.Click


        With DataBox

            If .AllgemProjektDaten.ProjectFileName <> "" Then
                'Datei existiert
                .SaveCurrentPosition()
                Me.Cursor = Cursors.WaitCursor
                .SaveToFile(.AllgemProjektDaten.ProjectFileName)
                Me.Cursor = Cursors.Default
            Else
                'Datei existiert nicht
                'Speichern unter ...
                Call tsMnuSpeichernUnter_Click(sender, e)
            End If

        End With

    End Sub

    ''' <summary>
    ''' Prompts for a TPA file name, starting from the current project file name, and saves there.
    ''' The recent files list is updated from the project file name held by the data after the save.
    ''' </summary>
    Private Sub tsMnuSpeichernUnter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsMnuSpeichernUnter.Click


        With DataBox

            .SaveCurrentPosition()


            With SaveFileDialog1

                .Filter = "TPA - Dateien (*.TPA)|*.TPA"
                .DefaultExt = "TPA"
                .FileName = DataBox.AllgemProjektDaten.ProjectFileName
                If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                    ' Guards against an empty name even after the dialog returns OK.
                    If .FileName <> "" Then
                        Me.Cursor = Cursors.WaitCursor
                        DataBox.SaveToFile(.FileName)
                        Me.Cursor = Cursors.Default
                        Call UpdateRecentFilesList(DataBox.AllgemProjektDaten.ProjectFileName)
                    End If
                End If

            End With

        End With

    End Sub

    Private Sub tsBtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsBtnSave.Click

        Call tsMnuSpeichern_Click(Me.tsMnuSpeichern, e)

    End Sub


    ''' <summary>
    ''' Offers to save pending changes, then lets the user pick a file. A new DataBox is bound to
    ''' all the views before loading, so they show the loaded data. Anchor positions are regenerated
    ''' in automatic mode before the main calculation.
    ''' </summary>
    Private Sub tsMnuOeffnen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsMnuOeffnen.Click

        Call CheckForDataChanges()

        With OpenFileDialog1

            .Filter = "TPA - Dateien (*.TPA)|*.TPA"
            .DefaultExt = "TPA"
            .FileName = ""
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' A fresh instance is created rather than reused, so nothing from the previous
                ' project remains in the data.
                DataBox = New cDataBox
                SetDataBox()
                DataBox.LoadFromFile(.FileName)
                ' In automatic mode the anchor positions are derived data. They must exist before
                ' Calculate runs.
                If DataBox.LocalPosition.InputData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.automatisch Then
                    Call DataBox.Calculation.CalculateAnchorPositions_AutoMode()
                End If
                DataBox.Calculation.Calculate()
                Call UpdateRecentFilesList(DataBox.AllgemProjektDaten.ProjectFileName)

            End If

        End With

    End Sub


    Private Sub tsBtnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsBtnOpen.Click

        Call tsMnuOeffnen_Click(Me.tsMnuOeffnen, e)

    End Sub


    ''' <summary>
    ''' Starts a new project by following the same steps as opening a file, but without loading
    ''' anything. It then raises the project changed handling so the views follow the new project.
    ''' </summary>
    Private Sub tsMnuNeu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsMnuNeu.Click

        Call CheckForDataChanges()

        DataBox = New cDataBox
        SetDataBox()
        If DataBox.LocalPosition.InputData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.automatisch Then
            Call DataBox.Calculation.CalculateAnchorPositions_AutoMode()
        End If
        DataBox.Calculation.Calculate()

        Call DataBox_CurrentProjectChanged()

    End Sub

    ''' <summary>
    ''' Hands the current DataBox reference to every view that reads project data and refreshes
    ''' those views. It must run after each replacement of DataBox, or the views keep drawing the
    ''' old project.
    ''' </summary>
    Private Sub SetDataBox()
        tsProjectExplorer.DataBox = DataBox
        tsProjectExplorer.tsDataHost.Me_InvalidateDataViewer()

        wProjectExplorer.tsProjectExplorer.DataBox = DataBox
        wProjectExplorer.DataBox = DataBox
        wProjectExplorer.tvProjectExplorer.DataBox = DataBox
        wProjectExplorer.tvProjectExplorer.Me_InvalidateDataViewer()

        ' Set on cPreviewBase itself rather than on an instance, so every preview reads this data.
        ' wPreview is then invalidated to repaint it.
        cPreviewBase.MyDataBox = DataBox
        wPreview.Invalidate()

    End Sub

    Private Sub tcBtnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tcBtnNew.Click

        Call tsMnuNeu_Click(Me.tsMnuNeu, e)

    End Sub


    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)

        Call CheckForDataChanges()

    End Sub

    ''' <summary>
    ''' Stores the edited position first so that IsProjectChanged reflects it. On Yes it runs the
    ''' normal save, which may open Save As. On No the changes are dropped by the caller's next
    ''' step.
    ''' </summary>
    Private Sub CheckForDataChanges()

        With DataBox

            .SaveCurrentPosition()

            If .IsProjectChanged = True Then
                If MessageBox.Show(My.Resources.frmMain_ProjectChanged, "TPA 3", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                    Call tsMnuSpeichern_Click(tsMnuSpeichern, EventArgs.Empty)
                End If
            End If

        End With

    End Sub

#Region "... Recent Files"

    ''' <summary>
    ''' Moves the path to the end of the queue, where the newest entry lives. An existing match is
    ''' blanked and the queue is rebuilt without it, so the count stays the same. For example,
    ''' opening b on [a, b, c] gives [a, c, b]. A new path is appended, and the oldest entry is
    ''' dropped when the count then exceeds the limit.
    ''' </summary>
    Private Sub UpdateRecentFilesQueue(ByVal newFilePath As String)

        Dim maxRecentFiles As Object = AppOptions.RecentFilesNumber
        Dim RecentFilesArr() As String = Me.RecentFiles.ToArray
        Dim blnAlreadyExists As Boolean = False

        For i As Integer = 0 To RecentFilesArr.GetLength(0) - 1
            If newFilePath = RecentFilesArr(i) Then
                blnAlreadyExists = True
                RecentFilesArr(i) = String.Empty
            End If
        Next

        If blnAlreadyExists Then
            Me.RecentFiles.Clear()
            For i As Integer = 0 To RecentFilesArr.GetLength(0) - 1
                If RecentFilesArr(i) <> String.Empty Then Me.RecentFiles.Enqueue(RecentFilesArr(i))
            Next
            Me.RecentFiles.Enqueue(newFilePath)
        Else
            Me.RecentFiles.Enqueue(newFilePath)
            If Me.RecentFiles.Count > maxRecentFiles Then Me.RecentFiles.Dequeue()
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the submenu from scratch, iterating the queue backwards. The newest file gets
    ''' number 1 and the oldest gets the highest number. Each item stores the full path in Tag and
    ''' shows a shortened path from MaxDirLen.
    ''' </summary>
    Private Sub UpdateRecentFilesMenu()

        With tsMnuRecentFiles.DropDownItems

            .Clear()

            If Me.RecentFiles.Count > 0 Then

                Dim RecentFilesArr() As String = Me.RecentFiles.ToArray
                Dim cnt As Integer = 1


                For i As Integer = RecentFilesArr.GetLength(0) - 1 To 0 Step -1

                    Dim MenuItemText As String = cnt.ToString() & " " & MaxDirLen(RecentFilesArr(i))
                    Dim tsRecentFile As New ToolStripMenuItem(MenuItemText)
                    tsRecentFile.Tag = RecentFilesArr(i)
                    ' Handlers are attached only to items that are newly created here. The old
                    ' items are removed by Clear above.
                    AddHandler tsRecentFile.Click, AddressOf OpenRecentFile
                    Me.tsMnuRecentFiles.DropDownItems.Add(tsRecentFile)

                    cnt += 1

                Next

            End If

        End With

    End Sub

    ''' <summary>
    ''' Keeps the queue and the menu in step. Callers use this instead of updating only one of them.
    ''' </summary>
    Private Sub UpdateRecentFilesList(ByVal newFilePath As String)

        Call UpdateRecentFilesQueue(newFilePath)
        Call UpdateRecentFilesMenu()

    End Sub


    ''' <summary>
    ''' Opens the file stored in the clicked item's Tag by following the same steps as
    ''' tsMnuOeffnen_Click: offer to save, rebind a new DataBox, load, place anchors in automatic
    ''' mode, calculate, then move the file to the front of the menu.
    ''' </summary>
    Private Sub OpenRecentFile(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim ClickedItem As ToolStripMenuItem = DirectCast(sender, ToolStripMenuItem)

        Call CheckForDataChanges()
        DataBox = New cDataBox
        SetDataBox()
        DataBox.LoadFromFile(ClickedItem.Tag.ToString)
        If DataBox.LocalPosition.InputData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.automatisch Then
            Call DataBox.Calculation.CalculateAnchorPositions_AutoMode()
        End If
        DataBox.Calculation.Calculate()
        Call UpdateRecentFilesList(DataBox.AllgemProjektDaten.ProjectFileName)

    End Sub

    ''' <summary>
    ''' Shortens a path to at most MaxSize characters. It keeps the first segment and the file name
    ''' and inserts "\...\" between them. Folders are then added back from the file end toward the
    ''' root while they fit. Paths already short enough are returned unchanged.
    ''' </summary>
    Private Function MaxDirLen(ByVal Pfad As String, Optional ByVal MaxSize As Byte = 50) As String

        Dim strArr() As String
        Dim j As Integer
        Dim tempLen As Integer
        Dim tempStr As String
        Dim tempNewPath As String

        tempNewPath = Pfad

        If Pfad.Length <= MaxSize Then Return tempNewPath


        strArr = Pfad.Split("\"c)
        tempStr = strArr(0) & "\...\"
        tempLen = tempStr.Length
        tempStr += strArr(strArr.GetUpperBound(0))

        'Laufwerk und abschliessende Datei ausgenommen
        For j = strArr.GetUpperBound(0) - 1 To 1 Step -1
            If tempStr.Length + strArr(j).Length + 1 <= MaxSize Then
                ' Inserting always at tempLen, right after "\...\", pushes earlier insertions to
                ' the right. That way folders end up in their original order.
                tempStr = tempStr.Insert(tempLen, strArr(j) & "\")
            Else
                Exit For
            End If
        Next

        ' Covers a file name that alone exceeds the limit. A 60-character name gives 67
        ' characters, which is cut to 47 characters plus "...", exactly 50.
        If tempStr.Length > MaxSize Then tempStr = tempStr.Substring(0, MaxSize - 3) & "..."
        tempNewPath = tempStr

        Return tempNewPath

    End Function


#End Region


#End Region

#Region "Menü - Hilfe ... "

    Private Sub tsMnuHilfe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsMnuHilfe.Click

        ' The first two letters of the culture code select the help file. For "de-DE" this gives
        ' TPA3_help_de.chm in the startup folder, and the English file is used when that one is
        ' missing.
        Dim myCulture As String = cLanguage.OBJ.GetCultureCode(cLanguage.OBJ.NationalLanguage)
        Dim myHelpFile = "TPA3_help_" & myCulture.Substring(0, 2) & ".chm"
        Dim myHelpFileAndPath = Application.StartupPath & "/" & myHelpFile

        If System.IO.File.Exists(myHelpFileAndPath) Then
            Help.ShowHelp(Me, myHelpFileAndPath)
        Else
            Help.ShowHelp(Me, Application.StartupPath & "/" & "TPA3_help_en.chm")
        End If

    End Sub

    Private Sub tsMnuEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsMnuEmail.Click

        ' Any failure to start the mail handler is swallowed, so the menu click never raises an
        ' error.
        Try : System.Diagnostics.Process.Start(String.Format("mailto:{0}?subject={1}", My.Resources.frmContact_KompetenzCenter_Email.Trim, Application.ProductName))
        Catch ex As Exception ' do nothing
        End Try

    End Sub

    Private Sub tsMnuWWW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsMnuWWW.Click

        ' Builds the web address from a host prefix and the two-letter language code used as the
        ' domain suffix. Two languages replace either the suffix or the prefix. All other
        ' languages use their code unchanged.
        Dim myCulture As String = cLanguage.OBJ.GetCultureCode(cLanguage.OBJ.NationalLanguage)
        Dim myLand As String = myCulture.Substring(0, 2)
        Dim myWWW As String = "www.dalnono."


        Select Case myLand
            Case "en"
                myLand = "co.uk"
            Case "sk"
                myWWW = "www.dalnono-lanladex."
        End Select
        Dim myTarget As String = myWWW & myLand
        Process.Start(myTarget)

    End Sub

    Private Sub tsMnuAnsprechpartner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsMnuAnsprechpartner.Click

        Using f As New frmContact

            f.ShowDialog()

        End Using

    End Sub

    Private Sub tsMnuInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsMnuInfo.Click

        Using f As New frmAbout

            f.ShowDialog()

        End Using

    End Sub

#End Region


#Region "Symbolleiste Preview/Layout ..."

    ''' <summary>
    ''' Shared handler for the five view buttons. It clears every check, checks the clicked button,
    ''' and sets the view type on cPreviewBase. The four split panels are switched only when the
    ''' view type actually differs from ViewModeBackup. The matching context menu items are
    ''' mirrored, and the preview is repainted.
    ''' </summary>
    Private Sub tsBtnView_TOP_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsBtnView_TOP.Click, tsBtnView_FRONT.Click,
        tsBtnView_RIGHT.Click, tsBtnView_ISO.Click, tsBtnView_SPLIT.Click

        Dim tmpTsButton As ToolStripButton = CType(sender, ToolStripButton)

        tsBtnView_TOP.Checked = False
        tsBtnView_FRONT.Checked = False
        tsBtnView_RIGHT.Checked = False
        tsBtnView_ISO.Checked = False
        tsBtnView_SPLIT.Checked = False

        Select Case tmpTsButton.Name
            Case tsBtnView_TOP.Name
                tsBtnView_TOP.Checked = True
                cPreviewBase.ViewType = cPreviewBase.enViewType.Top
            Case tsBtnView_FRONT.Name
                tsBtnView_FRONT.Checked = True
                cPreviewBase.ViewType = cPreviewBase.enViewType.Front
            Case tsBtnView_RIGHT.Name
                tsBtnView_RIGHT.Checked = True
                cPreviewBase.ViewType = cPreviewBase.enViewType.Right
            Case tsBtnView_ISO.Name
                tsBtnView_ISO.Checked = True
                cPreviewBase.ViewType = cPreviewBase.enViewType.Iso
            Case tsBtnView_SPLIT.Name
                tsBtnView_SPLIT.Checked = True
                cPreviewBase.ViewType = cPreviewBase.enViewType.Split
            Case Else
                Exit Sub
        End Select

        If ViewModeBackup <> cPreviewBase.ViewType Then

            ViewModeBackup = cPreviewBase.ViewType

            ' The four panels are visible only in Split view. Testing panTOP alone stands in for
            ' all four, because they are always switched together.
            If cPreviewBase.ViewType <> cPreviewBase.enViewType.Split Then

                If wPreview.panTOP.Visible = True Then

                    Me.wPreview.panTOP.Visible = False
                    Me.wPreview.panRIGHT.Visible = False
                    Me.wPreview.panFRONT.Visible = False
                    Me.wPreview.panISO.Visible = False
                End If

            Else

                If wPreview.panTOP.Visible = False Then

                    Me.wPreview.panTOP.Visible = True
                    Me.wPreview.panRIGHT.Visible = True
                    Me.wPreview.panFRONT.Visible = True
                    Me.wPreview.panISO.Visible = True
                End If
            End If

        End If

        ' Context menu items are matched by the naming rule "ContextMenu_" plus the button name.
        ' Items that follow it get the button's check state, and all other items are left alone.
        For Each it As ToolStripItem In ContextMenuStrip_Preview.Items

            Dim miName As String = it.Name
            If miName = "ContextMenu_" & tsBtnView_TOP.Name Then CType(it, ToolStripMenuItem).Checked = tsBtnView_TOP.Checked
            If miName = "ContextMenu_" & tsBtnView_FRONT.Name Then CType(it, ToolStripMenuItem).Checked = tsBtnView_FRONT.Checked
            If miName = "ContextMenu_" & tsBtnView_RIGHT.Name Then CType(it, ToolStripMenuItem).Checked = tsBtnView_RIGHT.Checked
            If miName = "ContextMenu_" & tsBtnView_ISO.Name Then CType(it, ToolStripMenuItem).Checked = tsBtnView_ISO.Checked
            If miName = "ContextMenu_" & tsBtnView_SPLIT.Name Then CType(it, ToolStripMenuItem).Checked = tsBtnView_SPLIT.Checked
        Next

        wPreview.Invalidate()

    End Sub

    ''' <summary>
    ''' Cycles the dimension text height through 7, 8, 9, 10, 11 and back to 7. A value outside this
    ''' range keeps being incremented until it happens to equal 11.
    ''' </summary>
    Private Sub tsBtnDimLineTextSize_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsBtnTextSize.Click

        Const MinVal As Integer = 7
        Dim MaxVal = MinVal + 4

        If cDimensionLine.TextHoehe = MaxVal Then
            cDimensionLine.TextHoehe = MinVal
        Else
            cDimensionLine.TextHoehe += 1
        End If

        wPreview.Invalidate()

    End Sub

    ''' <summary>
    ''' Cycles the point load size from 1 to 5 and then back to 1. The center and linear load
    ''' symbols get the same value on reset and the same step otherwise. If they start out of sync
    ''' they stay offset, apart from the reset.
    ''' </summary>
    Private Sub tsBtnLoadSymbolSize_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsBtnLoadSymbolSize.Click

        Const MinVal As Integer = 1
        Dim MaxVal = MinVal + 4

        If cGraphSymbol_PointLoad.SizeValue = MaxVal Then
            cGraphSymbol_PointLoad.SizeValue = MinVal
            cGraphSymbol_HeavinessCenter.SizeValue = MinVal
            cGraphSymbol_LinearLoad.SizeValue = MinVal
        Else
            cGraphSymbol_PointLoad.SizeValue += 1
            cGraphSymbol_HeavinessCenter.SizeValue += 1
            cGraphSymbol_LinearLoad.SizeValue += 1
        End If

        wPreview.Invalidate()

    End Sub

    ''' <summary>
    ''' Cycles the anchor symbol size from 1 to 5. The hook is always set one smaller, so it runs
    ''' from 0 to 4.
    ''' </summary>
    Private Sub tsBtnAnchorSymbolSize_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsBtnAnchorSymbolSize.Click

        Const MinVal As Integer = 1
        Dim MaxVal = MinVal + 4

        If cGraphSymbol_Anchor.SizeValue = MaxVal Then
            cGraphSymbol_Anchor.SizeValue = MinVal
        Else
            cGraphSymbol_Anchor.SizeValue += 1
        End If
        cGraphSymbol_AnchorHook.SizeValue = cGraphSymbol_Anchor.SizeValue - 1

        wPreview.Invalidate()

    End Sub


#End Region


End Class
