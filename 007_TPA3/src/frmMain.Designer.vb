Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'HINWEIS: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.MainToolStripCont = New System.Windows.Forms.ToolStripContainer()
        Me.spcMain = New System.Windows.Forms.SplitContainer()
        Me.panProjExplorer = New System.Windows.Forms.Panel()
        Me.panWorkArea = New System.Windows.Forms.Panel()
        Me.spcViewArea = New System.Windows.Forms.SplitContainer()
        Me.lblNoActivePosition_Preview = New System.Windows.Forms.Label()
        Me.panPreview = New System.Windows.Forms.Panel()
        Me.ContextMenuStrip_Preview = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.panPreviewMenu = New System.Windows.Forms.Panel()
        Me.tsPreviewRight = New System.Windows.Forms.ToolStrip()
        Me.tsBtnPreviewFlipView = New System.Windows.Forms.ToolStripButton()
        Me.tsBtnPreviewFullScreen = New System.Windows.Forms.ToolStripButton()
        Me.tsBtnPreviewFullView = New System.Windows.Forms.ToolStripButton()
        Me.tsBtnPreviewSplittedView = New System.Windows.Forms.ToolStripButton()
        Me.tsPreviewLeft = New System.Windows.Forms.ToolStrip()
        Me.tsLabelTitelPreview = New System.Windows.Forms.ToolStripLabel()
        Me.tsBtnView_TOP = New System.Windows.Forms.ToolStripButton()
        Me.tsBtnView_FRONT = New System.Windows.Forms.ToolStripButton()
        Me.tsBtnView_RIGHT = New System.Windows.Forms.ToolStripButton()
        Me.tsBtnView_ISO = New System.Windows.Forms.ToolStripButton()
        Me.tsBtnView_SPLIT = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsBtnDimLines = New System.Windows.Forms.ToolStripButton()
        Me.tsBtnDimTextMode_Number = New System.Windows.Forms.ToolStripButton()
        Me.tsBtnDimTextMode_Text = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsBtnTextSize = New System.Windows.Forms.ToolStripButton()
        Me.tsBtnLoadSymbolSize = New System.Windows.Forms.ToolStripButton()
        Me.tsBtnAnchorSymbolSize = New System.Windows.Forms.ToolStripButton()
        Me.lblNoActivePosition_Results = New System.Windows.Forms.Label()
        Me.panResults = New System.Windows.Forms.Panel()
        Me.ContextMenuStrip_Results = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.panResultsMenu = New System.Windows.Forms.Panel()
        Me.tsResultsRight = New System.Windows.Forms.ToolStrip()
        Me.tsBtnResultsFlipView = New System.Windows.Forms.ToolStripButton()
        Me.tsBtnResultsFullScreen = New System.Windows.Forms.ToolStripButton()
        Me.tsBtnResultsFullView = New System.Windows.Forms.ToolStripButton()
        Me.tsBtnResultsSplittedView = New System.Windows.Forms.ToolStripButton()
        Me.tsResultsLeft = New System.Windows.Forms.ToolStrip()
        Me.tsLabelTitelResults = New System.Windows.Forms.ToolStripLabel()
        Me.tsBtnCalculationDetails = New System.Windows.Forms.ToolStripButton()
        Me.tsBtnAnchorDetails = New System.Windows.Forms.ToolStripButton()
        Me.tsBtnBewehrungsTabelle = New System.Windows.Forms.ToolStripButton()
        Me.tsBtnAnkerDetailsTabelle = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsBtnStueckliste_Artikel = New System.Windows.Forms.ToolStripButton()
        Me.tsBtnStueckliste_Positionen = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsBtnDatenliste_AktuellePosition = New System.Windows.Forms.ToolStripButton()
        Me.tsBtnDatenliste_AllePositionen = New System.Windows.Forms.ToolStripButton()
        Me.panInput = New System.Windows.Forms.Panel()
        Me.lblNoActivePosition_Input = New System.Windows.Forms.Label()
        Me.tsEdit = New System.Windows.Forms.ToolStrip()
        Me.tsBtnProjectEdit = New System.Windows.Forms.ToolStripButton()
        Me.tsBtnComponentEdit = New System.Windows.Forms.ToolStripButton()
        Me.tsBtnPositionEdit = New System.Windows.Forms.ToolStripButton()
        Me.tsStandard = New System.Windows.Forms.ToolStrip()
        Me.NeuToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ÖffnenToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.SpeichernToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.DruckenToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.toolStripSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.AusschneidenToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.KopierenToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.EinfügenToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.toolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.HilfeToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.tsProjectExplorer = New TPA3.ProjExplToolStrip()
        Me.tsWinStandard = New System.Windows.Forms.ToolStrip()
        Me.tcBtnNew = New System.Windows.Forms.ToolStripButton()
        Me.tsBtnOpen = New System.Windows.Forms.ToolStripButton()
        Me.tsBtnSave = New System.Windows.Forms.ToolStripButton()
        Me.tsSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsBtnPrint = New System.Windows.Forms.ToolStripButton()
        Me.tsBtnPrintPreview = New System.Windows.Forms.ToolStripButton()
        Me.msMain = New System.Windows.Forms.MenuStrip()
        Me.tsMenuItem_Datei = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsMnuNeu = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsMnuOeffnen = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsMnuSpeichern = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsMnuSpeichernUnter = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsMnuPageSetup = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsMnuPrintPreview = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsMnuPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsMnuRecentFiles = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsMnuSchliessen = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsMenuItem_Ansicht = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsMnuProjektExplorer = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsMenuItem_Projekt = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsMnuProjectEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsMnuComponentEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsMnuPositionEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsMenuItem_Extras = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsMnuOptionen = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsMnuRegistrierung = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsMenuItem_Hilfe = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsMnuHilfe = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsMnuAnsprechpartner = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsMnuCheckUpdate = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsMnuEmail = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsMnuWWW = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsMnuInfo = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsMenuItem_DEBUG = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsMnuChangeFont = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsMnuProjExplorerWithProps = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintImageSettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PreviewTextSizeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PreviewLoadSymbolSizeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PreviewAnchorSymbolSizeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PreviewSplittedViewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PreviewFullViewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PreviewFullScreenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PreviewFlipViewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsMnuItemAnkersymboldicke = New System.Windows.Forms.ToolStripMenuItem()
        Me.Ankerdicke1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Ankerdicke2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Ankerdicke3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Ankerdicke4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Ankerdicke5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStripMain = New System.Windows.Forms.StatusStrip()
        Me.lblVerwendung = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblVerwendungInfo = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblHebendesElement = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblHebendesElementInfo = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblElementTyp = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblElementTypInfo = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblLastfall = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblLastfallInfo = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblAnkersystem = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblAnkersystemInfo = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel_Update = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripProgressBar_Update = New System.Windows.Forms.ToolStripProgressBar()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog()
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog()
        Me.LogToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MainToolStripCont.ContentPanel.SuspendLayout()
        Me.MainToolStripCont.TopToolStripPanel.SuspendLayout()
        Me.MainToolStripCont.SuspendLayout()
        Me.spcMain.Panel1.SuspendLayout()
        Me.spcMain.Panel2.SuspendLayout()
        Me.spcMain.SuspendLayout()
        Me.panWorkArea.SuspendLayout()
        Me.spcViewArea.Panel1.SuspendLayout()
        Me.spcViewArea.Panel2.SuspendLayout()
        Me.spcViewArea.SuspendLayout()
        Me.panPreviewMenu.SuspendLayout()
        Me.tsPreviewRight.SuspendLayout()
        Me.tsPreviewLeft.SuspendLayout()
        Me.panResultsMenu.SuspendLayout()
        Me.tsResultsRight.SuspendLayout()
        Me.tsResultsLeft.SuspendLayout()
        Me.panInput.SuspendLayout()
        Me.tsEdit.SuspendLayout()
        Me.tsStandard.SuspendLayout()
        Me.tsWinStandard.SuspendLayout()
        Me.msMain.SuspendLayout()
        Me.StatusStripMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainToolStripCont.ContentPanel
        '
        Me.MainToolStripCont.ContentPanel.Controls.Add(Me.spcMain)
        resources.ApplyResources(Me.MainToolStripCont.ContentPanel, "MainToolStripCont.ContentPanel")
        resources.ApplyResources(Me.MainToolStripCont, "MainToolStripCont")
        Me.MainToolStripCont.Name = "MainToolStripCont"
        '
        'MainToolStripCont.TopToolStripPanel
        '
        Me.MainToolStripCont.TopToolStripPanel.Controls.Add(Me.tsEdit)
        Me.MainToolStripCont.TopToolStripPanel.Controls.Add(Me.tsStandard)
        Me.MainToolStripCont.TopToolStripPanel.Controls.Add(Me.tsProjectExplorer)
        Me.MainToolStripCont.TopToolStripPanel.Controls.Add(Me.tsWinStandard)
        '
        'spcMain
        '
        resources.ApplyResources(Me.spcMain, "spcMain")
        Me.spcMain.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.spcMain.Name = "spcMain"
        '
        'spcMain.Panel1
        '
        Me.spcMain.Panel1.Controls.Add(Me.panProjExplorer)
        '
        'spcMain.Panel2
        '
        Me.spcMain.Panel2.Controls.Add(Me.panWorkArea)
        '
        'panProjExplorer
        '
        resources.ApplyResources(Me.panProjExplorer, "panProjExplorer")
        Me.panProjExplorer.Name = "panProjExplorer"
        '
        'panWorkArea
        '
        Me.panWorkArea.BackColor = System.Drawing.SystemColors.Control
        Me.panWorkArea.Controls.Add(Me.spcViewArea)
        Me.panWorkArea.Controls.Add(Me.panInput)
        resources.ApplyResources(Me.panWorkArea, "panWorkArea")
        Me.panWorkArea.Name = "panWorkArea"
        '
        'spcViewArea
        '
        Me.spcViewArea.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.spcViewArea, "spcViewArea")
        Me.spcViewArea.Name = "spcViewArea"
        '
        'spcViewArea.Panel1
        '
        Me.spcViewArea.Panel1.BackColor = System.Drawing.Color.White
        Me.spcViewArea.Panel1.Controls.Add(Me.lblNoActivePosition_Preview)
        Me.spcViewArea.Panel1.Controls.Add(Me.panPreview)
        Me.spcViewArea.Panel1.Controls.Add(Me.panPreviewMenu)
        resources.ApplyResources(Me.spcViewArea.Panel1, "spcViewArea.Panel1")
        '
        'spcViewArea.Panel2
        '
        Me.spcViewArea.Panel2.BackColor = System.Drawing.Color.White
        Me.spcViewArea.Panel2.Controls.Add(Me.lblNoActivePosition_Results)
        Me.spcViewArea.Panel2.Controls.Add(Me.panResults)
        Me.spcViewArea.Panel2.Controls.Add(Me.panResultsMenu)
        resources.ApplyResources(Me.spcViewArea.Panel2, "spcViewArea.Panel2")
        '
        'lblNoActivePosition_Preview
        '
        resources.ApplyResources(Me.lblNoActivePosition_Preview, "lblNoActivePosition_Preview")
        Me.lblNoActivePosition_Preview.Name = "lblNoActivePosition_Preview"
        '
        'panPreview
        '
        Me.panPreview.ContextMenuStrip = Me.ContextMenuStrip_Preview
        resources.ApplyResources(Me.panPreview, "panPreview")
        Me.panPreview.Name = "panPreview"
        '
        'ContextMenuStrip_Preview
        '
        Me.ContextMenuStrip_Preview.Name = "ContextMenuStrip_Preview"
        resources.ApplyResources(Me.ContextMenuStrip_Preview, "ContextMenuStrip_Preview")
        '
        'panPreviewMenu
        '
        Me.panPreviewMenu.Controls.Add(Me.tsPreviewRight)
        Me.panPreviewMenu.Controls.Add(Me.tsPreviewLeft)
        resources.ApplyResources(Me.panPreviewMenu, "panPreviewMenu")
        Me.panPreviewMenu.Name = "panPreviewMenu"
        '
        'tsPreviewRight
        '
        resources.ApplyResources(Me.tsPreviewRight, "tsPreviewRight")
        Me.tsPreviewRight.BackColor = System.Drawing.SystemColors.Control
        Me.tsPreviewRight.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsPreviewRight.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsBtnPreviewFlipView, Me.tsBtnPreviewFullScreen, Me.tsBtnPreviewFullView, Me.tsBtnPreviewSplittedView})
        Me.tsPreviewRight.Name = "tsPreviewRight"
        Me.tsPreviewRight.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        '
        'tsBtnPreviewFlipView
        '
        Me.tsBtnPreviewFlipView.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsBtnPreviewFlipView, "tsBtnPreviewFlipView")
        Me.tsBtnPreviewFlipView.Name = "tsBtnPreviewFlipView"
        '
        'tsBtnPreviewFullScreen
        '
        Me.tsBtnPreviewFullScreen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsBtnPreviewFullScreen, "tsBtnPreviewFullScreen")
        Me.tsBtnPreviewFullScreen.Name = "tsBtnPreviewFullScreen"
        '
        'tsBtnPreviewFullView
        '
        Me.tsBtnPreviewFullView.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsBtnPreviewFullView, "tsBtnPreviewFullView")
        Me.tsBtnPreviewFullView.Name = "tsBtnPreviewFullView"
        '
        'tsBtnPreviewSplittedView
        '
        Me.tsBtnPreviewSplittedView.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsBtnPreviewSplittedView, "tsBtnPreviewSplittedView")
        Me.tsBtnPreviewSplittedView.Name = "tsBtnPreviewSplittedView"
        '
        'tsPreviewLeft
        '
        Me.tsPreviewLeft.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.tsPreviewLeft, "tsPreviewLeft")
        Me.tsPreviewLeft.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsPreviewLeft.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsLabelTitelPreview, Me.tsBtnView_TOP, Me.tsBtnView_FRONT, Me.tsBtnView_RIGHT, Me.tsBtnView_ISO, Me.tsBtnView_SPLIT, Me.ToolStripSeparator6, Me.tsBtnDimLines, Me.tsBtnDimTextMode_Number, Me.tsBtnDimTextMode_Text, Me.ToolStripSeparator8, Me.tsBtnTextSize, Me.tsBtnLoadSymbolSize, Me.tsBtnAnchorSymbolSize})
        Me.tsPreviewLeft.Name = "tsPreviewLeft"
        Me.tsPreviewLeft.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        '
        'tsLabelTitelPreview
        '
        resources.ApplyResources(Me.tsLabelTitelPreview, "tsLabelTitelPreview")
        Me.tsLabelTitelPreview.ForeColor = System.Drawing.SystemColors.ControlText
        Me.tsLabelTitelPreview.Margin = New System.Windows.Forms.Padding(10, 1, 0, 2)
        Me.tsLabelTitelPreview.Name = "tsLabelTitelPreview"
        '
        'tsBtnView_TOP
        '
        Me.tsBtnView_TOP.Checked = True
        Me.tsBtnView_TOP.CheckOnClick = True
        Me.tsBtnView_TOP.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tsBtnView_TOP.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsBtnView_TOP, "tsBtnView_TOP")
        Me.tsBtnView_TOP.Name = "tsBtnView_TOP"
        '
        'tsBtnView_FRONT
        '
        Me.tsBtnView_FRONT.CheckOnClick = True
        Me.tsBtnView_FRONT.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsBtnView_FRONT, "tsBtnView_FRONT")
        Me.tsBtnView_FRONT.Name = "tsBtnView_FRONT"
        '
        'tsBtnView_RIGHT
        '
        Me.tsBtnView_RIGHT.CheckOnClick = True
        Me.tsBtnView_RIGHT.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsBtnView_RIGHT, "tsBtnView_RIGHT")
        Me.tsBtnView_RIGHT.Name = "tsBtnView_RIGHT"
        '
        'tsBtnView_ISO
        '
        Me.tsBtnView_ISO.CheckOnClick = True
        Me.tsBtnView_ISO.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsBtnView_ISO, "tsBtnView_ISO")
        Me.tsBtnView_ISO.Name = "tsBtnView_ISO"
        '
        'tsBtnView_SPLIT
        '
        Me.tsBtnView_SPLIT.CheckOnClick = True
        Me.tsBtnView_SPLIT.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsBtnView_SPLIT, "tsBtnView_SPLIT")
        Me.tsBtnView_SPLIT.Name = "tsBtnView_SPLIT"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        resources.ApplyResources(Me.ToolStripSeparator6, "ToolStripSeparator6")
        '
        'tsBtnDimLines
        '
        Me.tsBtnDimLines.Checked = True
        Me.tsBtnDimLines.CheckOnClick = True
        Me.tsBtnDimLines.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tsBtnDimLines.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsBtnDimLines, "tsBtnDimLines")
        Me.tsBtnDimLines.Name = "tsBtnDimLines"
        '
        'tsBtnDimTextMode_Number
        '
        Me.tsBtnDimTextMode_Number.Checked = True
        Me.tsBtnDimTextMode_Number.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tsBtnDimTextMode_Number.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsBtnDimTextMode_Number, "tsBtnDimTextMode_Number")
        Me.tsBtnDimTextMode_Number.Name = "tsBtnDimTextMode_Number"
        '
        'tsBtnDimTextMode_Text
        '
        Me.tsBtnDimTextMode_Text.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsBtnDimTextMode_Text, "tsBtnDimTextMode_Text")
        Me.tsBtnDimTextMode_Text.Name = "tsBtnDimTextMode_Text"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        resources.ApplyResources(Me.ToolStripSeparator8, "ToolStripSeparator8")
        '
        'tsBtnTextSize
        '
        Me.tsBtnTextSize.AutoToolTip = False
        Me.tsBtnTextSize.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsBtnTextSize, "tsBtnTextSize")
        Me.tsBtnTextSize.Name = "tsBtnTextSize"
        '
        'tsBtnLoadSymbolSize
        '
        Me.tsBtnLoadSymbolSize.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsBtnLoadSymbolSize, "tsBtnLoadSymbolSize")
        Me.tsBtnLoadSymbolSize.Name = "tsBtnLoadSymbolSize"
        '
        'tsBtnAnchorSymbolSize
        '
        Me.tsBtnAnchorSymbolSize.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsBtnAnchorSymbolSize, "tsBtnAnchorSymbolSize")
        Me.tsBtnAnchorSymbolSize.Name = "tsBtnAnchorSymbolSize"
        '
        'lblNoActivePosition_Results
        '
        resources.ApplyResources(Me.lblNoActivePosition_Results, "lblNoActivePosition_Results")
        Me.lblNoActivePosition_Results.Name = "lblNoActivePosition_Results"
        '
        'panResults
        '
        Me.panResults.ContextMenuStrip = Me.ContextMenuStrip_Results
        resources.ApplyResources(Me.panResults, "panResults")
        Me.panResults.Name = "panResults"
        '
        'ContextMenuStrip_Results
        '
        Me.ContextMenuStrip_Results.Name = "ContextMenuStrip_Preview"
        resources.ApplyResources(Me.ContextMenuStrip_Results, "ContextMenuStrip_Results")
        '
        'panResultsMenu
        '
        Me.panResultsMenu.Controls.Add(Me.tsResultsRight)
        Me.panResultsMenu.Controls.Add(Me.tsResultsLeft)
        resources.ApplyResources(Me.panResultsMenu, "panResultsMenu")
        Me.panResultsMenu.Name = "panResultsMenu"
        '
        'tsResultsRight
        '
        resources.ApplyResources(Me.tsResultsRight, "tsResultsRight")
        Me.tsResultsRight.BackColor = System.Drawing.SystemColors.Control
        Me.tsResultsRight.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsResultsRight.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsBtnResultsFlipView, Me.tsBtnResultsFullScreen, Me.tsBtnResultsFullView, Me.tsBtnResultsSplittedView})
        Me.tsResultsRight.Name = "tsResultsRight"
        Me.tsResultsRight.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        '
        'tsBtnResultsFlipView
        '
        Me.tsBtnResultsFlipView.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsBtnResultsFlipView, "tsBtnResultsFlipView")
        Me.tsBtnResultsFlipView.Name = "tsBtnResultsFlipView"
        '
        'tsBtnResultsFullScreen
        '
        Me.tsBtnResultsFullScreen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsBtnResultsFullScreen, "tsBtnResultsFullScreen")
        Me.tsBtnResultsFullScreen.Name = "tsBtnResultsFullScreen"
        '
        'tsBtnResultsFullView
        '
        Me.tsBtnResultsFullView.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsBtnResultsFullView, "tsBtnResultsFullView")
        Me.tsBtnResultsFullView.Name = "tsBtnResultsFullView"
        '
        'tsBtnResultsSplittedView
        '
        Me.tsBtnResultsSplittedView.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsBtnResultsSplittedView, "tsBtnResultsSplittedView")
        Me.tsBtnResultsSplittedView.Name = "tsBtnResultsSplittedView"
        '
        'tsResultsLeft
        '
        Me.tsResultsLeft.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.tsResultsLeft, "tsResultsLeft")
        Me.tsResultsLeft.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsResultsLeft.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.tsResultsLeft.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsLabelTitelResults, Me.tsBtnCalculationDetails, Me.tsBtnAnchorDetails, Me.tsBtnBewehrungsTabelle, Me.tsBtnAnkerDetailsTabelle, Me.ToolStripSeparator10, Me.tsBtnStueckliste_Artikel, Me.tsBtnStueckliste_Positionen, Me.ToolStripSeparator11, Me.tsBtnDatenliste_AktuellePosition, Me.tsBtnDatenliste_AllePositionen})
        Me.tsResultsLeft.Name = "tsResultsLeft"
        Me.tsResultsLeft.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        '
        'tsLabelTitelResults
        '
        resources.ApplyResources(Me.tsLabelTitelResults, "tsLabelTitelResults")
        Me.tsLabelTitelResults.ForeColor = System.Drawing.SystemColors.ControlText
        Me.tsLabelTitelResults.Margin = New System.Windows.Forms.Padding(10, 1, 0, 2)
        Me.tsLabelTitelResults.Name = "tsLabelTitelResults"
        '
        'tsBtnCalculationDetails
        '
        resources.ApplyResources(Me.tsBtnCalculationDetails, "tsBtnCalculationDetails")
        Me.tsBtnCalculationDetails.Checked = True
        Me.tsBtnCalculationDetails.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tsBtnCalculationDetails.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsBtnCalculationDetails.Name = "tsBtnCalculationDetails"
        '
        'tsBtnAnchorDetails
        '
        resources.ApplyResources(Me.tsBtnAnchorDetails, "tsBtnAnchorDetails")
        Me.tsBtnAnchorDetails.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsBtnAnchorDetails.Name = "tsBtnAnchorDetails"
        '
        'tsBtnBewehrungsTabelle
        '
        resources.ApplyResources(Me.tsBtnBewehrungsTabelle, "tsBtnBewehrungsTabelle")
        Me.tsBtnBewehrungsTabelle.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsBtnBewehrungsTabelle.Name = "tsBtnBewehrungsTabelle"
        '
        'tsBtnAnkerDetailsTabelle
        '
        resources.ApplyResources(Me.tsBtnAnkerDetailsTabelle, "tsBtnAnkerDetailsTabelle")
        Me.tsBtnAnkerDetailsTabelle.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsBtnAnkerDetailsTabelle.Name = "tsBtnAnkerDetailsTabelle"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        resources.ApplyResources(Me.ToolStripSeparator10, "ToolStripSeparator10")
        '
        'tsBtnStueckliste_Artikel
        '
        resources.ApplyResources(Me.tsBtnStueckliste_Artikel, "tsBtnStueckliste_Artikel")
        Me.tsBtnStueckliste_Artikel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsBtnStueckliste_Artikel.Name = "tsBtnStueckliste_Artikel"
        '
        'tsBtnStueckliste_Positionen
        '
        resources.ApplyResources(Me.tsBtnStueckliste_Positionen, "tsBtnStueckliste_Positionen")
        Me.tsBtnStueckliste_Positionen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsBtnStueckliste_Positionen.Name = "tsBtnStueckliste_Positionen"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        resources.ApplyResources(Me.ToolStripSeparator11, "ToolStripSeparator11")
        '
        'tsBtnDatenliste_AktuellePosition
        '
        resources.ApplyResources(Me.tsBtnDatenliste_AktuellePosition, "tsBtnDatenliste_AktuellePosition")
        Me.tsBtnDatenliste_AktuellePosition.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsBtnDatenliste_AktuellePosition.Name = "tsBtnDatenliste_AktuellePosition"
        '
        'tsBtnDatenliste_AllePositionen
        '
        resources.ApplyResources(Me.tsBtnDatenliste_AllePositionen, "tsBtnDatenliste_AllePositionen")
        Me.tsBtnDatenliste_AllePositionen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsBtnDatenliste_AllePositionen.Name = "tsBtnDatenliste_AllePositionen"
        '
        'panInput
        '
        Me.panInput.BackColor = System.Drawing.SystemColors.Control
        Me.panInput.Controls.Add(Me.lblNoActivePosition_Input)
        resources.ApplyResources(Me.panInput, "panInput")
        Me.panInput.Name = "panInput"
        '
        'lblNoActivePosition_Input
        '
        resources.ApplyResources(Me.lblNoActivePosition_Input, "lblNoActivePosition_Input")
        Me.lblNoActivePosition_Input.Name = "lblNoActivePosition_Input"
        '
        'tsEdit
        '
        resources.ApplyResources(Me.tsEdit, "tsEdit")
        Me.tsEdit.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsBtnProjectEdit, Me.tsBtnComponentEdit, Me.tsBtnPositionEdit})
        Me.tsEdit.Name = "tsEdit"
        '
        'tsBtnProjectEdit
        '
        Me.tsBtnProjectEdit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsBtnProjectEdit, "tsBtnProjectEdit")
        Me.tsBtnProjectEdit.Name = "tsBtnProjectEdit"
        '
        'tsBtnComponentEdit
        '
        Me.tsBtnComponentEdit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsBtnComponentEdit, "tsBtnComponentEdit")
        Me.tsBtnComponentEdit.Name = "tsBtnComponentEdit"
        '
        'tsBtnPositionEdit
        '
        Me.tsBtnPositionEdit.Checked = True
        Me.tsBtnPositionEdit.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tsBtnPositionEdit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsBtnPositionEdit, "tsBtnPositionEdit")
        Me.tsBtnPositionEdit.Name = "tsBtnPositionEdit"
        '
        'tsStandard
        '
        resources.ApplyResources(Me.tsStandard, "tsStandard")
        Me.tsStandard.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NeuToolStripButton, Me.ÖffnenToolStripButton, Me.SpeichernToolStripButton, Me.DruckenToolStripButton, Me.toolStripSeparator, Me.AusschneidenToolStripButton, Me.KopierenToolStripButton, Me.EinfügenToolStripButton, Me.toolStripSeparator1, Me.HilfeToolStripButton})
        Me.tsStandard.Name = "tsStandard"
        '
        'NeuToolStripButton
        '
        Me.NeuToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.NeuToolStripButton, "NeuToolStripButton")
        Me.NeuToolStripButton.Name = "NeuToolStripButton"
        '
        'ÖffnenToolStripButton
        '
        Me.ÖffnenToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ÖffnenToolStripButton, "ÖffnenToolStripButton")
        Me.ÖffnenToolStripButton.Name = "ÖffnenToolStripButton"
        '
        'SpeichernToolStripButton
        '
        Me.SpeichernToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.SpeichernToolStripButton, "SpeichernToolStripButton")
        Me.SpeichernToolStripButton.Name = "SpeichernToolStripButton"
        '
        'DruckenToolStripButton
        '
        Me.DruckenToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.DruckenToolStripButton, "DruckenToolStripButton")
        Me.DruckenToolStripButton.Name = "DruckenToolStripButton"
        '
        'toolStripSeparator
        '
        Me.toolStripSeparator.Name = "toolStripSeparator"
        resources.ApplyResources(Me.toolStripSeparator, "toolStripSeparator")
        '
        'AusschneidenToolStripButton
        '
        Me.AusschneidenToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.AusschneidenToolStripButton, "AusschneidenToolStripButton")
        Me.AusschneidenToolStripButton.Name = "AusschneidenToolStripButton"
        '
        'KopierenToolStripButton
        '
        Me.KopierenToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.KopierenToolStripButton, "KopierenToolStripButton")
        Me.KopierenToolStripButton.Name = "KopierenToolStripButton"
        '
        'EinfügenToolStripButton
        '
        Me.EinfügenToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.EinfügenToolStripButton, "EinfügenToolStripButton")
        Me.EinfügenToolStripButton.Name = "EinfügenToolStripButton"
        '
        'toolStripSeparator1
        '
        Me.toolStripSeparator1.Name = "toolStripSeparator1"
        resources.ApplyResources(Me.toolStripSeparator1, "toolStripSeparator1")
        '
        'HilfeToolStripButton
        '
        Me.HilfeToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.HilfeToolStripButton, "HilfeToolStripButton")
        Me.HilfeToolStripButton.Name = "HilfeToolStripButton"
        '
        'tsProjectExplorer
        '
        Me.tsProjectExplorer.DataBox = Nothing
        resources.ApplyResources(Me.tsProjectExplorer, "tsProjectExplorer")
        Me.tsProjectExplorer.Name = "tsProjectExplorer"
        '
        'tsWinStandard
        '
        resources.ApplyResources(Me.tsWinStandard, "tsWinStandard")
        Me.tsWinStandard.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tcBtnNew, Me.tsBtnOpen, Me.tsBtnSave, Me.tsSeparator1, Me.tsBtnPrint, Me.tsBtnPrintPreview})
        Me.tsWinStandard.Name = "tsWinStandard"
        '
        'tcBtnNew
        '
        Me.tcBtnNew.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tcBtnNew, "tcBtnNew")
        Me.tcBtnNew.Name = "tcBtnNew"
        '
        'tsBtnOpen
        '
        Me.tsBtnOpen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsBtnOpen, "tsBtnOpen")
        Me.tsBtnOpen.Name = "tsBtnOpen"
        '
        'tsBtnSave
        '
        Me.tsBtnSave.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsBtnSave, "tsBtnSave")
        Me.tsBtnSave.Name = "tsBtnSave"
        '
        'tsSeparator1
        '
        Me.tsSeparator1.Name = "tsSeparator1"
        resources.ApplyResources(Me.tsSeparator1, "tsSeparator1")
        '
        'tsBtnPrint
        '
        Me.tsBtnPrint.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsBtnPrint, "tsBtnPrint")
        Me.tsBtnPrint.Name = "tsBtnPrint"
        '
        'tsBtnPrintPreview
        '
        Me.tsBtnPrintPreview.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsBtnPrintPreview, "tsBtnPrintPreview")
        Me.tsBtnPrintPreview.Name = "tsBtnPrintPreview"
        '
        'msMain
        '
        Me.msMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsMenuItem_Datei, Me.tsMenuItem_Ansicht, Me.tsMenuItem_Projekt, Me.tsMenuItem_Extras, Me.tsMenuItem_Hilfe, Me.tsMenuItem_DEBUG})
        resources.ApplyResources(Me.msMain, "msMain")
        Me.msMain.Name = "msMain"
        '
        'tsMenuItem_Datei
        '
        Me.tsMenuItem_Datei.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsMnuNeu, Me.tsMnuOeffnen, Me.tsMnuSpeichern, Me.tsMnuSpeichernUnter, Me.ToolStripSeparator2, Me.tsMnuPageSetup, Me.tsMnuPrintPreview, Me.tsMnuPrint, Me.ToolStripSeparator5, Me.tsMnuRecentFiles, Me.ToolStripSeparator3, Me.tsMnuSchliessen})
        Me.tsMenuItem_Datei.Name = "tsMenuItem_Datei"
        resources.ApplyResources(Me.tsMenuItem_Datei, "tsMenuItem_Datei")
        '
        'tsMnuNeu
        '
        Me.tsMnuNeu.Image = My.Resources.Resources.NewDocumentHS
        Me.tsMnuNeu.Name = "tsMnuNeu"
        resources.ApplyResources(Me.tsMnuNeu, "tsMnuNeu")
        '
        'tsMnuOeffnen
        '
        Me.tsMnuOeffnen.Image = My.Resources.Resources.openfolderHS
        Me.tsMnuOeffnen.Name = "tsMnuOeffnen"
        resources.ApplyResources(Me.tsMnuOeffnen, "tsMnuOeffnen")
        '
        'tsMnuSpeichern
        '
        Me.tsMnuSpeichern.Image = My.Resources.Resources.saveHS
        Me.tsMnuSpeichern.Name = "tsMnuSpeichern"
        resources.ApplyResources(Me.tsMnuSpeichern, "tsMnuSpeichern")
        '
        'tsMnuSpeichernUnter
        '
        Me.tsMnuSpeichernUnter.Name = "tsMnuSpeichernUnter"
        resources.ApplyResources(Me.tsMnuSpeichernUnter, "tsMnuSpeichernUnter")
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        '
        'tsMnuPageSetup
        '
        Me.tsMnuPageSetup.Image = My.Resources.Resources.PrintSetupHS
        Me.tsMnuPageSetup.Name = "tsMnuPageSetup"
        resources.ApplyResources(Me.tsMnuPageSetup, "tsMnuPageSetup")
        '
        'tsMnuPrintPreview
        '
        Me.tsMnuPrintPreview.Image = My.Resources.Resources.PrintPreviewHS
        Me.tsMnuPrintPreview.Name = "tsMnuPrintPreview"
        resources.ApplyResources(Me.tsMnuPrintPreview, "tsMnuPrintPreview")
        '
        'tsMnuPrint
        '
        Me.tsMnuPrint.Image = My.Resources.Resources.PrintHS
        Me.tsMnuPrint.Name = "tsMnuPrint"
        resources.ApplyResources(Me.tsMnuPrint, "tsMnuPrint")
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        resources.ApplyResources(Me.ToolStripSeparator5, "ToolStripSeparator5")
        '
        'tsMnuRecentFiles
        '
        Me.tsMnuRecentFiles.Name = "tsMnuRecentFiles"
        resources.ApplyResources(Me.tsMnuRecentFiles, "tsMnuRecentFiles")
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        resources.ApplyResources(Me.ToolStripSeparator3, "ToolStripSeparator3")
        '
        'tsMnuSchliessen
        '
        Me.tsMnuSchliessen.Name = "tsMnuSchliessen"
        resources.ApplyResources(Me.tsMnuSchliessen, "tsMnuSchliessen")
        '
        'tsMenuItem_Ansicht
        '
        Me.tsMenuItem_Ansicht.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsMnuProjektExplorer})
        Me.tsMenuItem_Ansicht.Name = "tsMenuItem_Ansicht"
        resources.ApplyResources(Me.tsMenuItem_Ansicht, "tsMenuItem_Ansicht")
        '
        'tsMnuProjektExplorer
        '
        Me.tsMnuProjektExplorer.Checked = True
        Me.tsMnuProjektExplorer.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tsMnuProjektExplorer.Name = "tsMnuProjektExplorer"
        resources.ApplyResources(Me.tsMnuProjektExplorer, "tsMnuProjektExplorer")
        '
        'tsMenuItem_Projekt
        '
        Me.tsMenuItem_Projekt.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsMnuProjectEdit, Me.tsMnuComponentEdit, Me.tsMnuPositionEdit})
        Me.tsMenuItem_Projekt.Name = "tsMenuItem_Projekt"
        resources.ApplyResources(Me.tsMenuItem_Projekt, "tsMenuItem_Projekt")
        '
        'tsMnuProjectEdit
        '
        Me.tsMnuProjectEdit.Name = "tsMnuProjectEdit"
        resources.ApplyResources(Me.tsMnuProjectEdit, "tsMnuProjectEdit")
        '
        'tsMnuComponentEdit
        '
        Me.tsMnuComponentEdit.Name = "tsMnuComponentEdit"
        resources.ApplyResources(Me.tsMnuComponentEdit, "tsMnuComponentEdit")
        '
        'tsMnuPositionEdit
        '
        Me.tsMnuPositionEdit.Checked = True
        Me.tsMnuPositionEdit.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tsMnuPositionEdit.Name = "tsMnuPositionEdit"
        resources.ApplyResources(Me.tsMnuPositionEdit, "tsMnuPositionEdit")
        '
        'tsMenuItem_Extras
        '
        Me.tsMenuItem_Extras.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsMnuOptionen, Me.tsMnuRegistrierung})
        Me.tsMenuItem_Extras.Name = "tsMenuItem_Extras"
        resources.ApplyResources(Me.tsMenuItem_Extras, "tsMenuItem_Extras")
        '
        'tsMnuOptionen
        '
        Me.tsMnuOptionen.Image = My.Resources.Resources.gear_32
        resources.ApplyResources(Me.tsMnuOptionen, "tsMnuOptionen")
        Me.tsMnuOptionen.Name = "tsMnuOptionen"
        '
        'tsMnuRegistrierung
        '
        Me.tsMnuRegistrierung.Name = "tsMnuRegistrierung"
        resources.ApplyResources(Me.tsMnuRegistrierung, "tsMnuRegistrierung")
        '
        'tsMenuItem_Hilfe
        '
        Me.tsMenuItem_Hilfe.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsMnuHilfe, Me.tsMnuAnsprechpartner, Me.tsMnuCheckUpdate, Me.tsMnuEmail, Me.tsMnuWWW, Me.ToolStripSeparator4, Me.tsMnuInfo, Me.LogToolStripMenuItem})
        Me.tsMenuItem_Hilfe.Name = "tsMenuItem_Hilfe"
        resources.ApplyResources(Me.tsMenuItem_Hilfe, "tsMenuItem_Hilfe")
        '
        'tsMnuHilfe
        '
        Me.tsMnuHilfe.Image = My.Resources.Resources.Help
        Me.tsMnuHilfe.Name = "tsMnuHilfe"
        resources.ApplyResources(Me.tsMnuHilfe, "tsMnuHilfe")
        '
        'tsMnuAnsprechpartner
        '
        Me.tsMnuAnsprechpartner.Name = "tsMnuAnsprechpartner"
        resources.ApplyResources(Me.tsMnuAnsprechpartner, "tsMnuAnsprechpartner")
        '
        'tsMnuCheckUpdate
        '
        Me.tsMnuCheckUpdate.Name = "tsMnuCheckUpdate"
        resources.ApplyResources(Me.tsMnuCheckUpdate, "tsMnuCheckUpdate")
        '
        'tsMnuEmail
        '
        Me.tsMnuEmail.Image = My.Resources.Resources.eps_closedHS
        Me.tsMnuEmail.Name = "tsMnuEmail"
        resources.ApplyResources(Me.tsMnuEmail, "tsMnuEmail")
        '
        'tsMnuWWW
        '
        Me.tsMnuWWW.Image = My.Resources.Resources.Web
        Me.tsMnuWWW.Name = "tsMnuWWW"
        resources.ApplyResources(Me.tsMnuWWW, "tsMnuWWW")
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        resources.ApplyResources(Me.ToolStripSeparator4, "ToolStripSeparator4")
        '
        'tsMnuInfo
        '
        Me.tsMnuInfo.Name = "tsMnuInfo"
        resources.ApplyResources(Me.tsMnuInfo, "tsMnuInfo")
        '
        'tsMenuItem_DEBUG
        '
        Me.tsMenuItem_DEBUG.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsMnuChangeFont, Me.tsMnuProjExplorerWithProps, Me.PrintImageSettingsToolStripMenuItem, Me.PreviewTextSizeToolStripMenuItem, Me.PreviewLoadSymbolSizeToolStripMenuItem, Me.PreviewAnchorSymbolSizeToolStripMenuItem, Me.PreviewSplittedViewToolStripMenuItem, Me.PreviewFullViewToolStripMenuItem, Me.PreviewFullScreenToolStripMenuItem, Me.PreviewFlipViewToolStripMenuItem, Me.tsMnuItemAnkersymboldicke})
        Me.tsMenuItem_DEBUG.Name = "tsMenuItem_DEBUG"
        resources.ApplyResources(Me.tsMenuItem_DEBUG, "tsMenuItem_DEBUG")
        '
        'tsMnuChangeFont
        '
        Me.tsMnuChangeFont.CheckOnClick = True
        Me.tsMnuChangeFont.Name = "tsMnuChangeFont"
        resources.ApplyResources(Me.tsMnuChangeFont, "tsMnuChangeFont")
        '
        'tsMnuProjExplorerWithProps
        '
        Me.tsMnuProjExplorerWithProps.CheckOnClick = True
        Me.tsMnuProjExplorerWithProps.Name = "tsMnuProjExplorerWithProps"
        resources.ApplyResources(Me.tsMnuProjExplorerWithProps, "tsMnuProjExplorerWithProps")
        '
        'PrintImageSettingsToolStripMenuItem
        '
        Me.PrintImageSettingsToolStripMenuItem.Name = "PrintImageSettingsToolStripMenuItem"
        resources.ApplyResources(Me.PrintImageSettingsToolStripMenuItem, "PrintImageSettingsToolStripMenuItem")
        '
        'PreviewTextSizeToolStripMenuItem
        '
        Me.PreviewTextSizeToolStripMenuItem.Name = "PreviewTextSizeToolStripMenuItem"
        resources.ApplyResources(Me.PreviewTextSizeToolStripMenuItem, "PreviewTextSizeToolStripMenuItem")
        '
        'PreviewLoadSymbolSizeToolStripMenuItem
        '
        Me.PreviewLoadSymbolSizeToolStripMenuItem.Name = "PreviewLoadSymbolSizeToolStripMenuItem"
        resources.ApplyResources(Me.PreviewLoadSymbolSizeToolStripMenuItem, "PreviewLoadSymbolSizeToolStripMenuItem")
        '
        'PreviewAnchorSymbolSizeToolStripMenuItem
        '
        Me.PreviewAnchorSymbolSizeToolStripMenuItem.Name = "PreviewAnchorSymbolSizeToolStripMenuItem"
        resources.ApplyResources(Me.PreviewAnchorSymbolSizeToolStripMenuItem, "PreviewAnchorSymbolSizeToolStripMenuItem")
        '
        'PreviewSplittedViewToolStripMenuItem
        '
        Me.PreviewSplittedViewToolStripMenuItem.Name = "PreviewSplittedViewToolStripMenuItem"
        resources.ApplyResources(Me.PreviewSplittedViewToolStripMenuItem, "PreviewSplittedViewToolStripMenuItem")
        '
        'PreviewFullViewToolStripMenuItem
        '
        Me.PreviewFullViewToolStripMenuItem.Name = "PreviewFullViewToolStripMenuItem"
        resources.ApplyResources(Me.PreviewFullViewToolStripMenuItem, "PreviewFullViewToolStripMenuItem")
        '
        'PreviewFullScreenToolStripMenuItem
        '
        Me.PreviewFullScreenToolStripMenuItem.Name = "PreviewFullScreenToolStripMenuItem"
        resources.ApplyResources(Me.PreviewFullScreenToolStripMenuItem, "PreviewFullScreenToolStripMenuItem")
        '
        'PreviewFlipViewToolStripMenuItem
        '
        Me.PreviewFlipViewToolStripMenuItem.Name = "PreviewFlipViewToolStripMenuItem"
        resources.ApplyResources(Me.PreviewFlipViewToolStripMenuItem, "PreviewFlipViewToolStripMenuItem")
        '
        'tsMnuItemAnkersymboldicke
        '
        Me.tsMnuItemAnkersymboldicke.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Ankerdicke1, Me.Ankerdicke2, Me.Ankerdicke3, Me.Ankerdicke4, Me.Ankerdicke5})
        Me.tsMnuItemAnkersymboldicke.Name = "tsMnuItemAnkersymboldicke"
        resources.ApplyResources(Me.tsMnuItemAnkersymboldicke, "tsMnuItemAnkersymboldicke")
        '
        'Ankerdicke1
        '
        Me.Ankerdicke1.CheckOnClick = True
        Me.Ankerdicke1.Name = "Ankerdicke1"
        resources.ApplyResources(Me.Ankerdicke1, "Ankerdicke1")
        Me.Ankerdicke1.Tag = "1"
        '
        'Ankerdicke2
        '
        Me.Ankerdicke2.CheckOnClick = True
        Me.Ankerdicke2.Name = "Ankerdicke2"
        resources.ApplyResources(Me.Ankerdicke2, "Ankerdicke2")
        Me.Ankerdicke2.Tag = "1.5"
        '
        'Ankerdicke3
        '
        Me.Ankerdicke3.Checked = True
        Me.Ankerdicke3.CheckOnClick = True
        Me.Ankerdicke3.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Ankerdicke3.Name = "Ankerdicke3"
        resources.ApplyResources(Me.Ankerdicke3, "Ankerdicke3")
        Me.Ankerdicke3.Tag = "2"
        '
        'Ankerdicke4
        '
        Me.Ankerdicke4.Name = "Ankerdicke4"
        resources.ApplyResources(Me.Ankerdicke4, "Ankerdicke4")
        Me.Ankerdicke4.Tag = "2.5"
        '
        'Ankerdicke5
        '
        Me.Ankerdicke5.Name = "Ankerdicke5"
        resources.ApplyResources(Me.Ankerdicke5, "Ankerdicke5")
        Me.Ankerdicke5.Tag = "3"
        '
        'StatusStripMain
        '
        Me.StatusStripMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblVerwendung, Me.lblVerwendungInfo, Me.lblHebendesElement, Me.lblHebendesElementInfo, Me.lblElementTyp, Me.lblElementTypInfo, Me.lblLastfall, Me.lblLastfallInfo, Me.lblAnkersystem, Me.lblAnkersystemInfo, Me.ToolStripStatusLabel_Update, Me.ToolStripProgressBar_Update})
        resources.ApplyResources(Me.StatusStripMain, "StatusStripMain")
        Me.StatusStripMain.Name = "StatusStripMain"
        '
        'lblVerwendung
        '
        Me.lblVerwendung.Name = "lblVerwendung"
        resources.ApplyResources(Me.lblVerwendung, "lblVerwendung")
        '
        'lblVerwendungInfo
        '
        Me.lblVerwendungInfo.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.lblVerwendungInfo.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        resources.ApplyResources(Me.lblVerwendungInfo, "lblVerwendungInfo")
        Me.lblVerwendungInfo.Name = "lblVerwendungInfo"
        '
        'lblHebendesElement
        '
        Me.lblHebendesElement.Name = "lblHebendesElement"
        resources.ApplyResources(Me.lblHebendesElement, "lblHebendesElement")
        '
        'lblHebendesElementInfo
        '
        Me.lblHebendesElementInfo.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.lblHebendesElementInfo.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        resources.ApplyResources(Me.lblHebendesElementInfo, "lblHebendesElementInfo")
        Me.lblHebendesElementInfo.Name = "lblHebendesElementInfo"
        '
        'lblElementTyp
        '
        Me.lblElementTyp.Name = "lblElementTyp"
        resources.ApplyResources(Me.lblElementTyp, "lblElementTyp")
        '
        'lblElementTypInfo
        '
        Me.lblElementTypInfo.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.lblElementTypInfo.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        resources.ApplyResources(Me.lblElementTypInfo, "lblElementTypInfo")
        Me.lblElementTypInfo.Name = "lblElementTypInfo"
        '
        'lblLastfall
        '
        Me.lblLastfall.Name = "lblLastfall"
        resources.ApplyResources(Me.lblLastfall, "lblLastfall")
        '
        'lblLastfallInfo
        '
        Me.lblLastfallInfo.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.lblLastfallInfo.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        resources.ApplyResources(Me.lblLastfallInfo, "lblLastfallInfo")
        Me.lblLastfallInfo.Name = "lblLastfallInfo"
        '
        'lblAnkersystem
        '
        Me.lblAnkersystem.Name = "lblAnkersystem"
        resources.ApplyResources(Me.lblAnkersystem, "lblAnkersystem")
        '
        'lblAnkersystemInfo
        '
        Me.lblAnkersystemInfo.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.lblAnkersystemInfo.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        resources.ApplyResources(Me.lblAnkersystemInfo, "lblAnkersystemInfo")
        Me.lblAnkersystemInfo.Name = "lblAnkersystemInfo"
        '
        'ToolStripStatusLabel_Update
        '
        Me.ToolStripStatusLabel_Update.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.ToolStripStatusLabel_Update.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
        Me.ToolStripStatusLabel_Update.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripStatusLabel_Update.Name = "ToolStripStatusLabel_Update"
        resources.ApplyResources(Me.ToolStripStatusLabel_Update, "ToolStripStatusLabel_Update")
        '
        'ToolStripProgressBar_Update
        '
        Me.ToolStripProgressBar_Update.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ToolStripProgressBar_Update.Name = "ToolStripProgressBar_Update"
        Me.ToolStripProgressBar_Update.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        resources.ApplyResources(Me.ToolStripProgressBar_Update, "ToolStripProgressBar_Update")
        Me.ToolStripProgressBar_Update.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'PrintDocument1
        '
        Me.PrintDocument1.DocumentName = "TPA3 document"
        '
        'PrintDialog1
        '
        Me.PrintDialog1.AllowCurrentPage = True
        Me.PrintDialog1.Document = Me.PrintDocument1
        '
        'PageSetupDialog1
        '
        Me.PageSetupDialog1.Document = Me.PrintDocument1
        Me.PageSetupDialog1.EnableMetric = True
        '
        'PrintPreviewDialog1
        '
        resources.ApplyResources(Me.PrintPreviewDialog1, "PrintPreviewDialog1")
        Me.PrintPreviewDialog1.Document = Me.PrintDocument1
        Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        '
        'LogToolStripMenuItem
        '
        Me.LogToolStripMenuItem.Name = "LogToolStripMenuItem"
        resources.ApplyResources(Me.LogToolStripMenuItem, "LogToolStripMenuItem")
        '
        'frmMain
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.MainToolStripCont)
        Me.Controls.Add(Me.StatusStripMain)
        Me.Controls.Add(Me.msMain)
        Me.MainMenuStrip = Me.msMain
        Me.Name = "frmMain"
        Me.MainToolStripCont.ContentPanel.ResumeLayout(False)
        Me.MainToolStripCont.TopToolStripPanel.ResumeLayout(False)
        Me.MainToolStripCont.TopToolStripPanel.PerformLayout()
        Me.MainToolStripCont.ResumeLayout(False)
        Me.MainToolStripCont.PerformLayout()
        Me.spcMain.Panel1.ResumeLayout(False)
        Me.spcMain.Panel2.ResumeLayout(False)
        Me.spcMain.ResumeLayout(False)
        Me.panWorkArea.ResumeLayout(False)
        Me.spcViewArea.Panel1.ResumeLayout(False)
        Me.spcViewArea.Panel2.ResumeLayout(False)
        Me.spcViewArea.ResumeLayout(False)
        Me.panPreviewMenu.ResumeLayout(False)
        Me.panPreviewMenu.PerformLayout()
        Me.tsPreviewRight.ResumeLayout(False)
        Me.tsPreviewRight.PerformLayout()
        Me.tsPreviewLeft.ResumeLayout(False)
        Me.tsPreviewLeft.PerformLayout()
        Me.panResultsMenu.ResumeLayout(False)
        Me.panResultsMenu.PerformLayout()
        Me.tsResultsRight.ResumeLayout(False)
        Me.tsResultsRight.PerformLayout()
        Me.tsResultsLeft.ResumeLayout(False)
        Me.tsResultsLeft.PerformLayout()
        Me.panInput.ResumeLayout(False)
        Me.tsEdit.ResumeLayout(False)
        Me.tsEdit.PerformLayout()
        Me.tsStandard.ResumeLayout(False)
        Me.tsStandard.PerformLayout()
        Me.tsWinStandard.ResumeLayout(False)
        Me.tsWinStandard.PerformLayout()
        Me.msMain.ResumeLayout(False)
        Me.msMain.PerformLayout()
        Me.StatusStripMain.ResumeLayout(False)
        Me.StatusStripMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
