Partial Class HDPrintPreviewDialog
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(HDPrintPreviewDialog))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.tsBtnPrint = New System.Windows.Forms.ToolStripButton
        Me.tsPageSettings = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.tsCboPagesLayout = New System.Windows.Forms.ToolStripComboBox
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.tsBtnFitToPage = New System.Windows.Forms.ToolStripButton
        Me.tsCboZoom = New System.Windows.Forms.ToolStripComboBox
        Me.tsBtnZoomIn = New System.Windows.Forms.ToolStripButton
        Me.tsBtnZoomOut = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.tsLabekPage = New System.Windows.Forms.ToolStripLabel
        Me.tsTxtCurrentPage = New System.Windows.Forms.ToolStripTextBox
        Me.tsLabelTotalPages = New System.Windows.Forms.ToolStripLabel
        Me.tsBtnFirstPage = New System.Windows.Forms.ToolStripButton
        Me.tsBtnPrevPage = New System.Windows.Forms.ToolStripButton
        Me.tsBtnNextPage = New System.Windows.Forms.ToolStripButton
        Me.tsBtnLastPage = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.tsBtnClose = New System.Windows.Forms.ToolStripButton
        Me.PrintPreviewControl1 = New System.Windows.Forms.PrintPreviewControl
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsBtnPrint, Me.tsPageSettings, Me.ToolStripSeparator1, Me.tsCboPagesLayout, Me.ToolStripSeparator2, Me.tsBtnFitToPage, Me.tsCboZoom, Me.tsBtnZoomIn, Me.tsBtnZoomOut, Me.ToolStripSeparator3, Me.tsLabekPage, Me.tsTxtCurrentPage, Me.tsLabelTotalPages, Me.tsBtnFirstPage, Me.tsBtnPrevPage, Me.tsBtnNextPage, Me.tsBtnLastPage, Me.ToolStripSeparator4, Me.tsBtnClose})
        resources.ApplyResources(Me.ToolStrip1, "ToolStrip1")
        Me.ToolStrip1.Name = "ToolStrip1"
        '
        'tsBtnPrint
        '
        Me.tsBtnPrint.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsBtnPrint, "tsBtnPrint")
        Me.tsBtnPrint.Margin = New System.Windows.Forms.Padding(2, 1, 0, 2)
        Me.tsBtnPrint.Name = "tsBtnPrint"
        '
        'tsPageSettings
        '
        Me.tsPageSettings.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsPageSettings, "tsPageSettings")
        Me.tsPageSettings.Margin = New System.Windows.Forms.Padding(2, 1, 0, 2)
        Me.tsPageSettings.Name = "tsPageSettings"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'tsCboPagesLayout
        '
        Me.tsCboPagesLayout.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tsCboPagesLayout.Items.AddRange(New Object() {resources.GetString("tsCboPagesLayout.Items"), resources.GetString("tsCboPagesLayout.Items1"), resources.GetString("tsCboPagesLayout.Items2"), resources.GetString("tsCboPagesLayout.Items3"), resources.GetString("tsCboPagesLayout.Items4"), resources.GetString("tsCboPagesLayout.Items5")})
        Me.tsCboPagesLayout.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.tsCboPagesLayout.Name = "tsCboPagesLayout"
        resources.ApplyResources(Me.tsCboPagesLayout, "tsCboPagesLayout")
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        '
        'tsBtnFitToPage
        '
        Me.tsBtnFitToPage.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsBtnFitToPage, "tsBtnFitToPage")
        Me.tsBtnFitToPage.Name = "tsBtnFitToPage"
        '
        'tsCboZoom
        '
        Me.tsCboZoom.Items.AddRange(New Object() {resources.GetString("tsCboZoom.Items"), resources.GetString("tsCboZoom.Items1"), resources.GetString("tsCboZoom.Items2"), resources.GetString("tsCboZoom.Items3"), resources.GetString("tsCboZoom.Items4"), resources.GetString("tsCboZoom.Items5"), resources.GetString("tsCboZoom.Items6"), resources.GetString("tsCboZoom.Items7"), resources.GetString("tsCboZoom.Items8"), resources.GetString("tsCboZoom.Items9"), resources.GetString("tsCboZoom.Items10")})
        Me.tsCboZoom.Margin = New System.Windows.Forms.Padding(2, 0, 1, 0)
        Me.tsCboZoom.Name = "tsCboZoom"
        resources.ApplyResources(Me.tsCboZoom, "tsCboZoom")
        '
        'tsBtnZoomIn
        '
        Me.tsBtnZoomIn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsBtnZoomIn, "tsBtnZoomIn")
        Me.tsBtnZoomIn.Margin = New System.Windows.Forms.Padding(2, 1, 0, 2)
        Me.tsBtnZoomIn.Name = "tsBtnZoomIn"
        '
        'tsBtnZoomOut
        '
        Me.tsBtnZoomOut.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsBtnZoomOut, "tsBtnZoomOut")
        Me.tsBtnZoomOut.Name = "tsBtnZoomOut"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        resources.ApplyResources(Me.ToolStripSeparator3, "ToolStripSeparator3")
        '
        'tsLabekPage
        '
        Me.tsLabekPage.Margin = New System.Windows.Forms.Padding(2, 1, 0, 2)
        Me.tsLabekPage.Name = "tsLabekPage"
        resources.ApplyResources(Me.tsLabekPage, "tsLabekPage")
        '
        'tsTxtCurrentPage
        '
        Me.tsTxtCurrentPage.Name = "tsTxtCurrentPage"
        resources.ApplyResources(Me.tsTxtCurrentPage, "tsTxtCurrentPage")
        '
        'tsLabelTotalPages
        '
        Me.tsLabelTotalPages.Margin = New System.Windows.Forms.Padding(2, 1, 4, 2)
        Me.tsLabelTotalPages.Name = "tsLabelTotalPages"
        resources.ApplyResources(Me.tsLabelTotalPages, "tsLabelTotalPages")
        '
        'tsBtnFirstPage
        '
        Me.tsBtnFirstPage.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsBtnFirstPage, "tsBtnFirstPage")
        Me.tsBtnFirstPage.Name = "tsBtnFirstPage"
        '
        'tsBtnPrevPage
        '
        Me.tsBtnPrevPage.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsBtnPrevPage, "tsBtnPrevPage")
        Me.tsBtnPrevPage.Name = "tsBtnPrevPage"
        '
        'tsBtnNextPage
        '
        Me.tsBtnNextPage.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsBtnNextPage, "tsBtnNextPage")
        Me.tsBtnNextPage.Name = "tsBtnNextPage"
        '
        'tsBtnLastPage
        '
        Me.tsBtnLastPage.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsBtnLastPage, "tsBtnLastPage")
        Me.tsBtnLastPage.Name = "tsBtnLastPage"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        resources.ApplyResources(Me.ToolStripSeparator4, "ToolStripSeparator4")
        '
        'tsBtnClose
        '
        Me.tsBtnClose.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        resources.ApplyResources(Me.tsBtnClose, "tsBtnClose")
        Me.tsBtnClose.Name = "tsBtnClose"
        '
        'PrintPreviewControl1
        '
        resources.ApplyResources(Me.PrintPreviewControl1, "PrintPreviewControl1")
        Me.PrintPreviewControl1.Name = "PrintPreviewControl1"
        '
        'HDPrintPreviewDialog
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.PrintPreviewControl1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "HDPrintPreviewDialog"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsBtnPrint As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsPageSettings As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsCboPagesLayout As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents PrintPreviewControl1 As System.Windows.Forms.PrintPreviewControl
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsBtnFitToPage As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsCboZoom As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents tsBtnZoomIn As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsBtnZoomOut As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsTxtCurrentPage As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents tsLabelTotalPages As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tsBtnPrevPage As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsBtnNextPage As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsBtnClose As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsBtnFirstPage As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsBtnLastPage As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsLabekPage As System.Windows.Forms.ToolStripLabel

End Class
