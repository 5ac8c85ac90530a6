<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmResults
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmResults))
    Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Me.lstResults = New System.Windows.Forms.ListView()
    Me.colNum = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
    Me.colValue = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
    Me.colResult = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
    Me.dgvResults = New System.Windows.Forms.DataGridView()
    Me.panResults = New System.Windows.Forms.Panel()
    Me.picAnchor = New System.Windows.Forms.PictureBox()
    Me.dgvCalcResults = New System.Windows.Forms.DataGridView()
    Me.panErrors = New System.Windows.Forms.Panel()
    Me.linkErrorInfo = New System.Windows.Forms.LinkLabel()
    Me.lblErrorIcon = New System.Windows.Forms.Label()
    Me.lblErrorText = New System.Windows.Forms.Label()
    Me.lblResultsViewMode = New System.Windows.Forms.Label()
    Me.lblDockHelper = New System.Windows.Forms.Label()
    Me.dgvPrintResults = New System.Windows.Forms.DataGridView()
    CType(Me.dgvResults, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.panResults.SuspendLayout()
    CType(Me.picAnchor, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.dgvCalcResults, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.panErrors.SuspendLayout()
    CType(Me.dgvPrintResults, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'lstResults
    '
    Me.lstResults.BackColor = System.Drawing.SystemColors.Window
    Me.lstResults.BorderStyle = System.Windows.Forms.BorderStyle.None
    Me.lstResults.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colNum, Me.colValue, Me.colResult})
    resources.ApplyResources(Me.lstResults, "lstResults")
    Me.lstResults.FullRowSelect = True
    Me.lstResults.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
    Me.lstResults.Name = "lstResults"
    Me.lstResults.Scrollable = False
    Me.lstResults.ShowItemToolTips = True
    Me.lstResults.UseCompatibleStateImageBehavior = False
    Me.lstResults.View = System.Windows.Forms.View.Details
    '
    'colNum
    '
    resources.ApplyResources(Me.colNum, "colNum")
    '
    'colValue
    '
    resources.ApplyResources(Me.colValue, "colValue")
    '
    'colResult
    '
    resources.ApplyResources(Me.colResult, "colResult")
    '
    'dgvResults
    '
    Me.dgvResults.AllowUserToAddRows = False
    Me.dgvResults.AllowUserToDeleteRows = False
    Me.dgvResults.AllowUserToOrderColumns = True
    Me.dgvResults.BackgroundColor = System.Drawing.Color.White
    Me.dgvResults.BorderStyle = System.Windows.Forms.BorderStyle.None
    DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
    DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Control
    DataGridViewCellStyle8.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
    DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.WindowText
    DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
    DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
    DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
    Me.dgvResults.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle8
    Me.dgvResults.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
    DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
    DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Window
    DataGridViewCellStyle9.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
    DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.ControlText
    DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
    DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
    DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
    Me.dgvResults.DefaultCellStyle = DataGridViewCellStyle9
    resources.ApplyResources(Me.dgvResults, "dgvResults")
    Me.dgvResults.MultiSelect = False
    Me.dgvResults.Name = "dgvResults"
    Me.dgvResults.ReadOnly = True
    Me.dgvResults.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
    '
    'panResults
    '
    resources.ApplyResources(Me.panResults, "panResults")
    Me.panResults.BackColor = System.Drawing.SystemColors.Window
    Me.panResults.Controls.Add(Me.lstResults)
    Me.panResults.Controls.Add(Me.picAnchor)
    Me.panResults.Name = "panResults"
    '
    'picAnchor
    '
    Me.picAnchor.BackColor = System.Drawing.Color.Transparent
    resources.ApplyResources(Me.picAnchor, "picAnchor")
    Me.picAnchor.Name = "picAnchor"
    Me.picAnchor.TabStop = False
    '
    'dgvCalcResults
    '
    Me.dgvCalcResults.AllowUserToAddRows = False
    Me.dgvCalcResults.AllowUserToDeleteRows = False
    Me.dgvCalcResults.AllowUserToResizeRows = False
    Me.dgvCalcResults.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCellsExceptHeaders
    Me.dgvCalcResults.BackgroundColor = System.Drawing.Color.White
    Me.dgvCalcResults.BorderStyle = System.Windows.Forms.BorderStyle.None
    Me.dgvCalcResults.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
    DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
    DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
    DataGridViewCellStyle1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
    DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
    DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
    DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
    DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
    Me.dgvCalcResults.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
    Me.dgvCalcResults.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
    Me.dgvCalcResults.ColumnHeadersVisible = False
    DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
    DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Window
    DataGridViewCellStyle6.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
    DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.ControlText
    DataGridViewCellStyle6.Padding = New System.Windows.Forms.Padding(2, 0, 2, 0)
    DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Window
    DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.ControlText
    DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
    Me.dgvCalcResults.DefaultCellStyle = DataGridViewCellStyle6
    Me.dgvCalcResults.GridColor = System.Drawing.SystemColors.Control
    resources.ApplyResources(Me.dgvCalcResults, "dgvCalcResults")
    Me.dgvCalcResults.MultiSelect = False
    Me.dgvCalcResults.Name = "dgvCalcResults"
    Me.dgvCalcResults.ReadOnly = True
    DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
    DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
    DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
    DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
    DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Control
    DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.WindowText
    DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
    Me.dgvCalcResults.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
    Me.dgvCalcResults.RowHeadersVisible = False
    DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
    Me.dgvCalcResults.RowsDefaultCellStyle = DataGridViewCellStyle3
    Me.dgvCalcResults.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
    '
    'panErrors
    '
    Me.panErrors.BackColor = System.Drawing.SystemColors.Window
    Me.panErrors.Controls.Add(Me.linkErrorInfo)
    Me.panErrors.Controls.Add(Me.lblErrorIcon)
    Me.panErrors.Controls.Add(Me.lblErrorText)
    resources.ApplyResources(Me.panErrors, "panErrors")
    Me.panErrors.Name = "panErrors"
    '
    'linkErrorInfo
    '
    Me.linkErrorInfo.BackColor = System.Drawing.Color.Transparent
    Me.linkErrorInfo.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
    resources.ApplyResources(Me.linkErrorInfo, "linkErrorInfo")
    Me.linkErrorInfo.Name = "linkErrorInfo"
    Me.linkErrorInfo.TabStop = True
    '
    'lblErrorIcon
    '
    Me.lblErrorIcon.BackColor = System.Drawing.Color.Transparent
    resources.ApplyResources(Me.lblErrorIcon, "lblErrorIcon")
    Me.lblErrorIcon.Name = "lblErrorIcon"
    '
    'lblErrorText
    '
    resources.ApplyResources(Me.lblErrorText, "lblErrorText")
    Me.lblErrorText.BackColor = System.Drawing.Color.Transparent
    Me.lblErrorText.ForeColor = System.Drawing.Color.Red
    Me.lblErrorText.Name = "lblErrorText"
    '
    'lblResultsViewMode
    '
    Me.lblResultsViewMode.BackColor = System.Drawing.SystemColors.InactiveCaption
    resources.ApplyResources(Me.lblResultsViewMode, "lblResultsViewMode")
    Me.lblResultsViewMode.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
    Me.lblResultsViewMode.Name = "lblResultsViewMode"
    '
    'lblDockHelper
    '
    resources.ApplyResources(Me.lblDockHelper, "lblDockHelper")
    Me.lblDockHelper.Name = "lblDockHelper"
    '
    'dgvPrintResults
    '
    Me.dgvPrintResults.AllowUserToAddRows = False
    Me.dgvPrintResults.AllowUserToDeleteRows = False
    Me.dgvPrintResults.AllowUserToOrderColumns = True
    Me.dgvPrintResults.BackgroundColor = System.Drawing.Color.White
    Me.dgvPrintResults.BorderStyle = System.Windows.Forms.BorderStyle.None
    DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
    DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
    DataGridViewCellStyle4.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
    DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
    DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
    DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
    DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
    Me.dgvPrintResults.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
    Me.dgvPrintResults.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
    DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
    DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
    DataGridViewCellStyle5.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
    DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.ControlText
    DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
    DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
    DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
    Me.dgvPrintResults.DefaultCellStyle = DataGridViewCellStyle5
    resources.ApplyResources(Me.dgvPrintResults, "dgvPrintResults")
    Me.dgvPrintResults.MultiSelect = False
    Me.dgvPrintResults.Name = "dgvPrintResults"
    Me.dgvPrintResults.ReadOnly = True
    Me.dgvPrintResults.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
    '
    'frmResults
    '
    resources.ApplyResources(Me, "$this")
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BackColor = System.Drawing.Color.White
    Me.Controls.Add(Me.panResults)
    Me.Controls.Add(Me.lblDockHelper)
    Me.Controls.Add(Me.panErrors)
    Me.Controls.Add(Me.dgvCalcResults)
    Me.Controls.Add(Me.dgvPrintResults)
    Me.Controls.Add(Me.dgvResults)
    Me.Controls.Add(Me.lblResultsViewMode)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
    Me.Name = "frmResults"
    CType(Me.dgvResults, System.ComponentModel.ISupportInitialize).EndInit()
    Me.panResults.ResumeLayout(False)
    CType(Me.picAnchor, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.dgvCalcResults, System.ComponentModel.ISupportInitialize).EndInit()
    Me.panErrors.ResumeLayout(False)
    CType(Me.dgvPrintResults, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents lstResults As System.Windows.Forms.ListView
  Friend WithEvents colResult As System.Windows.Forms.ColumnHeader
  Friend WithEvents colValue As System.Windows.Forms.ColumnHeader
  Friend WithEvents colNum As System.Windows.Forms.ColumnHeader
  Friend WithEvents dgvResults As System.Windows.Forms.DataGridView
  Friend WithEvents panResults As System.Windows.Forms.Panel
  Friend WithEvents picAnchor As System.Windows.Forms.PictureBox
  Friend WithEvents lblResultsViewMode As System.Windows.Forms.Label
  Friend WithEvents lblDockHelper As System.Windows.Forms.Label
  Friend WithEvents dgvPrintResults As System.Windows.Forms.DataGridView
  Friend WithEvents lblErrorText As System.Windows.Forms.Label
  Friend WithEvents panErrors As System.Windows.Forms.Panel
  Friend WithEvents lblErrorIcon As System.Windows.Forms.Label
  Friend WithEvents linkErrorInfo As System.Windows.Forms.LinkLabel
  Friend WithEvents dgvCalcResults As System.Windows.Forms.DataGridView
End Class
