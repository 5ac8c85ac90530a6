Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents tsMnuPositionEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsMenuItem_Extras As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents tsMnuOptionen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsMenuItem_Hilfe As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsMnuHilfe As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsMnuAnsprechpartner As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsMnuEmail As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsMnuWWW As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsMnuInfo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsMenuItem_DEBUG As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents spcMain As System.Windows.Forms.SplitContainer
    Friend WithEvents panProjExplorer As System.Windows.Forms.Panel
    Friend WithEvents tsMnuChangeFont As System.Windows.Forms.ToolStripMenuItem


    Friend WithEvents tsMnuProjExplorerWithProps As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsProjectExplorer As TPA3.ProjExplToolStrip

    Friend WithEvents tsBtnComponentEdit As System.Windows.Forms.ToolStripButton
    Friend WithEvents lblVerwendung As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblVerwendungInfo As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblHebendesElement As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblHebendesElementInfo As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblElementTyp As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblElementTypInfo As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblLastfall As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblLastfallInfo As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblAnkersystem As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblAnkersystemInfo As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblNoActivePosition_Input As System.Windows.Forms.Label


    Friend WithEvents lblNoActivePosition_Preview As System.Windows.Forms.Label


    Friend WithEvents lblNoActivePosition_Results As System.Windows.Forms.Label


    Friend WithEvents tsMnuComponentEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    Friend WithEvents tsMnuRecentFiles As ToolStripMenuItem
    Friend WithEvents panPreview As Panel
    Friend WithEvents panResults As Panel
    Friend WithEvents tsBtnView_TOP As ToolStripButton
    Friend WithEvents tsBtnView_FRONT As ToolStripButton
    Friend WithEvents tsBtnView_RIGHT As ToolStripButton
    Friend WithEvents tsBtnView_ISO As ToolStripButton
    Friend WithEvents ToolStripSeparator6 As ToolStripSeparator
    Friend WithEvents tsBtnView_SPLIT As ToolStripButton
    Friend WithEvents tsBtnTextSize As ToolStripButton
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents tsBtnDimLines As ToolStripButton
    Friend WithEvents tsBtnDimTextMode_Number As ToolStripButton
    Friend WithEvents tsBtnDimTextMode_Text As ToolStripButton
    Friend WithEvents tsBtnLoadSymbolSize As ToolStripButton
    Friend WithEvents tsBtnAnchorSymbolSize As ToolStripButton
    Friend WithEvents ToolStripSeparator8 As ToolStripSeparator
    Friend WithEvents tsBtnCalculationDetails As ToolStripButton
    Friend WithEvents tsBtnAnchorDetails As ToolStripButton
    Friend WithEvents tsBtnAnkerDetailsTabelle As ToolStripButton
End Class
