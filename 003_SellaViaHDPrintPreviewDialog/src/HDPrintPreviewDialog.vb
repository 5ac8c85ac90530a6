' Shows a print preview of a PrintDocument with a toolbar for page navigation, multi-page layouts,
' zoom, page setup and printing. Assigning Document hooks the document's print events, so each
' preview render counts its pages into _TotalPages. That count drives the " / n" label and the
' page clamping in the navigation handlers. The document's own print controller is held aside
' while the preview owns the document, swapped back in for each real print, and restored when the
' form closes. Window placement, layout choice and zoom are loaded from My.Settings on Load and
' saved on FormClosing.
Imports System.Drawing.Printing
Imports System.Windows.Forms

Public Class HDPrintPreviewDialog

    '--------------------------------------------------------------------------
    '   Members
    '--------------------------------------------------------------------------
    Private _PrintDocument As PrintDocument
    Private _PageSetupDialog As PageSetupDialog
    Private _PrintDialog As PrintDialog
    ''' <summary>
    ''' Number of pages shown at once, taken from the layout combo. It is the step for Previous/Next
    ''' and the amount backed off from the end when a page number is clamped.
    ''' </summary>
    Private _VisiblePages As Integer = 1
    ''' <summary>
    ''' Pages counted during the most recent render pass. It stays 0 until the first pass finishes.
    ''' </summary>
    Private _TotalPages As Integer = 0
    ''' <summary>
    ''' The controller the document had when it was assigned, kept for real printing and for
    ''' restoring at close.
    ''' </summary>
    Private _PrintController As PrintController

    '--------------------------------------------------------------------------
    '   Properties
    '--------------------------------------------------------------------------
    Public Property Document() As PrintDocument
        Get
            Return _PrintDocument
        End Get
        Set(ByVal value As PrintDocument)
            ' The old document is unhooked first, or its render passes would keep updating the
            ' counter and label. On the first assignment _PrintDocument is Nothing and the call
            ' returns at once.
            RemovePrintDocumentHandlers(_PrintDocument)
            _PrintDocument = value
            AddPrintDocumentHandlers(_PrintDocument)
            ' Handlers are attached before the preview gets the document, because rendering the
            ' preview raises the print events that count the pages. Mono's preview control puts its
            ' preview controller into the document only if the document has no status-dialog
            ' controller (as Mono's PrintDialog leaves it) and keeps it there, so the document's own
            ' controller is kept for printing and given back when the form closes.
            _PrintController = value?.PrintController
            If value IsNot Nothing Then value.PrintController = Nothing
            PrintPreviewControl1.Document = _PrintDocument
        End Set
    End Property

    Public Property PageSetupDialog() As PageSetupDialog
        Get
            ' Created on first use, so callers can configure it through this property or replace
            ' it with the setter.
            If _PageSetupDialog Is Nothing Then
                _PageSetupDialog = New PageSetupDialog
            End If
            Return _PageSetupDialog
        End Get
        Set(ByVal value As PageSetupDialog)
            _PageSetupDialog = value
        End Set
    End Property

    Public Property PrintDialog() As PrintDialog
        Get
            If _PrintDialog Is Nothing Then
                _PrintDialog = New PrintDialog()

            End If
            Return _PrintDialog
        End Get
        Set(ByVal value As PrintDialog)
            _PrintDialog = value
        End Set
    End Property

    Public ReadOnly Property PrintPreviewControl() As PrintPreviewControl
        Get
            Return PrintPreviewControl1
        End Get
    End Property

    Public Property UseAntiAlias() As Boolean
        Get
            Return PrintPreviewControl1.UseAntiAlias
        End Get
        Set(ByVal value As Boolean)
            PrintPreviewControl1.UseAntiAlias = value
        End Set
    End Property

    '--------------------------------------------------------------------------
    '   PrintDocument Events
    '--------------------------------------------------------------------------
    Private Sub AddPrintDocumentHandlers(ByVal printDoc As PrintDocument)
        If printDoc Is Nothing Then Exit Sub
        AddHandler printDoc.BeginPrint, AddressOf PrintDoc_BeginPrint
        AddHandler printDoc.EndPrint, AddressOf PrintDoc_EndPrint
        AddHandler printDoc.PrintPage, AddressOf PrintDoc_PrintPage
    End Sub

    Private Sub RemovePrintDocumentHandlers(ByVal printDoc As PrintDocument)
        If printDoc Is Nothing Then Exit Sub
        RemoveHandler printDoc.BeginPrint, AddressOf PrintDoc_BeginPrint
        RemoveHandler printDoc.EndPrint, AddressOf PrintDoc_EndPrint
        RemoveHandler printDoc.PrintPage, AddressOf PrintDoc_PrintPage
    End Sub

    Private Sub PrintDoc_BeginPrint(ByVal sender As Object, ByVal pea As PrintEventArgs)
        ' Reset at the start of every pass, because page setup changes, preview re-renders and
        ' real prints all raise these events again. Without the reset the counts would add up
        ' across passes.
        _TotalPages = 0
    End Sub

    Private Sub PrintDoc_EndPrint(ByVal sender As Object, ByVal pea As PrintEventArgs)
        ' After five PrintPage events the label reads " / 5".
        Me.tsLabelTotalPages.Text = " / " & _TotalPages.ToString
    End Sub

    Private Sub PrintDoc_PrintPage(ByVal sender As Object, ByVal ppea As PrintPageEventArgs)
        _TotalPages += 1
    End Sub

    '--------------------------------------------------------------------------
    '   Constructor
    '--------------------------------------------------------------------------
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        AddHandler PrintPreviewControl1.StartPageChanged, AddressOf PrintPreviewControl1_StartPageChanged
        ' Setting index 0 raises SelectedIndexChanged, which sets a 1×1 grid and _VisiblePages =
        ' 1.
        tsCboPagesLayout.SelectedIndex = 0
    End Sub

   
    Private Sub PrintPreviewControl1_StartPageChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' StartPage is zero-based while the box is one-based, so StartPage 4 displays "5".
        Dim CurrentPage As Integer = PrintPreviewControl1.StartPage + 1
        tsTxtCurrentPage.Text = CurrentPage.ToString
    End Sub

    Private Sub tsTxtCurrentPage_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsTxtCurrentPage.Leave
        Dim CurPageNum As Integer
        If Int32.TryParse(Me.tsTxtCurrentPage.Text, CurPageNum) Then
            Try
                ' Converts the typed one-based number to zero-based, then clamps it. With 10 pages
                ' and 4 visible, typing "15" gives 14, which exceeds 10, so StartPage becomes 6
                ' and the last four pages show. Text that is not an integer is ignored, and errors
                ' from the StartPage setter are swallowed.
                CurPageNum -= 1
                If CurPageNum < 0 Then CurPageNum = 0
                If CurPageNum > _TotalPages Then CurPageNum = _TotalPages - _VisiblePages
                PrintPreviewControl1.StartPage = CurPageNum
            Catch ex As Exception

            End Try
        End If
    End Sub

    Private Sub tsTxtCurrentPage_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tsTxtCurrentPage.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter reuses the Leave logic, then moves focus to the toolbar so the box gives up
            ' focus.
            tsTxtCurrentPage_Leave(tsTxtCurrentPage, EventArgs.Empty)
            ToolStrip1.Focus()
        End If
    End Sub

    Private Sub tsCboPagesLayout_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsCboPagesLayout.SelectedIndexChanged
        ' Maps a combo index to a page count. Any other index, including -1 when nothing is
        ' selected, leaves the layout unchanged.
        Dim ViewLayoutValues As New Hashtable
        ViewLayoutValues.Add(0, 1)
        ViewLayoutValues.Add(1, 2)
        ViewLayoutValues.Add(2, 3)
        ViewLayoutValues.Add(3, 4)
        ViewLayoutValues.Add(4, 6)
        ViewLayoutValues.Add(5, 8)

        Dim SelIndex As Integer = tsCboPagesLayout.SelectedIndex
        If ViewLayoutValues.ContainsKey(SelIndex) = True Then
            _VisiblePages = CInt(ViewLayoutValues(SelIndex))
            With PrintPreviewControl1
                ' Rows × Columns equals the page count, so 6 pages become 2 rows of 3.
                Select Case _VisiblePages
                    Case 1
                        .Rows = 1
                        .Columns = 1
                    Case 2
                        .Rows = 1
                        .Columns = 2
                    Case 3
                        .Rows = 1
                        .Columns = 3
                    Case 4
                        .Rows = 2
                        .Columns = 2
                    Case 6
                        .Rows = 2
                        .Columns = 3
                    Case 8
                        .Rows = 2
                        .Columns = 4
                    Case Else
                        .Rows = 1
                        .Columns = 1
                End Select
            End With
            ToolStrip1.Focus()
        End If
    End Sub

    Private Sub tsBtnFitToPage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsBtnFitToPage.Click
        ' Fitting turns on AutoZoom, and UpdateZoomValue then selects the first zoom entry.
        PrintPreviewControl1.AutoZoom = True
        UpdateZoomValue()
    End Sub

    Private Sub tsCboZoom_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsCboZoom.Leave
        ' The first entry stands for automatic fitting. UpdateZoomValue selects index 0 whenever
        ' AutoZoom is on, which keeps the two in step.
        If tsCboZoom.SelectedIndex = 0 Then
            PrintPreviewControl1.AutoZoom = True
            UpdateZoomValue()
            Exit Sub
        End If
        Dim ZoomValue As Double
        ' The "%" is stripped, so "150%" and "150" both give a zoom of 1.5. Double.TryParse reads
        ' the current culture, and text that fails to parse leaves the zoom unchanged.
        Dim ZoomText As String = tsCboZoom.Text.Replace("%", "")
        If Double.TryParse(ZoomText, ZoomValue) Then
            Try
                PrintPreviewControl1.Zoom = ZoomValue / 100
            Catch ex As Exception
            End Try
            UpdateZoomValue()
        End If
    End Sub

    Private Sub tsCboZoom_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsCboZoom.Enter
        PrintPreviewControl1.AutoZoom = False
    End Sub

    Private Sub tsBtnZoomIn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsBtnZoomIn.Click
        ' Items from index 1 onward are scanned in list order, and the first value above the
        ' current zoom is taken, which assumes ascending items. For example, at zoom 0.8 with
        ' entries 75% and 100%, the zoom becomes 1.0. If no entry is larger, nothing changes.
        Dim CurZoomValue As Double = PrintPreviewControl1.Zoom * 100
        For I As Integer = 1 To tsCboZoom.Items.Count - 1
            Dim mItem As Object = tsCboZoom.Items(I)
            Dim NewZoomText As String = CStr(mItem).Replace("%", "")
            Dim NewZoomValue As Double
            If Double.TryParse(NewZoomText, NewZoomValue) Then
                If NewZoomValue > CurZoomValue Then
                    Try
                        PrintPreviewControl1.AutoZoom = False
                        PrintPreviewControl1.Zoom = NewZoomValue / 100
                        UpdateZoomValue()
                    Catch ex As Exception
                    End Try
                    Exit For
                End If
            End If
        Next
    End Sub

    Private Sub tsBtnZoomOut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsBtnZoomOut.Click
        Dim CurZoomValue As Double = PrintPreviewControl1.Zoom * 100
        ' The scan runs in reverse and stops at the first entry below the current zoom, which for
        ' an ascending list is the nearest smaller step.
        For I As Integer = tsCboZoom.Items.Count - 1 To 1 Step -1
            Dim mItem As Object = tsCboZoom.Items(I)
            Dim NewZoomText As String = CStr(mItem).Replace("%", "")
            Dim NewZoomValue As Double
            If Double.TryParse(NewZoomText, NewZoomValue) Then
                If NewZoomValue < CurZoomValue Then
                    Try
                        PrintPreviewControl1.AutoZoom = False
                        PrintPreviewControl1.Zoom = NewZoomValue / 100
                        UpdateZoomValue()
                    Catch ex As Exception
                    End Try
                    Exit For
                End If
            End If
        Next
    End Sub

    Private Sub tsBtnPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsBtnPrint.Click
        ' Reading PrintDialog creates the dialog on first use.
        PrintDialog.Document = _PrintDocument
        If PrintDialog.ShowDialog() = DialogResult.OK Then
            ' The preview controller currently in the document is saved, and the original
            ' controller is put in for the real print. The preview controller is then restored so
            ' later previews still render into the control. Print errors appear in a message box,
            ' and because the Catch takes every exception, the restore always runs.
            Dim previewController As PrintController = _PrintDocument.PrintController
            _PrintDocument.PrintController = _PrintController
            Try
                _PrintDocument.Print()
            Catch ex As Exception
                MessageBox.Show(Me, ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)

            End Try
            _PrintDocument.PrintController = previewController
        End If
    End Sub

    Private Sub tsPageSettings_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsPageSettings.Click
        Me.PageSetupDialog.Document = _PrintDocument
        If Me.PageSetupDialog.ShowDialog = DialogResult.OK Then
            ' Page settings change the layout, so the preview is rendered again, and that pass
            ' recounts the pages.
            Me.PrintPreviewControl1.InvalidatePreview()
        End If
    End Sub

    Private Sub tsNavigatePage_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
                                                                   Handles tsBtnPrevPage.Click, _
                                                                    tsBtnNextPage.Click, _
                                                                    tsBtnFirstPage.Click, _
                                                                    tsBtnLastPage.Click
        ' All four buttons share this handler, and sender tells them apart. With 10 pages and 4
        ' visible, Next from StartPage 8 gives 12, which is past 9, so StartPage clamps to 6.
        ' Previous from 2 gives -2, which clamps to 0.
        Dim CurPageNum As Integer = PrintPreviewControl1.StartPage
        If CType(sender, ToolStripButton) Is tsBtnNextPage Then
            CurPageNum += _VisiblePages
        ElseIf CType(sender, ToolStripButton) Is tsBtnPrevPage Then
            CurPageNum -= _VisiblePages
        ElseIf CType(sender, ToolStripButton) Is tsBtnFirstPage Then
            CurPageNum = 0
        ElseIf CType(sender, ToolStripButton) Is tsBtnLastPage Then
            CurPageNum = _TotalPages - 1
        End If
        Try
            If CurPageNum < 0 Then CurPageNum = 0
            If CurPageNum > _TotalPages - 1 Then CurPageNum = _TotalPages - _VisiblePages
            PrintPreviewControl1.StartPage = CurPageNum
        Catch ex As Exception

        End Try

    End Sub

    '--------------------------------------------------------------------------
    '   ComboBox tsCboZoom
    '--------------------------------------------------------------------------
    Private Sub tsCboZoom_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsCboZoom.SelectedIndexChanged
        ' A selection is applied at once through the Leave logic, which does not use its sender.
        tsCboZoom_Leave(Nothing, EventArgs.Empty)
        ToolStrip1.Focus()
    End Sub

    Private Sub tsCboZoom_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tsCboZoom.KeyDown
        If e.KeyCode = Keys.Enter Then
            tsCboZoom_Leave(Nothing, EventArgs.Empty)
        End If
    End Sub

    '--------------------------------------------------------------------------
    '   Others
    '--------------------------------------------------------------------------
    Private Sub UpdateZoomValue()
        ' A zoom of 1.5 formats as "150.0", which ends in 0, so the box shows "150%". A zoom of
        ' 0.333 shows "33.3%".
        If PrintPreviewControl1.AutoZoom Then
            tsCboZoom.SelectedIndex = 0
        Else
            Dim ZoomText As String = "{0:F1}"
            Dim ZoomValue As Double = PrintPreviewControl1.Zoom * 100
            Dim TestText As String = String.Format(ZoomText, ZoomValue)
            If TestText.EndsWith("0") Then
                ZoomText = "{0:F0}"
            Else
                ZoomText = "{0:F1}"
            End If
            tsCboZoom.Text = String.Format(ZoomText, ZoomValue) & "%"
        End If
    End Sub

    Private Sub tsBtnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsBtnClose.Click
        Me.Close()
    End Sub

    Private Sub HDPrintPreviewDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Restores the last session. Setting the layout index raises SelectedIndexChanged, and
        ' AutoZoom is set after Zoom so the saved AutoZoom flag is the one that holds.
        Me.WindowState = My.Settings.WindowState
        Me.Location = My.Settings.Location
        Me.Size = My.Settings.Size
        Me.tsCboPagesLayout.SelectedIndex = My.Settings.PageViewLayout_SelIndex
        Me.PrintPreviewControl1.Zoom = My.Settings.ZoomFactor
        Me.PrintPreviewControl1.AutoZoom = My.Settings.AutoZoom
        UpdateZoomValue()
    End Sub

    Private Sub PrintPreviewDialogPlus_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Detaches the handlers and hands the document back its original controller, so it prints
        ' normally once this form is gone.
        RemovePrintDocumentHandlers(_PrintDocument)
        If _PrintDocument IsNot Nothing Then _PrintDocument.PrintController = _PrintController
        My.Settings.WindowState = Me.WindowState
        ' Bounds are saved only in the Normal state, so a maximized or minimized window does not
        ' overwrite the restore position and size.
        If Me.WindowState = FormWindowState.Normal Then
            My.Settings.Location = Me.Location
            My.Settings.Size = Me.Size
        End If
        My.Settings.PageViewLayout_SelIndex = tsCboPagesLayout.SelectedIndex
        My.Settings.ZoomFactor = Me.PrintPreviewControl1.Zoom
        My.Settings.AutoZoom = Me.PrintPreviewControl1.AutoZoom
        My.Settings.Save()
    End Sub


End Class
