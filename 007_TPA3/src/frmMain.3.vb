' Keeps the main form's window and preview settings across runs and switches the layout between
' the preview pane and the results pane. The constructor makes sure the version-check and
' configuration files exist in the application folder. When Citrix is enabled, it then copies the
' program files and both databases to a local path and points the cCalculation connection strings
' at those copies. On close, settings go either to a cSettings XML file in that local path or to
' My.Settings. One shared click handler drives every view button: it sets matching flags, button
' states, splitter panels and ViewMode, then copies those states onto the context menus.
Imports TPA3.TPA

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


#Region "Members"

    Private panErgebnisseHeight As Integer = 0
    Private panErgebnisseMinimalized As Boolean = True
    Private ProjExplorerBeforeFullScreenVisible As Boolean = True
    Private bBiggerFont As Boolean = False
    Private sCurrVersion As String = "TPA 3.0"
    Private AppOptions As New cOptions
    ''' <summary>
    ''' Recently opened files in queue order; saved as a StringCollection or as numbered File_n
    ''' entries, and rebuilt from those on load.
    ''' </summary>
    Private RecentFiles As New Queue(Of String)
    Private ViewModeBackup As cPreviewBase.enViewType = cPreviewBase.enViewType.Top
    ''' <summary>
    ''' When True, FormClosed skips SaveAppSettings, so the stored settings are left untouched.
    ''' </summary>
    Private bSplashScreenCanceled As Boolean = False

    Private _BackGroundUpdaterAskUser As Boolean = True

    Public AnchorSelIndex As Integer = -1
    Private sEmailAddress As String = ""
    Private sWWW As String = ""

    Private sAppProductName As String = ""

    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents ContextMenuStrip_Preview As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsBtnPreviewSplittedView As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsBtnResultsSplittedView As System.Windows.Forms.ToolStripButton
    Friend WithEvents ContextMenuStrip_Results As System.Windows.Forms.ContextMenuStrip

#End Region


#Region "Construktor & Load-Einsprung"

    ''' <summary>
    ''' Current layout. Both save paths store it, and the flip buttons read it to pick the opposite
    ''' pane's button of the same kind.
    ''' </summary>
    Private ViewMode As enViewMode = enViewMode.Standard

    ''' <summary>
    ''' After any branch of tsBtnView_Click, at most one of these four flags is True; Standard
    ''' leaves all four False.
    ''' </summary>
    Private _bResultsFullView As Boolean = False
    Private _bPreviewFullView As Boolean = False
    Private _bResultsFullScreen As Boolean = False
    Private _bPreviewFullScreen As Boolean = False

    ''' <summary>
    ''' Copies the version file, the config file and both .mdb databases to the Citrix local path,
    ''' overwriting existing copies. The source names are relative, so they resolve against the
    ''' process's current directory. The first failure stops the remaining copies, and files already
    ''' copied stay in place; the user sees one error box.
    ''' </summary>
    Private Sub CopyAppFilesToCitrixLocalPath()

        Dim fileToVersionCheck As String = My.Settings.CitrixLocalPath & "\" & My.Settings.AppVersionCheckFileName
        Dim fileToConfig As String = My.Settings.CitrixLocalPath & "\" & My.Settings.CitrixConfigFileName

        Try
            My.Computer.FileSystem.CopyFile(My.Settings.AppVersionCheckFileName, fileToVersionCheck, True)
            My.Computer.FileSystem.CopyFile(My.Settings.CitrixConfigFileName, fileToConfig, True)
            My.Computer.FileSystem.CopyFile("tpa3.mdb", My.Settings.CitrixLocalPath & "\tpa3.mdb", True)
            My.Computer.FileSystem.CopyFile("tpa3_org.mdb", My.Settings.CitrixLocalPath & "\tpa3_org.mdb", True)
        Catch ex As Exception
            Dim msg As String = "Error writing file to Citrix local path." & vbNewLine & ex.Message
            MessageBox.Show(msg, "Citrix connection", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Compares the trimmed text of the application's version file with the local copy using an
    ''' ordinal, case-sensitive comparison. For example, "3.0.1" against "3.0.0 " differs after
    ''' trimming, so everything is recopied. If no local copy exists, a first copy is made. Any
    ''' exception is shown and startup continues with the connection strings unchanged.
    ''' </summary>
    Private Sub CitrixCheck()
        Dim fileExists As Boolean
        Try
            If My.Settings.CitrixEnabled = True Then

                Dim fileToVersionCheck As String = My.Settings.CitrixLocalPath & "\" & My.Settings.AppVersionCheckFileName
                fileExists = My.Computer.FileSystem.FileExists(fileToVersionCheck)
                If fileExists Then
                    Dim newVersion As String = My.Computer.FileSystem.ReadAllText(My.Settings.AppVersionCheckFileName).Trim()
                    Dim oldVersion As String = My.Computer.FileSystem.ReadAllText(fileToVersionCheck).Trim()
                    If newVersion.Equals(oldVersion) = False Then
                        'new version detected
                        'override files in Citrix local path
                        CopyAppFilesToCitrixLocalPath()
                    End If
                    ' Runs whether or not a copy happened, so the local databases are used
                    ' whenever a local version file exists.
                    ChangeConnectionStrings()
                Else
                    CopyAppFilesToCitrixLocalPath()
                    ' Checked again because CopyAppFilesToCitrixLocalPath catches its own errors;
                    ' after a failed copy the strings keep their earlier values.
                    If My.Computer.FileSystem.FileExists(fileToVersionCheck) Then
                        ChangeConnectionStrings()
                    End If
                End If
            End If
        Catch ex As Exception
            Dim msg As String = "Error checking the application version in Citrix local path." & vbNewLine & ex.Message
            MessageBox.Show(msg, "Citrix connection", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Both strings use the Jet 4.0 OLE DB provider pointed at the local copies. They are assigned
    ''' through the type name, so every later reader of these values sees the local paths.
    ''' </summary>
    Private Sub ChangeConnectionStrings()
        cCalculation.tpa3ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + My.Settings.CitrixLocalPath + "\" & "tpa3.mdb"
        cCalculation.tpa3ConnectionString_org = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + My.Settings.CitrixLocalPath + "\" & "tpa3_org.mdb"
    End Sub

    ''' <summary>
    ''' Builds a minimal XML skeleton with an empty Default section, the section name
    ''' LoadAppSettings_Citrix loads. Single quotes are swapped for double quotes so the literal
    ''' needs no escaping. The text is written with Encoding.Unicode, which produces UTF-16 with a
    ''' byte order mark.
    ''' </summary>
    Private Sub CreateAppConfigFile(pathToFile As String)
        Dim cfgContent As String = ""
        cfgContent &= "<?xml version='1.0' encoding='ISO-8859-1'?>"
        cfgContent &= "<DOCUMENT>"
        cfgContent &= "<Default>"
        cfgContent &= "</Default>"
        cfgContent &= "</DOCUMENT>"

        cfgContent = Replace(cfgContent, "'", """")
        System.IO.File.WriteAllText(pathToFile, cfgContent, System.Text.Encoding.Unicode)
    End Sub

    ''' <summary>
    ''' Order matters here. InitializeComponent must run first so that PrintPreviewDialog1 and the
    ''' split containers exist. The missing files are generated before CitrixCheck, which reads and
    ''' copies them by name. CitrixCheck runs before LoadAppSettings, so the connection strings are
    ''' already redirected when settings load.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        Dim currentPath As String = My.Application.Info.DirectoryPath
        If My.Computer.FileSystem.FileExists(currentPath & "\" & My.Settings.AppVersionCheckFileName) = False Then
            ' Runs only when the file is absent, so an existing version file keeps its content and
            ' the Citrix comparison still sees it.
            SaveAppVersionToFile(currentPath & "\" & My.Settings.AppVersionCheckFileName)
        End If
        If My.Computer.FileSystem.FileExists(currentPath & "\" & My.Settings.CitrixConfigFileName) = False Then
            CreateAppConfigFile(currentPath & "\" & My.Settings.CitrixConfigFileName)
        End If
        CitrixCheck()
        LoadAppSettings()

        With PrintPreviewDialog1
            .Width = 640
            .Height = 480
            .SetDesktopLocation(30, 30)
        End With

        ' The event is attached through the type name, so SelectedGraphicItemChanged receives the
        ' event from cPreviewBase itself rather than from one instance.
        AddHandler cPreviewBase.SelectedGraphicsChanged, AddressOf SelectedGraphicItemChanged

    End Sub


    ''' <summary>
    ''' Closing through tsMnuSchliessen also ends here.
    ''' </summary>
    Private Sub frmMain_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If bSplashScreenCanceled = False Then
            SaveAppSettings()
        End If
    End Sub

    ''' <summary>
    ''' Size and location are written only in the Normal state, so maximized or minimized bounds
    ''' never replace the restore bounds. Enum values are stored as Integer, and the recent files
    ''' keep their queue order in the StringCollection.
    ''' </summary>
    Private Sub SaveAppSettings_StandAlone()
        My.Settings.MainForm_WindowState = Me.WindowState
        If Me.WindowState = FormWindowState.Normal Then
            My.Settings.MainForm_Size = Me.Size
            My.Settings.MainForm_DesktopLocation = Me.DesktopLocation
        End If
        My.Settings.MainForm_ProjExplorerVisible = Not spcMain.Panel1Collapsed
        Dim oStringCol As New System.Collections.Specialized.StringCollection
        For Each item As String In RecentFiles
            oStringCol.Add(item)
        Next
        My.Settings.MainForm_RecentFiles = oStringCol
        My.Settings.MainForm_RecentFilesNumber = AppOptions.RecentFilesNumber
        My.Settings.MainForm_ViewMode = CInt(ViewMode)

        My.Settings.PreviewForm_ViewType = CInt(cPreviewBase.ViewType)
        My.Settings.PreviewForm_DimLinesVisible = cDimensionLine.Visible
        My.Settings.PreviewForm_DimLinesTextHeight = cDimensionLine.TextHoehe
        My.Settings.PreviewForm_DimTextMode = CInt(cDimensionLine.DimTextMode)
        My.Settings.PreviewForm_OpeningsSelection = cOptions.OpeningsSelectionVisible
        My.Settings.PreviewForm_LoadSymbolSize = cGraphSymbol_PointLoad.SizeValue
        My.Settings.PreviewForm_AnchorSymbolSize = cGraphSymbol_HeavinessCenter.SizeValue

        My.Settings.Language = CInt(meldeFen.cLanguage.Obj.NationalLanguage)
        My.Settings.Options_AppStartMode = CInt(AppOptions.AppStart)

        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' Writes the same values as SaveAppSettings_StandAlone, but as text. Enums are stored by
    ''' member name through ToString, which Enum.Parse reads back in LoadAppSettings_Citrix. Recent
    ''' files are numbered from 1 in queue order; for example, three entries become File_1, File_2
    ''' and File_3 under MainForm\RecentFiles.
    ''' </summary>
    Private Sub SaveAppSettings_Citrix()
        cSettings.SetValue("General", "Language", meldeFen.cLanguage.Obj.NationalLanguage.ToString())
        cSettings.SetValue("General", "AppStartMode", AppOptions.AppStart.ToString())

        ' WindowState is always written, but size and location only in the Normal state, the same
        ' rule as the stand-alone path.
        cSettings.SetValue("MainForm", "WindowState", Me.WindowState.ToString())
        If Me.WindowState = FormWindowState.Normal Then
            cSettings.SetValue("MainForm", "Size_Width", CStr(Me.Size.Width))
            cSettings.SetValue("MainForm", "Size_Height", CStr(Me.Size.Height))

            cSettings.SetValue("MainForm", "DesktopLocation_X", CStr(Me.DesktopLocation.X))
            cSettings.SetValue("MainForm", "DesktopLocation_Y", CStr(Me.DesktopLocation.Y))
        End If

        Dim x As Integer = 0
        Dim sFileName As String = ""
        For Each item As String In RecentFiles
            x += 1
            sFileName = "File_" & x.ToString
            cSettings.SetValue("MainForm\RecentFiles", sFileName, item)
        Next

        cSettings.SetValue("MainForm", "RecentFilesNumber", CStr(AppOptions.RecentFilesNumber))

        cSettings.SetValue("MainForm", "ProjExplorerVisible", (Not spcMain.Panel1Collapsed).ToString())
        cSettings.SetValue("MainForm", "ViewMode", ViewMode.ToString())

        cSettings.SetValue("PreviewForm", "ViewType", cPreviewBase.ViewType.ToString())
        cSettings.SetValue("PreviewForm", "DimLinesVisible", cDimensionLine.Visible.ToString())
        cSettings.SetValue("PreviewForm", "DimLinesTextHeight", cDimensionLine.TextHoehe.ToString())
        cSettings.SetValue("PreviewForm", "DimTextMode", cDimensionLine.DimTextMode.ToString())
        cSettings.SetValue("PreviewForm", "OpeningsSelection", cOptions.OpeningsSelectionVisible.ToString())
        cSettings.SetValue("PreviewForm", "LoadSymbolSize", cGraphSymbol_PointLoad.SizeValue.ToString())
        cSettings.SetValue("PreviewForm", "AnchorSymbolSize", cGraphSymbol_HeavinessCenter.SizeValue.ToString())

        cSettings.Save()
    End Sub

    ''' <summary>
    ''' The Citrix file is used only when Citrix is enabled and AssemblyName.cfg already exists in
    ''' the local path. Otherwise, or on any exception, settings go to My.Settings. SellaVia.Setting
    ''' is saved in every case.
    ''' </summary>
    Private Sub SaveAppSettings()
        Try
            If My.Settings.CitrixEnabled = True Then
                Dim cfgFilePath As String = My.Settings.CitrixLocalPath & "\" & My.Application.Info.AssemblyName & ".cfg"
                Dim fileExists As Boolean = My.Computer.FileSystem.FileExists(cfgFilePath)
                If fileExists Then
                    SaveAppSettings_Citrix()
                Else
                    SaveAppSettings_StandAlone()
                End If
            Else
                SaveAppSettings_StandAlone()
            End If
        Catch ex As Exception
            SaveAppSettings_StandAlone()
        End Try
        SellaVia.Setting.Save()
    End Sub

    ''' <summary>
    ''' Loads the Default section of AssemblyName.cfg from the local path; the third argument of
    ''' each GetValue is the fallback. Enum.Parse is called with ignoreCase True and accepts a
    ''' member name or a numeric string. Names written by SaveAppSettings_Citrix and numeric
    ''' fallbacks therefore both convert. Location is applied before size.
    ''' </summary>
    Private Sub LoadAppSettings_Citrix()

        Dim cfgFilePath As String = My.Settings.CitrixLocalPath & "\" & My.Application.Info.AssemblyName & ".cfg"
        Dim fileExists As Boolean = My.Computer.FileSystem.FileExists(cfgFilePath)

        cSettings.Load(cfgFilePath, "Default")

        Dim sVal As String

        sVal = CStr(cSettings.GetValue("General", "Language", meldeFen.cLanguage.eLanguage.Germany.ToString))
        Dim lang As meldeFen.cLanguage.eLanguage = CType(CInt([Enum].Parse(GetType(meldeFen.cLanguage.eLanguage), sVal, True)), meldeFen.cLanguage.eLanguage)
        meldeFen.cLanguage.Obj.SetLanguage(lang, False)

        sVal = CStr(cSettings.GetValue("General", "AppStartMode", cOptions.enAppStart.NewProject))
        Dim mode As cOptions.enAppStart = CType(CInt([Enum].Parse(GetType(cOptions.enAppStart), sVal, True)), cOptions.enAppStart)
        AppOptions.AppStart = mode

        Dim iVal As Integer
        iVal = CInt(cSettings.GetValue("MainForm", "DesktopLocation_X", Me.Left))
        Dim x As Integer = iVal
        iVal = CInt(cSettings.GetValue("MainForm", "DesktopLocation_Y", Me.Top))
        Dim y As Integer = iVal
        Me.DesktopLocation = New Point(x, y)

        sVal = CStr(cSettings.GetValue("MainForm", "WindowState", FormWindowState.Normal))
        Dim state As FormWindowState = CType(CInt([Enum].Parse(GetType(FormWindowState), sVal, True)), FormWindowState)
        ' Only a stored value other than Maximized changes anything. For example, "Minimized"
        ' restores the window as Normal, while "Maximized" leaves the current state as it is.
        If state <> FormWindowState.Maximized Then Me.WindowState = FormWindowState.Normal

        ' Size falls back to the stand-alone My.Settings size when the cfg has no value.
        iVal = CInt(cSettings.GetValue("MainForm", "Size_Width", My.Settings.MainForm_Size.Width))
        Dim sx As Integer = iVal
        iVal = CInt(cSettings.GetValue("MainForm", "Size_Height", My.Settings.MainForm_Size.Height))
        Dim sy As Integer = iVal
        Me.Size = New Size(sx, sy)

        ' Reads the list straight from the XML: document element, then its first child section,
        ' then MainForm/RecentFiles. Each child's Value attribute is appended in document order.
        ' Any missing node or attribute throws, and the catch leaves an empty queue.
        Dim itemNode As Xml.XmlNode
        Try
            itemNode = cSettings.XMLDoc.DocumentElement
            itemNode = itemNode.FirstChild
            itemNode = itemNode.SelectSingleNode("MainForm/RecentFiles")
            If itemNode.ChildNodes.Count > 0 Then
                For Each subNode As Xml.XmlNode In itemNode.ChildNodes
                    RecentFiles.Enqueue(subNode.Attributes("Value").Value)
                Next
            Else : RecentFiles = New Queue(Of String)
            End If
        Catch ex As Exception
            RecentFiles = New Queue(Of String)
        End Try

        ' The limit is set before the menu is rebuilt, so UpdateRecentFilesMenu sees both the
        ' loaded list and the loaded limit; the default limit is 4.
        sVal = CStr(cSettings.GetValue("MainForm", "RecentFilesNumber", 4))
        AppOptions.RecentFilesNumber = CInt(sVal)
        UpdateRecentFilesMenu()

        ' CBool parses the "True"/"False" text that Boolean.ToString wrote on save.
        sVal = CStr(cSettings.GetValue("MainForm", "ProjExplorerVisible", True))
        spcMain.Panel1Collapsed = Not CBool(sVal)

        ' Only the field is restored here; the matching panel layout is not applied in this
        ' method.
        sVal = CStr(cSettings.GetValue("MainForm", "ViewMode", enViewMode.Standard))
        ViewMode = CType(CInt([Enum].Parse(GetType(enViewMode), sVal, True)), enViewMode)


        sVal = CStr(cSettings.GetValue("PreviewForm", "ViewType", cPreviewBase.enViewType.Top))
        cPreviewBase.ViewType = CType(CInt([Enum].Parse(GetType(cPreviewBase.enViewType), sVal, True)), cPreviewBase.enViewType)

        sVal = CStr(cSettings.GetValue("PreviewForm", "DimLinesVisible", True))
        cDimensionLine.Visible = CBool(sVal)

        ' Defaults: dimension text height 8, and both symbol sizes 2.
        sVal = CStr(cSettings.GetValue("PreviewForm", "DimLinesTextHeight", 8))
        cDimensionLine.TextHoehe = CInt(sVal)

        sVal = CStr(cSettings.GetValue("PreviewForm", "DimTextMode", cDimensionLine.enDimTextMode.Number))
        cDimensionLine.DimTextMode = CType(CInt([Enum].Parse(GetType(cDimensionLine.enDimTextMode), sVal, True)), cDimensionLine.enDimTextMode)


        sVal = CStr(cSettings.GetValue("PreviewForm", "OpeningsSelection", True))
        cOptions.OpeningsSelectionVisible = CBool(sVal)

        sVal = CStr(cSettings.GetValue("PreviewForm", "LoadSymbolSize", 2))
        cGraphSymbol_PointLoad.SizeValue = CInt(sVal)

        sVal = CStr(cSettings.GetValue("PreviewForm", "AnchorSymbolSize", 2))
        cGraphSymbol_HeavinessCenter.SizeValue = CInt(sVal)

    End Sub

#End Region


#Region "raView/rbnView"

    ''' <summary>
    ''' Dispatches on the sending button's Name. Each branch resets every flag and check state, so
    ''' the buttons always show exactly one layout. Panel1 of spcViewArea holds the preview and
    ''' Panel2 the results: results views collapse Panel1 and preview views collapse Panel2. Only
    ''' the two full-screen buttons pass True to SetGUI_FullScreen. Both split buttons lead to the
    ''' same Standard layout with both panels shown.
    ''' </summary>
    Private Sub tsBtnView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsBtnPreviewFullScreen.Click, tsBtnResultsFullScreen.Click, tsBtnPreviewFullView.Click, tsBtnResultsFullView.Click, tsBtnPreviewFlipView.Click, tsBtnResultsFlipView.Click, tsBtnPreviewSplittedView.Click, tsBtnResultsSplittedView.Click
        Select Case CType(sender, ToolStripButton).Name
            Case tsBtnResultsFullView.Name
                SetGUI_FullScreen(False)
                _bResultsFullScreen = False
                _bPreviewFullScreen = False
                tsBtnResultsFullScreen.Checked = False
                tsBtnPreviewFullScreen.Checked = False
                _bResultsFullView = True
                _bPreviewFullView = False
                tsBtnResultsFullView.Checked = True
                tsBtnPreviewFullView.Checked = False
                tsBtnResultsSplittedView.Checked = False
                tsBtnPreviewSplittedView.Checked = False
                tsBtnResultsFlipView.Enabled = True
                tsBtnPreviewFlipView.Enabled = False
                spcViewArea.Panel1Collapsed = True
                spcViewArea.Panel2Collapsed = False
                ViewMode = enViewMode.ResultsFullView

            Case tsBtnResultsFullScreen.Name
                SetGUI_FullScreen(True)
                _bResultsFullScreen = True
                _bPreviewFullScreen = False
                tsBtnResultsFullScreen.Checked = True
                tsBtnPreviewFullScreen.Checked = False
                _bResultsFullView = False
                _bPreviewFullView = False
                tsBtnResultsFullView.Checked = False
                tsBtnPreviewFullView.Checked = False
                tsBtnResultsSplittedView.Checked = False
                tsBtnPreviewSplittedView.Checked = False
                tsBtnResultsFlipView.Enabled = True
                tsBtnPreviewFlipView.Enabled = False
                spcViewArea.Panel1Collapsed = True
                spcViewArea.Panel2Collapsed = False
                ViewMode = enViewMode.ResultsFullScreen

            Case tsBtnResultsSplittedView.Name
                SetGUI_FullScreen(False)
                _bResultsFullScreen = False
                _bPreviewFullScreen = False
                tsBtnResultsFullScreen.Checked = False
                tsBtnPreviewFullScreen.Checked = False
                _bResultsFullView = False
                _bPreviewFullView = False
                tsBtnResultsFullView.Checked = False
                tsBtnPreviewFullView.Checked = False
                tsBtnResultsSplittedView.Checked = True
                tsBtnPreviewSplittedView.Checked = True
                tsBtnResultsFlipView.Enabled = False
                tsBtnPreviewFlipView.Enabled = False
                spcViewArea.Panel1Collapsed = False
                spcViewArea.Panel2Collapsed = False
                ViewMode = enViewMode.Standard

            ' Flip calls this handler again with the other pane's button of the same kind; for
            ' example, ResultsFullView is replayed as a click on tsBtnPreviewFullView. In Standard
            ' the flip buttons are disabled and nothing happens.
            Case tsBtnResultsFlipView.Name
                Select Case ViewMode
                    Case enViewMode.PreviewFullView
                        tsBtnView_Click(tsBtnResultsFullView, EventArgs.Empty)
                    Case enViewMode.PreviewFullScreen
                        tsBtnView_Click(tsBtnResultsFullScreen, EventArgs.Empty)
                    Case enViewMode.ResultsFullView
                        tsBtnView_Click(tsBtnPreviewFullView, EventArgs.Empty)
                    Case enViewMode.ResultsFullScreen
                        tsBtnView_Click(tsBtnPreviewFullScreen, EventArgs.Empty)
                    Case enViewMode.Standard
                End Select

            Case tsBtnPreviewFullView.Name
                SetGUI_FullScreen(False)
                _bResultsFullScreen = False
                _bPreviewFullScreen = False
                tsBtnResultsFullScreen.Checked = False
                tsBtnPreviewFullScreen.Checked = False
                _bResultsFullView = False
                _bPreviewFullView = True
                tsBtnResultsFullView.Checked = False
                tsBtnPreviewFullView.Checked = True
                tsBtnResultsSplittedView.Checked = False
                tsBtnPreviewSplittedView.Checked = False
                tsBtnResultsFlipView.Enabled = False
                tsBtnPreviewFlipView.Enabled = True
                spcViewArea.Panel1Collapsed = False
                spcViewArea.Panel2Collapsed = True
                ViewMode = enViewMode.PreviewFullView

            Case tsBtnPreviewFullScreen.Name
                SetGUI_FullScreen(True)
                _bResultsFullScreen = False
                _bPreviewFullScreen = True
                tsBtnResultsFullScreen.Checked = False
                tsBtnPreviewFullScreen.Checked = True
                _bResultsFullView = False
                _bPreviewFullView = False
                tsBtnResultsFullView.Checked = False
                tsBtnPreviewFullView.Checked = False
                tsBtnResultsSplittedView.Checked = False
                tsBtnPreviewSplittedView.Checked = False
                tsBtnResultsFlipView.Enabled = False
                tsBtnPreviewFlipView.Enabled = True
                spcViewArea.Panel1Collapsed = False
                spcViewArea.Panel2Collapsed = True
                ViewMode = enViewMode.PreviewFullScreen

            Case tsBtnPreviewSplittedView.Name
                SetGUI_FullScreen(False)
                _bResultsFullScreen = False
                _bPreviewFullScreen = False
                tsBtnResultsFullScreen.Checked = False
                tsBtnPreviewFullScreen.Checked = False
                _bResultsFullView = False
                _bPreviewFullView = False
                tsBtnResultsFullView.Checked = False
                tsBtnPreviewFullView.Checked = False
                tsBtnResultsSplittedView.Checked = True
                tsBtnPreviewSplittedView.Checked = True
                tsBtnResultsFlipView.Enabled = False
                tsBtnPreviewFlipView.Enabled = False
                spcViewArea.Panel1Collapsed = False
                spcViewArea.Panel2Collapsed = False
                ViewMode = enViewMode.Standard

            ' Behaves exactly like the results flip button, so either flip button swaps the panes
            ' from the current ViewMode.
            Case tsBtnPreviewFlipView.Name
                Select Case ViewMode
                    Case enViewMode.PreviewFullView
                        tsBtnView_Click(tsBtnResultsFullView, EventArgs.Empty)
                    Case enViewMode.PreviewFullScreen
                        tsBtnView_Click(tsBtnResultsFullScreen, EventArgs.Empty)
                    Case enViewMode.ResultsFullView
                        tsBtnView_Click(tsBtnPreviewFullView, EventArgs.Empty)
                    Case enViewMode.ResultsFullScreen
                        tsBtnView_Click(tsBtnPreviewFullScreen, EventArgs.Empty)
                    Case enViewMode.Standard
                End Select
        End Select

        ' Mirrors the button states onto context-menu items named "ContextMenu_" followed by the
        ' button name. The loop exits at the flip item, so only items before it in the collection,
        ' plus the flip item itself, are updated.
        Dim previewItem As ToolStripItem
        For Each previewItem In ContextMenuStrip_Preview.Items
            If previewItem.Name = "ContextMenu_" & tsBtnPreviewSplittedView.Name Then CType(previewItem, ToolStripMenuItem).Checked = tsBtnPreviewSplittedView.Checked
            If previewItem.Name = "ContextMenu_" & tsBtnPreviewFullView.Name Then CType(previewItem, ToolStripMenuItem).Checked = tsBtnPreviewFullView.Checked
            If previewItem.Name = "ContextMenu_" & tsBtnPreviewFullScreen.Name Then CType(previewItem, ToolStripMenuItem).Checked = tsBtnPreviewFullScreen.Checked
            If previewItem.Name = "ContextMenu_" & tsBtnPreviewFlipView.Name Then
                previewItem.Enabled = tsBtnPreviewFlipView.Enabled
                Exit For
            End If
        Next

        ' Same mirroring for the results context menu, with the same exit at its flip item.
        For Each resultsItem As ToolStripItem In ContextMenuStrip_Results.Items
            If resultsItem.Name = "ContextMenu_" & tsBtnResultsSplittedView.Name Then CType(resultsItem, ToolStripMenuItem).Checked = tsBtnResultsSplittedView.Checked
            If resultsItem.Name = "ContextMenu_" & tsBtnResultsFullView.Name Then CType(resultsItem, ToolStripMenuItem).Checked = tsBtnResultsFullView.Checked
            If resultsItem.Name = "ContextMenu_" & tsBtnResultsFullScreen.Name Then CType(resultsItem, ToolStripMenuItem).Checked = tsBtnResultsFullScreen.Checked
            If resultsItem.Name = "ContextMenu_" & tsBtnResultsFlipView.Name Then
                resultsItem.Enabled = tsBtnResultsFlipView.Enabled
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Draws a one-pixel grey line at x=124 and a white line at x=125, from y=4 down to six pixels
    ''' above the bottom, which gives a grooved separator. Both toolstrips use this handler, and the
    ''' line length is always taken from tsResultsLeft's height. Each pen is disposed right after
    ''' use.
    ''' </summary>
    Private Sub tsResultsLeft_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles tsResultsLeft.Paint, tsPreviewLeft.Paint
        Dim gr As Graphics = e.Graphics
        Dim lineColor As Color = Color.FromArgb(180, 180, 180)
        Dim linePen As New Pen(lineColor)
        gr.DrawLine(linePen, 124, 4, 124, tsResultsLeft.Height - 6)
        linePen.Dispose()
        linePen = New Pen(Color.White)
        gr.DrawLine(linePen, 125, 4, 125, tsResultsLeft.Height - 6)
        linePen.Dispose()
    End Sub

    ''' <summary>
    ''' Closing raises FormClosed, which saves settings unless the splash screen was canceled.
    ''' </summary>
    Private Sub SchliessenToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsMnuSchliessen.Click
        Me.Close()
    End Sub

#End Region

End Class
