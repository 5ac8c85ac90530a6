<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProjectExplorer
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProjectExplorer))
        Me.tsBtnShowHideProjExplorer = New System.Windows.Forms.ToolStripButton()
        Me.tsCboPositions = New System.Windows.Forms.ToolStripComboBox()
        Me.tsBtnNewPosition = New System.Windows.Forms.ToolStripButton()
        Me.tsBtnRenamePosition = New System.Windows.Forms.ToolStripButton()
        Me.tsBtnDeletePosition = New System.Windows.Forms.ToolStripButton()
        Me.tsBtnCopyPosition = New System.Windows.Forms.ToolStripButton()
        Me.tsBtnPastePosition = New System.Windows.Forms.ToolStripButton()
        Me.tsSepSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsBtnAdoptPosition = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.splitWorkArea = New System.Windows.Forms.SplitContainer()
        Me.tvProjectExplorer = New TPA3.ProjExplTreeView()
        Me.ContextMenuStrip_DataExplorer = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsMnuItem_NewComponent = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsMnuItem_NewPosition = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsMnuItem_Rename = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsMnuItem_Copy = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsMnuItem_Paste = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsMnuItem_Delete = New System.Windows.Forms.ToolStripMenuItem()
        Me.panProperties = New System.Windows.Forms.Panel()
        Me.capProperties = New meldeFen.CaptionLabel()
        Me.capTitelLeiste = New meldeFen.CaptionLabel()
        Me.tsProjectExplorer = New TPA3.ProjExplToolStrip()
        Me.splitWorkArea.Panel1.SuspendLayout()
        Me.splitWorkArea.Panel2.SuspendLayout()
        Me.splitWorkArea.SuspendLayout()
        Me.ContextMenuStrip_DataExplorer.SuspendLayout()
        Me.SuspendLayout()
        '
        'tsBtnShowHideProjExplorer
        '
        Me.tsBtnShowHideProjExplorer.Checked = True
        Me.tsBtnShowHideProjExplorer.CheckOnClick = True
        Me.tsBtnShowHideProjExplorer.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tsBtnShowHideProjExplorer.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsBtnShowHideProjExplorer.Image = My.Resources.Resources.Project_Explorer
        resources.ApplyResources(Me.tsBtnShowHideProjExplorer, "tsBtnShowHideProjExplorer")
        Me.tsBtnShowHideProjExplorer.Name = "tsBtnShowHideProjExplorer"
        '
        'tsCboPositions
        '
        Me.tsCboPositions.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.tsCboPositions, "tsCboPositions")
        Me.tsCboPositions.Items.AddRange(New Object() {resources.GetString("tsCboPositions.Items"), resources.GetString("tsCboPositions.Items1"), resources.GetString("tsCboPositions.Items2"), resources.GetString("tsCboPositions.Items3")})
        Me.tsCboPositions.Name = "tsCboPositions"
        '
        'tsBtnNewPosition
        '
        Me.tsBtnNewPosition.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsBtnNewPosition.Image = My.Resources.Resources.NewPosition
        resources.ApplyResources(Me.tsBtnNewPosition, "tsBtnNewPosition")
        Me.tsBtnNewPosition.Name = "tsBtnNewPosition"
        '
        'tsBtnRenamePosition
        '
        Me.tsBtnRenamePosition.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsBtnRenamePosition.Image = My.Resources.Resources.EditName
        resources.ApplyResources(Me.tsBtnRenamePosition, "tsBtnRenamePosition")
        Me.tsBtnRenamePosition.Name = "tsBtnRenamePosition"
        '
        'tsBtnDeletePosition
        '
        Me.tsBtnDeletePosition.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsBtnDeletePosition.Image = My.Resources.Resources.DELETE
        resources.ApplyResources(Me.tsBtnDeletePosition, "tsBtnDeletePosition")
        Me.tsBtnDeletePosition.Name = "tsBtnDeletePosition"
        '
        'tsBtnCopyPosition
        '
        Me.tsBtnCopyPosition.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsBtnCopyPosition.Image = My.Resources.Resources.COPY
        resources.ApplyResources(Me.tsBtnCopyPosition, "tsBtnCopyPosition")
        Me.tsBtnCopyPosition.Name = "tsBtnCopyPosition"
        '
        'tsBtnPastePosition
        '
        Me.tsBtnPastePosition.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsBtnPastePosition.Image = My.Resources.Resources.PASTE
        resources.ApplyResources(Me.tsBtnPastePosition, "tsBtnPastePosition")
        Me.tsBtnPastePosition.Name = "tsBtnPastePosition"
        '
        'tsSepSeparator1
        '
        Me.tsSepSeparator1.Name = "tsSepSeparator1"
        resources.ApplyResources(Me.tsSepSeparator1, "tsSepSeparator1")
        '
        'tsBtnAdoptPosition
        '
        Me.tsBtnAdoptPosition.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsBtnAdoptPosition.Image = My.Resources.Resources.ActivePosition
        resources.ApplyResources(Me.tsBtnAdoptPosition, "tsBtnAdoptPosition")
        Me.tsBtnAdoptPosition.Name = "tsBtnAdoptPosition"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolStripButton1, "ToolStripButton1")
        Me.ToolStripButton1.Name = "ToolStripButton1"
        '
        'splitWorkArea
        '
        resources.ApplyResources(Me.splitWorkArea, "splitWorkArea")
        Me.splitWorkArea.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.splitWorkArea.Name = "splitWorkArea"
        '
        'splitWorkArea.Panel1
        '
        Me.splitWorkArea.Panel1.Controls.Add(Me.tvProjectExplorer)
        '
        'splitWorkArea.Panel2
        '
        Me.splitWorkArea.Panel2.Controls.Add(Me.panProperties)
        Me.splitWorkArea.Panel2.Controls.Add(Me.capProperties)
        resources.ApplyResources(Me.splitWorkArea.Panel2, "splitWorkArea.Panel2")
        Me.splitWorkArea.Panel2Collapsed = True
        '
        'tvProjectExplorer
        '
        Me.tvProjectExplorer.AllowDrop = True
        Me.tvProjectExplorer.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tvProjectExplorer.ContextMenuStrip = Me.ContextMenuStrip_DataExplorer
        Me.tvProjectExplorer.DataBox = Nothing
        resources.ApplyResources(Me.tvProjectExplorer, "tvProjectExplorer")
        Me.tvProjectExplorer.HotTracking = True
        Me.tvProjectExplorer.Name = "tvProjectExplorer"
        '
        'ContextMenuStrip_DataExplorer
        '
        resources.ApplyResources(Me.ContextMenuStrip_DataExplorer, "ContextMenuStrip_DataExplorer")
        Me.ContextMenuStrip_DataExplorer.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsMnuItem_NewComponent, Me.tsMnuItem_NewPosition, Me.tsMnuItem_Rename, Me.tsMnuItem_Copy, Me.tsMnuItem_Paste, Me.tsMnuItem_Delete})
        Me.ContextMenuStrip_DataExplorer.Name = "ContextMenuStrip_DataExplorer"
        '
        'tsMnuItem_NewComponent
        '
        Me.tsMnuItem_NewComponent.Image = My.Resources.Resources.tpa3NewComponentHS
        resources.ApplyResources(Me.tsMnuItem_NewComponent, "tsMnuItem_NewComponent")
        Me.tsMnuItem_NewComponent.Name = "tsMnuItem_NewComponent"
        '
        'tsMnuItem_NewPosition
        '
        Me.tsMnuItem_NewPosition.Image = My.Resources.Resources.tpa3NewPositionHS
        Me.tsMnuItem_NewPosition.Name = "tsMnuItem_NewPosition"
        resources.ApplyResources(Me.tsMnuItem_NewPosition, "tsMnuItem_NewPosition")
        '
        'tsMnuItem_Rename
        '
        Me.tsMnuItem_Rename.Image = My.Resources.Resources.tpa3RenameHS
        Me.tsMnuItem_Rename.Name = "tsMnuItem_Rename"
        resources.ApplyResources(Me.tsMnuItem_Rename, "tsMnuItem_Rename")
        '
        'tsMnuItem_Copy
        '
        Me.tsMnuItem_Copy.Image = My.Resources.Resources.CopyHS
        resources.ApplyResources(Me.tsMnuItem_Copy, "tsMnuItem_Copy")
        Me.tsMnuItem_Copy.Name = "tsMnuItem_Copy"
        '
        'tsMnuItem_Paste
        '
        resources.ApplyResources(Me.tsMnuItem_Paste, "tsMnuItem_Paste")
        Me.tsMnuItem_Paste.Image = My.Resources.Resources.PasteHS
        Me.tsMnuItem_Paste.Name = "tsMnuItem_Paste"
        '
        'tsMnuItem_Delete
        '
        Me.tsMnuItem_Delete.Image = My.Resources.Resources.DeleteHS
        resources.ApplyResources(Me.tsMnuItem_Delete, "tsMnuItem_Delete")
        Me.tsMnuItem_Delete.Name = "tsMnuItem_Delete"
        '
        'panProperties
        '
        resources.ApplyResources(Me.panProperties, "panProperties")
        Me.panProperties.Name = "panProperties"
        '
        'capProperties
        '
        Me.capProperties.ActionIconType = meldeFen.CaptionLabel.enActionIcon.Arrow
        Me.capProperties.BackColor = System.Drawing.SystemColors.ActiveCaption
        resources.ApplyResources(Me.capProperties, "capProperties")
        Me.capProperties.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.capProperties.Name = "capProperties"
        '
        'capTitelLeiste
        '
        Me.capTitelLeiste.ActionIconType = meldeFen.CaptionLabel.enActionIcon.Cross
        Me.capTitelLeiste.BackColor = System.Drawing.SystemColors.ActiveCaption
        resources.ApplyResources(Me.capTitelLeiste, "capTitelLeiste")
        Me.capTitelLeiste.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.capTitelLeiste.Name = "capTitelLeiste"
        '
        'tsProjectExplorer
        '
        Me.tsProjectExplorer.DataBox = Nothing
        resources.ApplyResources(Me.tsProjectExplorer, "tsProjectExplorer")
        Me.tsProjectExplorer.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsProjectExplorer.Name = "tsProjectExplorer"
        Me.tsProjectExplorer.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.tsProjectExplorer.Stretch = True
        '
        'frmProjectExplorer
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.splitWorkArea)
        Me.Controls.Add(Me.tsProjectExplorer)
        Me.Controls.Add(Me.capTitelLeiste)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmProjectExplorer"
        Me.splitWorkArea.Panel1.ResumeLayout(False)
        Me.splitWorkArea.Panel2.ResumeLayout(False)
        Me.splitWorkArea.ResumeLayout(False)
        Me.ContextMenuStrip_DataExplorer.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents capTitelLeiste As meldeFen.CaptionLabel
    Friend WithEvents tsBtnShowHideProjExplorer As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsCboPositions As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents tsBtnNewPosition As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsBtnRenamePosition As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsBtnDeletePosition As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsBtnCopyPosition As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsBtnPastePosition As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsSepSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsBtnAdoptPosition As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents splitWorkArea As System.Windows.Forms.SplitContainer
    Friend WithEvents panProperties As System.Windows.Forms.Panel
    Friend WithEvents capProperties As meldeFen.CaptionLabel
    Friend WithEvents tsProjectExplorer As TPA3.ProjExplToolStrip
    Friend WithEvents tvProjectExplorer As TPA3.ProjExplTreeView
    Friend WithEvents ContextMenuStrip_DataExplorer As ContextMenuStrip
    Friend WithEvents tsMnuItem_NewComponent As ToolStripMenuItem
    Friend WithEvents tsMnuItem_NewPosition As ToolStripMenuItem
    Friend WithEvents tsMnuItem_Rename As ToolStripMenuItem
    Friend WithEvents tsMnuItem_Copy As ToolStripMenuItem
    Friend WithEvents tsMnuItem_Paste As ToolStripMenuItem
    Friend WithEvents tsMnuItem_Delete As ToolStripMenuItem
End Class
