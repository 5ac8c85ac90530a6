' Builds the right-click menus for the preview and results panes by copying their toolstrip
' buttons, and routes each menu click back to the button it was copied from. Menu items for view
' switching check the current ViewMode and pass the matching preview or results button to
' tsBtnView_Click. The five Ankerdicke items work as one exclusive choice that sets the shared
' anchor symbol thickness and redraws the preview. The remaining handlers open the update dialog
' and the culture-specific log, and Dispose releases the designer components.
Option Strict Off
Option Explicit On

Imports System.Threading
Imports System.IO
Imports System.Reflection
Imports System.ComponentModel
Imports SellaVia.Update.WpfDialog
Imports SellaVia.SoftRegAuto

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Variables"
#Region "Private"
#End Region
#End Region
#Region "Properties"
#End Region

#Region "Controls"
#Region "Winodws Form Designer"
    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The five anchor thickness choices, all handled by Ankerdicke1_Click; their Text must hold a
    ''' number, because that text is parsed into the thickness value.
    ''' </summary>
    Friend WithEvents Ankerdicke1 As ToolStripMenuItem
    Friend WithEvents Ankerdicke2 As ToolStripMenuItem
    Friend WithEvents Ankerdicke3 As ToolStripMenuItem
    Friend WithEvents Ankerdicke4 As ToolStripMenuItem
    Friend WithEvents Ankerdicke5 As ToolStripMenuItem
#End Region

#End Region

#Region "Form Events"

    ''' <summary>
    ''' Rebuilds both context menus from scratch, so it can be called again whenever the toolstrips
    ''' change; clearing first stops entries being added twice.
    ''' </summary>
    Private Sub SetContextMenus()
        Dim CM_Preview As ContextMenuStrip = ContextMenuStrip_Preview
        Dim CM_Results As ContextMenuStrip = ContextMenuStrip_Results

        CM_Preview.Items.Clear()
        CM_Results.Items.Clear()

        Dim itm As ToolStripItem
        Dim sPre As String = "ContextMenu_"

        ' The right toolstrip is read from last to first, so the menu lists its buttons in the
        ' order they appear on screen. The left toolstrip follows after a separator in its own
        ' order.
        For i As Integer = tsPreviewRight.Items.Count - 1 To 0 Step -1
            itm = tsPreviewRight.Items.Item(i)
            If TypeOf itm Is ToolStripSeparator Then
                CM_Preview.Items.Add(New ToolStripSeparator)
                ' Each copy is named "ContextMenu_" plus the source item's name; the click
                ' handlers find the source button by removing this prefix, so the naming must not
                ' change.
                CM_Preview.Items(CM_Preview.Items.Count - 1).Name = sPre & itm.Name
            ElseIf TypeOf itm Is ToolStripLabel Then

            Else
                ' A menu copy takes only the button's tooltip text and image, not its click
                ' handler, so clicks are sent back through tsContextMenuPreview_Click.
                CM_Preview.Items.Add(itm.ToolTipText, itm.Image)
                CM_Preview.Items(CM_Preview.Items.Count - 1).Name = sPre & itm.Name
                If CM_Preview.Items(CM_Preview.Items.Count - 1).Name = "ContextMenu_" & tsBtnPreviewFlipView.Name Then
                    ' The flip entry takes the button's Enabled state only at the moment the menu
                    ' is built; later changes to the button show up only after this method runs
                    ' again.
                    CM_Preview.Items(CM_Preview.Items.Count - 1).Enabled = tsBtnPreviewFlipView.Enabled
                End If

            End If
        Next

        CM_Preview.Items.Add(New ToolStripSeparator)
        For Each itm In tsPreviewLeft.Items
            If TypeOf itm Is ToolStripSeparator Then
                CM_Preview.Items.Add(New ToolStripSeparator)
                CM_Preview.Items(CM_Preview.Items.Count - 1).Name = sPre & itm.Name
            ElseIf TypeOf itm Is ToolStripLabel Then

            Else
                CM_Preview.Items.Add(itm.ToolTipText, itm.Image)
                CM_Preview.Items(CM_Preview.Items.Count - 1).Name = sPre & itm.Name
            End If
        Next


        For i As Integer = tsResultsRight.Items.Count - 1 To 0 Step -1
            itm = tsResultsRight.Items.Item(i)
            If TypeOf itm Is ToolStripSeparator Then
                CM_Results.Items.Add(New ToolStripSeparator)
                CM_Results.Items(CM_Results.Items.Count - 1).Name = sPre & itm.Name
            ElseIf TypeOf itm Is ToolStripLabel Then

            Else
                CM_Results.Items.Add(itm.ToolTipText, itm.Image)
                CM_Results.Items(CM_Results.Items.Count - 1).Name = sPre & itm.Name
                If CM_Results.Items(CM_Results.Items.Count - 1).Name = "ContextMenu_" & tsBtnResultsFlipView.Name Then
                    CM_Results.Items(CM_Results.Items.Count - 1).Enabled = tsBtnResultsFlipView.Enabled
                End If

            End If
        Next

        CM_Results.Items.Add(New ToolStripSeparator)
        For Each itm In tsResultsLeft.Items
            If TypeOf itm Is ToolStripSeparator Then
                CM_Results.Items.Add(New ToolStripSeparator)
                CM_Results.Items(CM_Results.Items.Count - 1).Name = sPre & itm.Name
            ElseIf TypeOf itm Is ToolStripLabel Then

            Else
                CM_Results.Items.Add(itm.ToolTipText, itm.Image)
                CM_Results.Items(CM_Results.Items.Count - 1).Name = sPre & itm.Name
            End If
        Next

        ' The menu items are new objects on every rebuild, so handlers attached here never pile up
        ' on the same item.
        For Each itm In CM_Preview.Items
            AddHandler itm.Click, AddressOf tsContextMenuPreview_Click
            Select Case itm.Name
                Case sPre & "tsBtnPreviewSplittedView"
                    ' Only the shortcut text is set, not ShortcutKeys, so these strings are labels
                    ' for display; the keys themselves must be handled elsewhere.
                    CType(itm, ToolStripMenuItem).ShortcutKeyDisplayString = "Ctrl+S"
                Case sPre & "tsBtnPreviewFullView"
                    CType(itm, ToolStripMenuItem).ShortcutKeyDisplayString = "Ctrl+D"
                Case sPre & "tsBtnPreviewFullScreen"
                    CType(itm, ToolStripMenuItem).ShortcutKeyDisplayString = "Ctrl+F"
                Case sPre & "tsBtnPreviewFlipView"
                    CType(itm, ToolStripMenuItem).ShortcutKeyDisplayString = "Ctrl+G"
                Case sPre & "tsBtnTextSize"
                    CType(itm, ToolStripMenuItem).ShortcutKeyDisplayString = "Ctrl+T"
                Case sPre & "tsBtnLoadSymbolSize"
                    CType(itm, ToolStripMenuItem).ShortcutKeyDisplayString = "Ctrl+L"
                Case sPre & "tsBtnAnchorSymbolSize"
                    CType(itm, ToolStripMenuItem).ShortcutKeyDisplayString = "Ctrl+A"
            End Select
        Next

        For Each itm In CM_Results.Items
            AddHandler itm.Click, AddressOf tsContextMenuResults_Click
            Select Case itm.Name
                Case sPre & "tsBtnResultsSplittedView"
                    CType(itm, ToolStripMenuItem).ShortcutKeyDisplayString = "Ctrl+S"
                Case sPre & "tsBtnResultsFullView"
                    CType(itm, ToolStripMenuItem).ShortcutKeyDisplayString = "Ctrl+D"
                Case sPre & "tsBtnResultsFullScreen"
                    CType(itm, ToolStripMenuItem).ShortcutKeyDisplayString = "Ctrl+F"
                Case sPre & "tsBtnResultsFlipView"
                    CType(itm, ToolStripMenuItem).ShortcutKeyDisplayString = "Ctrl+G"
            End Select
        Next

    End Sub
    ''' <summary>
    ''' Finds the toolstrip button whose prefixed name matches the clicked entry and runs it with
    ''' PerformClick. The left strip is searched before the right one, so if a name occurs in both,
    ''' the left button wins. If nothing matches, nothing happens.
    ''' </summary>
    Private Sub tsContextMenuPreview_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim itm As ToolStripItem = CType(sender, ToolStripItem)
        Dim sPre As String = "ContextMenu_"

        For Each itmX As ToolStripItem In tsPreviewLeft.Items
            If itm.Name = sPre & itmX.Name Then
                ' Separator copies also carry prefixed names, so this check stops a click being
                ' passed to a separator.
                If Not TypeOf itmX Is ToolStripSeparator Then
                    itmX.PerformClick()
                    Return
                End If
            End If
        Next

        For Each itmX As ToolStripItem In tsPreviewRight.Items
            If itm.Name = sPre & itmX.Name Then
                If Not TypeOf itmX Is ToolStripSeparator Then
                    itmX.PerformClick()
                    Return
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Same lookup as the preview handler, applied to the results toolstrips, with the left strip
    ''' again searched first.
    ''' </summary>
    Private Sub tsContextMenuResults_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim itm As ToolStripItem = CType(sender, ToolStripItem)
        Dim sPre As String = "ContextMenu_"

        For Each itmX As ToolStripItem In tsResultsLeft.Items
            If itm.Name = sPre & itmX.Name Then
                If Not TypeOf itmX Is ToolStripSeparator Then
                    itmX.PerformClick()
                    Return
                End If
            End If
        Next

        For Each itmX As ToolStripItem In tsResultsRight.Items
            If itm.Name = sPre & itmX.Name Then
                If Not TypeOf itmX Is ToolStripSeparator Then
                    itmX.PerformClick()
                    Return
                End If
            End If
        Next
    End Sub


    ''' <summary>
    ''' EventArgs.Empty is passed because the button handler does not rely on the menu's event data.
    ''' </summary>
    Private Sub PreviewTextSizeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PreviewTextSizeToolStripMenuItem.Click
        tsBtnDimLineTextSize_Click(sender, EventArgs.Empty)
    End Sub

    Private Sub PreviewLoadSymbolSizeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PreviewLoadSymbolSizeToolStripMenuItem.Click
        tsBtnLoadSymbolSize_Click(sender, EventArgs.Empty)
    End Sub

    Private Sub PreviewAnchorSymbolSizeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PreviewAnchorSymbolSizeToolStripMenuItem.Click
        tsBtnAnchorSymbolSize_Click(sender, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Sends the command to the preview or results button, depending on which pane is currently
    ''' maximized. In Standard mode no case matches and the click does nothing.
    ''' </summary>
    Private Sub PreviewSplittedViewToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PreviewSplittedViewToolStripMenuItem.Click
        Select Case ViewMode
            Case enViewMode.PreviewFullView, enViewMode.PreviewFullScreen
                tsBtnView_Click(tsBtnPreviewSplittedView, EventArgs.Empty)
            Case enViewMode.ResultsFullView, enViewMode.ResultsFullScreen
                tsBtnView_Click(tsBtnResultsSplittedView, EventArgs.Empty)
        End Select
    End Sub

    ''' <summary>
    ''' Unlike splitted view, Standard mode is handled here and goes to the preview button; for
    ''' example, Standard leads to tsBtnPreviewFullView, while ResultsFullScreen leads to
    ''' tsBtnResultsFullView.
    ''' </summary>
    Private Sub PreviewFullViewToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PreviewFullViewToolStripMenuItem.Click
        Select Case ViewMode
            Case enViewMode.Standard, enViewMode.PreviewFullView, enViewMode.PreviewFullScreen
                tsBtnView_Click(tsBtnPreviewFullView, EventArgs.Empty)
            Case enViewMode.ResultsFullView, enViewMode.ResultsFullScreen
                tsBtnView_Click(tsBtnResultsFullView, EventArgs.Empty)
        End Select
    End Sub

    Private Sub PreviewFullScreenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PreviewFullScreenToolStripMenuItem.Click
        Select Case ViewMode
            Case enViewMode.Standard, enViewMode.PreviewFullView, enViewMode.PreviewFullScreen
                tsBtnView_Click(tsBtnPreviewFullScreen, EventArgs.Empty)
            Case enViewMode.ResultsFullView, enViewMode.ResultsFullScreen
                tsBtnView_Click(tsBtnResultsFullScreen, EventArgs.Empty)
        End Select
    End Sub

    ''' <summary>
    ''' Flipping only applies once a pane is maximized, so Standard mode is left without a case,
    ''' just as in the splitted view handler.
    ''' </summary>
    Private Sub PreviewFlipViewToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PreviewFlipViewToolStripMenuItem.Click
        Select Case ViewMode
            Case enViewMode.PreviewFullView, enViewMode.PreviewFullScreen
                tsBtnView_Click(tsBtnPreviewFlipView, EventArgs.Empty)
            Case enViewMode.ResultsFullView, enViewMode.ResultsFullScreen
                tsBtnView_Click(tsBtnResultsFlipView, EventArgs.Empty)
        End Select
    End Sub

    ''' <summary>
    ''' One handler serves all five items, and sender tells which one was clicked.
    ''' </summary>
    Private Sub Ankerdicke1_Click(sender As Object, e As EventArgs) Handles Ankerdicke1.Click, Ankerdicke2.Click, Ankerdicke3.Click, Ankerdicke4.Click, Ankerdicke5.Click
        Dim itm As ToolStripMenuItem = CType(sender, ToolStripMenuItem)

        ' Every item is unchecked before the clicked one is checked, so exactly one stays checked,
        ' like radio buttons.
        Ankerdicke1.Checked = False
        Ankerdicke2.Checked = False
        Ankerdicke3.Checked = False
        Ankerdicke4.Checked = False
        Ankerdicke5.Checked = False

        itm.Checked = True

        Dim sValue As Single
        ' The item text is parsed with the current culture first, without group separators, so
        ' "2.5" fails where "," is the decimal sign. If that fails, it is retried with "."
        ' replaced by ",".
        If Not Single.TryParse(itm.Text, Globalization.NumberStyles.Float, Nothing, sValue) Then
            ' The retry uses the default number style. For example, in an English culture "2.5"
            ' already succeeds on the first attempt, so this line is not reached.
            If Not Single.TryParse(itm.Text.Replace(".", ","), sValue) Then
                MessageBox.Show("error parsing")
            End If
        End If

        ' The value goes into a shared member of cGraphSymbol_Anchor, so it affects every anchor
        ' symbol that is drawn. Invalidate then forces the preview to repaint at the new
        ' thickness.
        cGraphSymbol_Anchor.Ankersymboldicke = sValue
        wPreview.Invalidate()

    End Sub


#Region "Application behavior"
    Private Sub tsMnuCheckUpdate_Click(sender As Object, e As EventArgs) Handles tsMnuCheckUpdate.Click
        ' The version passed in comes from the entry assembly, the running application, and not
        ' from the library that holds this form.
        Dim UpdateWnd As New UpdateWindow
        Dim Version = System.Reflection.Assembly.GetEntryAssembly().GetName().Version
        UpdateWnd.ShowDialog(Version)
    End Sub
    Private Sub LogToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LogToolStripMenuItem.Click

        Dim sLogPath As String
        ' The culture name is compared as a whole string, so only exactly "de-DE" opens the German
        ' log; "de-AT", "de-CH" and every other culture open the English one.
        Dim Ci As String = System.Threading.Thread.CurrentThread.CurrentCulture.ToString

        Select Case Ci
            Case "de-DE"
                sLogPath = "LOG\Log-TPA_DE.rtf"
            Case Else
                sLogPath = "LOG\Log-TPA_EN.rtf"
        End Select

        ' The path is built from the application's startup folder, not the working directory.
        ' Using disposes the log form once Display returns.
        Using fLog As New SellaVia.frmLog
            fLog.Display(Path.Combine(Application.StartupPath, sLogPath))
        End Using

    End Sub
#End Region

#End Region

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit Dispose (disposing True), not when running
        ' from the finalizer. The base call always follows so the form's own handles are freed.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
