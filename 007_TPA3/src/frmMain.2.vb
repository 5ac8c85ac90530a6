Imports SellaVia
Imports SellaVia.ExceptionHandling
Imports meldeFen
Imports System.Threading
Imports System.Drawing
Imports System.IO
Imports System.Drawing.Printing
Imports System.Security.AccessControl

Partial Public Class frmMain
  Inherits System.Windows.Forms.Form


  ''' <summary>
  ''' Chooses which editor fills panInput, in this order: a current position shows wInput; with no
  ''' position, the "root" component shows project properties and any other component shows
  ''' component properties. The edit buttons and menu items are checked to match.
  ''' </summary>
  Private Sub DoInputArea()

    If Not DataBox.CurrentPosition Is Nothing Then 'Input available
      lblNoActivePosition_Input.Visible = False

      lblNoActivePosition_Preview.Visible = False
      lblNoActivePosition_Results.Visible = False

      InvalidateStatusBarStrip(True)

      wProjectProps.Visible = False
      wComponent.Visible = False

      wInput.Visible = True
      wInput.DoPage()

      'Aktiviere Reiter in MainMenu
      Me.tsBtnProjectEdit.Checked = False
      Me.tsBtnComponentEdit.Checked = False
      Me.tsBtnPositionEdit.Checked = True

      Me.tsMnuProjectEdit.Checked = False
      Me.tsMnuComponentEdit.Checked = False
      Me.tsMnuPositionEdit.Checked = True
    Else
      'No Position in Databox
      lblNoActivePosition_Preview.Visible = True
      lblNoActivePosition_Results.Visible = True

      InvalidateStatusBarStrip(False)

      'Prüfen ob Projektexplorer ohne Inhaltsfenster eingestellt ist...
      If tsMnuProjExplorerWithProps.Checked Then
        ' In this explorer mode, with no position, all three editors are hidden and only the
        ' no-position label remains in the input area.
        wProjectProps.Visible = False
        wComponent.Visible = False
        wInput.Visible = False
        lblNoActivePosition_Input.Visible = True
      Else

        lblNoActivePosition_Input.Visible = False
        ' The component named "root" stands for the project node, so the project properties page
        ' is shown.
        If DataBox.CurrentComponent.Name = "root" Then
          'Projectdaten bearbeiten und anzeigen
          wComponent.Visible = False
          wInput.Visible = False
          wProjectProps.Visible = True
          wProjectProps.DoPage()

          tsBtnComponentEdit.Checked = False
          tsBtnPositionEdit.Checked = False
          tsBtnProjectEdit.Checked = True
          tsMnuComponentEdit.Checked = False
          tsMnuPositionEdit.Checked = False
          tsMnuProjectEdit.Checked = True

        Else
          'Komponente ausgewählt
          wProjectProps.Visible = False
          wInput.Visible = False
          wComponent.Visible = True
          wComponent.DoPage()


          tsBtnPositionEdit.Checked = False
          tsBtnProjectEdit.Checked = False
          tsBtnComponentEdit.Checked = True
          tsMnuPositionEdit.Checked = False
          tsMnuProjectEdit.Checked = False
          tsMnuComponentEdit.Checked = True

        End If
      End If


    End If

    wPreview.Invalidate()
    ' The results list is cleared only when no position is active, which is the case where the
    ' label covers the results area.
    If lblNoActivePosition_Results.Visible Then
      wResults.lstResults.Items.Clear()
    End If

    wResults.Invalidate()

  End Sub

  Private Sub ProjExplToolStrip_ShowHideProjExplorer() Handles tsProjectExplorer.ShowHideProjExplorer

    ' This goes through the menu item's click handler, so the button and the menu item share one
    ' code path for showing and hiding the explorer.
    ProjektExplorerToolStripMenuItem_Click(Me.tsMnuProjektExplorer, EventArgs.Empty)

  End Sub


  Private Sub SetFreeFileAccess()
    Try

      Dim dirSecurity As DirectorySecurity = Directory.GetAccessControl(Application.StartupPath)

      Dim fsAccRule As FileSystemAccessRule = New FileSystemAccessRule(My.User.CurrentPrincipal.Identity.Name, FileSystemRights.FullControl, AccessControlType.Allow)

      ' FullControl for the current user is added to the existing rules of the startup folder, not
      ' set in their place. If reading or writing the access control fails, the exception is
      ' caught and the folder is left as it was.
      dirSecurity.AddAccessRule(fsAccRule)

      Directory.SetAccessControl(Application.StartupPath, dirSecurity)

    Catch ex As Exception

    End Try
  End Sub

  ''' <summary>
  ''' Resources abhängig von Einstellungen in der Cfg-Datei erneut laden um Sprachumstellung zu gewährleisten
  ''' </summary>
  Private Sub ReapplyResources()
    ' ComponentResourceManager reads resources for Thread.CurrentThread.CurrentUICulture. The
    ' language only changes if this runs after the culture is set, as frmMain_Load does.
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
    resources.ApplyResources(Me.MainToolStripCont.ContentPanel, "MainToolStripCont.ContentPanel")
    resources.ApplyResources(Me.MainToolStripCont, "MainToolStripCont")
    resources.ApplyResources(Me.spcMain, "spcMain")
    resources.ApplyResources(Me.panProjExplorer, "panProjExplorer")
    resources.ApplyResources(Me.panWorkArea, "panWorkArea")
    resources.ApplyResources(Me.spcViewArea, "spcViewArea")
    resources.ApplyResources(Me.spcViewArea.Panel1, "spcViewArea.Panel1")
    resources.ApplyResources(Me.spcViewArea.Panel2, "spcViewArea.Panel2")
    resources.ApplyResources(Me.lblNoActivePosition_Preview, "lblNoActivePosition_Preview")
    resources.ApplyResources(Me.panPreview, "panPreview")
    resources.ApplyResources(Me.ContextMenuStrip_Preview, "ContextMenuStrip_Preview")
    resources.ApplyResources(Me.panPreviewMenu, "panPreviewMenu")
    resources.ApplyResources(Me.tsPreviewRight, "tsPreviewRight")
    resources.ApplyResources(Me.tsBtnPreviewFlipView, "tsBtnPreviewFlipView")
    resources.ApplyResources(Me.tsBtnPreviewFullScreen, "tsBtnPreviewFullScreen")
    resources.ApplyResources(Me.tsBtnPreviewFullView, "tsBtnPreviewFullView")
    resources.ApplyResources(Me.tsBtnPreviewSplittedView, "tsBtnPreviewSplittedView")
    resources.ApplyResources(Me.tsPreviewLeft, "tsPreviewLeft")
    resources.ApplyResources(Me.tsLabelTitelPreview, "tsLabelTitelPreview")
    resources.ApplyResources(Me.tsBtnView_TOP, "tsBtnView_TOP")
    resources.ApplyResources(Me.tsBtnView_FRONT, "tsBtnView_FRONT")
    resources.ApplyResources(Me.tsBtnView_RIGHT, "tsBtnView_RIGHT")
    resources.ApplyResources(Me.tsBtnView_ISO, "tsBtnView_ISO")
    resources.ApplyResources(Me.tsBtnView_SPLIT, "tsBtnView_SPLIT")
    resources.ApplyResources(Me.ToolStripSeparator6, "ToolStripSeparator6")
    resources.ApplyResources(Me.tsBtnDimLines, "tsBtnDimLines")
    resources.ApplyResources(Me.tsBtnDimTextMode_Number, "tsBtnDimTextMode_Number")
    resources.ApplyResources(Me.tsBtnDimTextMode_Text, "tsBtnDimTextMode_Text")
    resources.ApplyResources(Me.ToolStripSeparator8, "ToolStripSeparator8")
    resources.ApplyResources(Me.tsBtnTextSize, "tsBtnTextSize")
    resources.ApplyResources(Me.tsBtnLoadSymbolSize, "tsBtnLoadSymbolSize")
    resources.ApplyResources(Me.tsBtnAnchorSymbolSize, "tsBtnAnchorSymbolSize")
    resources.ApplyResources(Me.lblNoActivePosition_Results, "lblNoActivePosition_Results")
    resources.ApplyResources(Me.panResults, "panResults")
    resources.ApplyResources(Me.ContextMenuStrip_Results, "ContextMenuStrip_Results")
    resources.ApplyResources(Me.panResultsMenu, "panResultsMenu")
    resources.ApplyResources(Me.tsResultsRight, "tsResultsRight")
    resources.ApplyResources(Me.tsBtnResultsFlipView, "tsBtnResultsFlipView")
    resources.ApplyResources(Me.tsBtnResultsFullScreen, "tsBtnResultsFullScreen")
    resources.ApplyResources(Me.tsBtnResultsFullView, "tsBtnResultsFullView")
    resources.ApplyResources(Me.tsBtnResultsSplittedView, "tsBtnResultsSplittedView")
    resources.ApplyResources(Me.tsResultsLeft, "tsResultsLeft")
    resources.ApplyResources(Me.tsLabelTitelResults, "tsLabelTitelResults")
    resources.ApplyResources(Me.tsBtnCalculationDetails, "tsBtnCalculationDetails")
    resources.ApplyResources(Me.tsBtnAnchorDetails, "tsBtnAnchorDetails")
    resources.ApplyResources(Me.tsBtnBewehrungsTabelle, "tsBtnBewehrungsTabelle")
    resources.ApplyResources(Me.tsBtnAnkerDetailsTabelle, "tsBtnAnkerDetailsTabelle")
    resources.ApplyResources(Me.ToolStripSeparator10, "ToolStripSeparator10")
    resources.ApplyResources(Me.tsBtnStueckliste_Artikel, "tsBtnStueckliste_Artikel")
    resources.ApplyResources(Me.tsBtnStueckliste_Positionen, "tsBtnStueckliste_Positionen")
    resources.ApplyResources(Me.ToolStripSeparator11, "ToolStripSeparator11")
    resources.ApplyResources(Me.tsBtnDatenliste_AktuellePosition, "tsBtnDatenliste_AktuellePosition")
    resources.ApplyResources(Me.tsBtnDatenliste_AllePositionen, "tsBtnDatenliste_AllePositionen")
    resources.ApplyResources(Me.panInput, "panInput")
    resources.ApplyResources(Me.lblNoActivePosition_Input, "lblNoActivePosition_Input")
    resources.ApplyResources(Me.tsEdit, "tsEdit")
    resources.ApplyResources(Me.tsBtnProjectEdit, "tsBtnProjectEdit")
    resources.ApplyResources(Me.tsBtnComponentEdit, "tsBtnComponentEdit")
    resources.ApplyResources(Me.tsBtnPositionEdit, "tsBtnPositionEdit")
    resources.ApplyResources(Me.tsStandard, "tsStandard")
    resources.ApplyResources(Me.NeuToolStripButton, "NeuToolStripButton")
    resources.ApplyResources(Me.ÖffnenToolStripButton, "ÖffnenToolStripButton")
    resources.ApplyResources(Me.SpeichernToolStripButton, "SpeichernToolStripButton")
    resources.ApplyResources(Me.DruckenToolStripButton, "DruckenToolStripButton")
    resources.ApplyResources(Me.toolStripSeparator, "toolStripSeparator")
    resources.ApplyResources(Me.AusschneidenToolStripButton, "AusschneidenToolStripButton")
    resources.ApplyResources(Me.KopierenToolStripButton, "KopierenToolStripButton")
    resources.ApplyResources(Me.EinfügenToolStripButton, "EinfügenToolStripButton")
    resources.ApplyResources(Me.toolStripSeparator1, "toolStripSeparator1")
    resources.ApplyResources(Me.HilfeToolStripButton, "HilfeToolStripButton")
    resources.ApplyResources(Me.tsWinStandard, "tsWinStandard")
    resources.ApplyResources(Me.tcBtnNew, "tcBtnNew")
    resources.ApplyResources(Me.tsBtnOpen, "tsBtnOpen")
    resources.ApplyResources(Me.tsBtnSave, "tsBtnSave")
    resources.ApplyResources(Me.tsSeparator1, "tsSeparator1")
    resources.ApplyResources(Me.tsBtnPrint, "tsBtnPrint")
    resources.ApplyResources(Me.tsBtnPrintPreview, "tsBtnPrintPreview")
    resources.ApplyResources(Me.msMain, "msMain")
    resources.ApplyResources(Me.tsMenuItem_Datei, "tsMenuItem_Datei")
    resources.ApplyResources(Me.tsMnuNeu, "tsMnuNeu")
    resources.ApplyResources(Me.tsMnuOeffnen, "tsMnuOeffnen")
    resources.ApplyResources(Me.tsMnuSpeichern, "tsMnuSpeichern")
    resources.ApplyResources(Me.tsMnuSpeichernUnter, "tsMnuSpeichernUnter")
    resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
    resources.ApplyResources(Me.tsMnuPageSetup, "tsMnuPageSetup")
    resources.ApplyResources(Me.tsMnuPrintPreview, "tsMnuPrintPreview")
    resources.ApplyResources(Me.tsMnuPrint, "tsMnuPrint")
    resources.ApplyResources(Me.ToolStripSeparator5, "ToolStripSeparator5")
    resources.ApplyResources(Me.tsMnuRecentFiles, "tsMnuRecentFiles")
    resources.ApplyResources(Me.ToolStripSeparator3, "ToolStripSeparator3")
    resources.ApplyResources(Me.tsMnuSchliessen, "tsMnuSchliessen")
    resources.ApplyResources(Me.tsMenuItem_Ansicht, "tsMenuItem_Ansicht")
    resources.ApplyResources(Me.tsMnuProjektExplorer, "tsMnuProjektExplorer")
    resources.ApplyResources(Me.tsMenuItem_Projekt, "tsMenuItem_Projekt")
    resources.ApplyResources(Me.tsMnuProjectEdit, "tsMnuProjectEdit")
    resources.ApplyResources(Me.tsMnuComponentEdit, "tsMnuComponentEdit")
    resources.ApplyResources(Me.tsMnuPositionEdit, "tsMnuPositionEdit")
    resources.ApplyResources(Me.tsMenuItem_Extras, "tsMenuItem_Extras")
    resources.ApplyResources(Me.tsMnuOptionen, "tsMnuOptionen")
    resources.ApplyResources(Me.tsMnuRegistrierung, "tsMnuRegistrierung")
    resources.ApplyResources(Me.tsMenuItem_Hilfe, "tsMenuItem_Hilfe")
    resources.ApplyResources(Me.tsMnuHilfe, "tsMnuHilfe")
    resources.ApplyResources(Me.tsMnuAnsprechpartner, "tsMnuAnsprechpartner")
    resources.ApplyResources(Me.tsMnuEmail, "tsMnuEmail")
    resources.ApplyResources(Me.tsMnuWWW, "tsMnuWWW")
    resources.ApplyResources(Me.ToolStripSeparator4, "ToolStripSeparator4")
    resources.ApplyResources(Me.tsMnuInfo, "tsMnuInfo")
    resources.ApplyResources(Me.tsMenuItem_DEBUG, "tsMenuItem_DEBUG")
    resources.ApplyResources(Me.tsMnuChangeFont, "tsMnuChangeFont")
    resources.ApplyResources(Me.tsMnuProjExplorerWithProps, "tsMnuProjExplorerWithProps")
    resources.ApplyResources(Me.PrintImageSettingsToolStripMenuItem, "PrintImageSettingsToolStripMenuItem")
    resources.ApplyResources(Me.PreviewTextSizeToolStripMenuItem, "PreviewTextSizeToolStripMenuItem")
    resources.ApplyResources(Me.PreviewLoadSymbolSizeToolStripMenuItem, "PreviewLoadSymbolSizeToolStripMenuItem")
    resources.ApplyResources(Me.PreviewAnchorSymbolSizeToolStripMenuItem, "PreviewAnchorSymbolSizeToolStripMenuItem")
    resources.ApplyResources(Me.PreviewSplittedViewToolStripMenuItem, "PreviewSplittedViewToolStripMenuItem")
    resources.ApplyResources(Me.PreviewFullViewToolStripMenuItem, "PreviewFullViewToolStripMenuItem")
    resources.ApplyResources(Me.PreviewFullScreenToolStripMenuItem, "PreviewFullScreenToolStripMenuItem")
    resources.ApplyResources(Me.PreviewFlipViewToolStripMenuItem, "PreviewFlipViewToolStripMenuItem")
    resources.ApplyResources(Me.tsMnuItemAnkersymboldicke, "tsMnuItemAnkersymboldicke")
    resources.ApplyResources(Me.Ankerdicke1, "Ankerdicke1")
    resources.ApplyResources(Me.Ankerdicke2, "Ankerdicke2")
    resources.ApplyResources(Me.Ankerdicke3, "Ankerdicke3")
    resources.ApplyResources(Me.Ankerdicke4, "Ankerdicke4")
    resources.ApplyResources(Me.Ankerdicke5, "Ankerdicke5")
    resources.ApplyResources(Me.StatusStripMain, "StatusStripMain")
    resources.ApplyResources(Me.lblVerwendung, "lblVerwendung")
    resources.ApplyResources(Me.lblVerwendungInfo, "lblVerwendungInfo")
    resources.ApplyResources(Me.lblHebendesElement, "lblHebendesElement")
    resources.ApplyResources(Me.lblHebendesElementInfo, "lblHebendesElementInfo")
    resources.ApplyResources(Me.lblElementTyp, "lblElementTyp")
    resources.ApplyResources(Me.lblElementTypInfo, "lblElementTypInfo")
    resources.ApplyResources(Me.lblLastfall, "lblLastfall")
    resources.ApplyResources(Me.lblLastfallInfo, "lblLastfallInfo")
    resources.ApplyResources(Me.lblAnkersystem, "lblAnkersystem")
    resources.ApplyResources(Me.lblAnkersystemInfo, "lblAnkersystemInfo")
    resources.ApplyResources(Me.PrintPreviewDialog1, "PrintPreviewDialog1")
    resources.ApplyResources(Me.tsProjectExplorer, "tsProjectExplorer")
    ' "$this" is the resource key of the form itself.
    resources.ApplyResources(Me, "$this")
  End Sub

  Public Shared Sub GlobalExceptionHandler(ByVal sender As Object, ByVal e As System.Threading.ThreadExceptionEventArgs)
    Dim exInfo As New ExceptionInfo(e.Exception)
    Dim frmExcInfo As New frmExceptionInfo(exInfo)
    frmExcInfo.UnhandledException = True
    frmExcInfo.ShowAppRestartCheckBox = False
    frmExcInfo.ShowReportErrorLabel = True

    frmExcInfo.ShowDebugButton = Debugger.IsAttached
    frmExcInfo.ShowDialog()
  End Sub


  Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load


    ' Application.ThreadException catches only exceptions on the UI thread. Under a debugger the
    ' handler is left out, so unhandled exceptions still break into the debugger.
    If Not Debugger.IsAttached Then
      AddHandler Application.ThreadException, New Threading.ThreadExceptionEventHandler(AddressOf GlobalExceptionHandler)
    End If

    cLanguage.Obj.InitHelp(Application.StartupPath & "\Help\", "Help-TPA3")
    cXMLWorks.SetDecimalSeparator()



    ' Cancelling the splash closes the form before DataBox and the child windows are created. The
    ' FormClosing handler below is only added in the other branch.
    If frmSplash.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
      bSplashScreenCanceled = True
      Me.Close()
      Exit Sub
    Else
      'Set current culture
      Thread.CurrentThread.CurrentUICulture = myCulture
      Thread.CurrentThread.CurrentCulture = myCulture

      'Reappply resources abhängig von AppStart
      ReapplyResources()

      Me.Text = Version()

      AddHandler Me.FormClosing, AddressOf frmMain_FormClosing

      'Create DataBox
      DataBox = New cDataBox

      'Create project at start
      If AppOptions.AppStart = cOptions.enAppStart.LastProject AndAlso RecentFiles.Count > 0 Then
        Dim tmpFilenames() As String = RecentFiles.ToArray
        DataBox.LoadFromFile(tmpFilenames(tmpFilenames.GetLength(0) - 1))
      End If

      'Create win-instances
      wProjectExplorer = New frmProjectExplorer
      wInput = New frmInput
      wProjectProps = New frmProjectProps
      wComponent = New frmComponentProps
      wPreview = New frmPreview
      wResults = New frmResults

      SetDataBox()


      'Init toolstrips
      tsWinStandard.Left = 0
      tsWinStandard.Top = 0
      tsProjectExplorer.Left = 148
      tsProjectExplorer.Top = 0

      tsEdit.Left = 524
      tsEdit.Top = 0

      'Init Panels and link to instances
      DockWinInControl(wProjectExplorer, panProjExplorer)

      ' wProjectProps, wComponent and wInput share panInput with Dock Fill. The first two are
      ' hidden right away, so wInput is the one shown until DoInputArea switches the visibility.
      DockWinInControl(wProjectProps, panInput)
      wProjectProps.Hide()
      DockWinInControl(wComponent, panInput)
      wComponent.Hide()
      DockWinInControl(wInput, panInput)
      DockWinInControl(wPreview, panPreview)
      DockWinInControl(wResults, panResults)

      tsProjectExplorer.SetAppStrings()

      ' Every project explorer toolstrip item is hidden, and then only the data viewer button, its
      ' separator and the show/hide button are made visible again.
      For Each tsItem As ToolStripItem In tsProjectExplorer.Items
        tsItem.Visible = False
      Next
      tsProjectExplorer.tsBtnDataViewer.Visible = True
      tsProjectExplorer.tsSepSeparator1.Visible = True
      tsProjectExplorer.tsBtnShowHideProjExplorer.Visible = True

      Me.tsMnuProjektExplorer.PerformClick()

      If My.Settings.CitrixEnabled Then
        Dim bCitrixCfgExist As Boolean
        ' When the cfg file is in CitrixLocalPath, the window state comes from it; otherwise it
        ' comes from My.Settings, as in the non-Citrix case.
        Dim tmpCitrixCfgFileName As String = My.Settings.CitrixLocalPath & "\" & My.Application.Info.AssemblyName & ".cfg"
        bCitrixCfgExist = My.Computer.FileSystem.FileExists(tmpCitrixCfgFileName)

        If bCitrixCfgExist Then
          ' The stored string is parsed with ignoreCase True. Only Maximized is applied; any other
          ' stored state leaves the window state unchanged.
          Dim tmpFormWindowsState As String = cSettings.GetValue("MainForm", "WindowState", FormWindowState.Normal)
          Dim myState As FormWindowState = [Enum].Parse(GetType(FormWindowState), tmpFormWindowsState, True)
          If myState = FormWindowState.Maximized Then
            Me.WindowState = FormWindowState.Maximized
          End If
        Else
          If My.Settings.MainForm_WindowState = FormWindowState.Maximized Then
            Me.WindowState = FormWindowState.Maximized
          End If
        End If

      Else

        If My.Settings.MainForm_WindowState = FormWindowState.Maximized Then
          Me.WindowState = FormWindowState.Maximized
        End If

      End If


      'Create printing instance
      myPrinting = New cPrinting

      SetAppStrings()

      DataBox_CurrentProjectChanged()

      SetContextMenus()


      Select Case ViewMode
        Case frmMain.enViewMode.Standard
          tsBtnPreviewSplittedView.PerformClick()
        Case frmMain.enViewMode.PreviewFullView
          tsBtnPreviewFullView.PerformClick()
        Case frmMain.enViewMode.ResultsFullView
          tsBtnResultsFullView.PerformClick()
        Case frmMain.enViewMode.PreviewFullScreen
          tsBtnPreviewFullScreen.PerformClick()
        Case frmMain.enViewMode.ResultsFullScreen
          tsBtnResultsFullScreen.PerformClick()
        Case Else
          Exit Sub
      End Select

      If cDimensionLine.Visible Then
        tsBtnDimLines.Checked = True
      Else
        tsBtnDimLines.Checked = False
      End If

      ' Both values are inverted before PerformClick, so a click that toggles them ends on the
      ' value saved in cDimensionLine.Visible. The preview and the button are then set through the
      ' normal click path.
      tsBtnDimLines.Checked = Not tsBtnDimLines.Checked
      cDimensionLine.Visible = Not cDimensionLine.Visible
      tsBtnDimLines.PerformClick()

      Select Case cPreviewBase.ViewType
        Case cPreviewBase.enViewType.Top
          tsBtnView_TOP.PerformClick()
        Case cPreviewBase.enViewType.Right
          tsBtnView_RIGHT.PerformClick()
        Case cPreviewBase.enViewType.Front
          tsBtnView_FRONT.PerformClick()
        Case cPreviewBase.enViewType.Iso
          tsBtnView_ISO.PerformClick()
        Case cPreviewBase.enViewType.Split
          tsBtnView_SPLIT.PerformClick()
        Case Else
          Exit Sub
      End Select


      If cDimensionLine.DimTextMode = cDimensionLine.enDimTextMode.Number Then
        tsBtnDimTextMode_Number.PerformClick()
      End If

      If cDimensionLine.DimTextMode = cDimensionLine.enDimTextMode.Text Then
        tsBtnDimTextMode_Text.PerformClick()
      End If


      tsBtnDetailsViewMode_Click_v2(tsBtnCalculationDetails, EventArgs.Empty)
      ' Interpolation is cleared, and in automatic mode the anchor positions are computed, before
      ' Calculate, so Calculate works on those positions.
      cCalculation.ClearInterpolation()
      If DataBox.LocalPosition.InputData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.automatisch Then
        DataBox.Calculation.CalculateAnchorPositions_AutoMode()
      End If
      DataBox.Calculation.Calculate()

      ' Background updating starts only after the first calculation has run.
      BackGroundUpdate_Init()
    End If

  End Sub

  ''' <summary>
  ''' Fenster in Control einbinden
  ''' </summary>
  ''' <param name="wForm">Fenster die eingebunden werden soll</param>
  ''' <param name="Cont">Container in den gedockt werden soll</param>
  Sub DockWinInControl(ByRef wForm As Form, ByRef Cont As Control)
    With wForm
      .FormBorderStyle = Windows.Forms.FormBorderStyle.None
      .TopLevel = False
      .Dock = DockStyle.Fill
    End With

    'Ins Panel übernehmen
    Cont.Controls.Add(wForm)
    ' A form added as a child control stays hidden until Show is called.
    wForm.Show()
  End Sub

  Private Sub tsBtnCollapse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    'Minimieren/Maximieren des Ergebnisbereiches
    panErgebnisseMinimalized = Not panErgebnisseMinimalized

    If Not panErgebnisseMinimalized Then
      'Maximieren
      spcViewArea.IsSplitterFixed = True
      ' Items(0) is expected to be the collapse/expand button of tsResultsRight.
      Me.tsResultsRight.Items(0).Image = My.Resources.MaxResults
      ' Before the results area is reduced to Panel2MinSize, its current height is saved so it can
      ' be restored later.
      panErgebnisseHeight = spcViewArea.Panel2.Height
      spcViewArea.SplitterDistance = spcViewArea.Height - spcViewArea.Panel2MinSize
    Else
      'Minimieren
      spcViewArea.IsSplitterFixed = False
      Me.tsResultsRight.Items(0).Image = My.Resources.MinResults
      Dim tmpVal As Integer
      ' The saved height is restored only if the remaining top part stays above Panel2MinSize. For
      ' example, with Height 600 and a saved 200, the splitter goes to 400.
      tmpVal = spcViewArea.Height - panErgebnisseHeight
      If tmpVal > spcViewArea.Panel2MinSize Then
        spcViewArea.SplitterDistance = spcViewArea.Height - panErgebnisseHeight
      Else
        ' Height / 2 is a Double that is rounded on conversion to Integer. For example, a height
        ' of 601 gives 300.5, which becomes 300.
        spcViewArea.SplitterDistance = spcViewArea.Height / 2
      End If
    End If


  End Sub

  Private Sub SetGUI_FullScreen(ByVal bValue As Boolean)
    If bValue Then
      ' In full screen, the explorer toggles are disabled so the explorer cannot be reopened until
      ' full screen ends.
      Me.tsMnuProjektExplorer.Enabled = False
      Me.tsProjectExplorer.tsBtnShowHideProjExplorer.Enabled = False
      ' Panel1Collapsed = False means the project explorer is open. Remembering that here lets
      ' leaving full screen restore only an explorer that was open before.
      If Me.spcMain.Panel1Collapsed = False Then
        ProjExplorerBeforeFullScreenVisible = True
        ProjektExplorerToolStripMenuItem_Click(Me.tsMnuProjektExplorer, EventArgs.Empty)
      Else
        ProjExplorerBeforeFullScreenVisible = False
      End If
    Else
      Me.tsMnuProjektExplorer.Enabled = True
      Me.tsProjectExplorer.tsBtnShowHideProjExplorer.Enabled = True
      ' The explorer is reopened only while _bResultsFullScreen or _bPreviewFullScreen is still
      ' True. A caller leaving full screen must therefore call this with False before resetting
      ' those flags.
      If _bResultsFullScreen Or _bPreviewFullScreen Then
        If ProjExplorerBeforeFullScreenVisible Then
          ProjektExplorerToolStripMenuItem_Click(Me.tsMnuProjektExplorer, EventArgs.Empty)
        End If
      End If
    End If


    Me.panInput.Visible = Not bValue
    Me.msMain.Visible = Not bValue

    Me.StatusStripMain.Visible = Not bValue

  End Sub


End Class
