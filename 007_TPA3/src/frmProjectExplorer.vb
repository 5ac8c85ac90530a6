' A docked explorer window that shows a project tree, a toolbar, a context menu and a properties
' area, all working off one shared cDataBox. When the tree raises InvalidateInputArea, the form
' passes the event on and then decides which of three embedded property forms to show and which
' menu entries to hide. That choice depends on whether a position is selected or the current
' component is named "root". Change notifications from the property forms are raised again for
' outer listeners. A split container keeps the properties area at a remembered height, which the
' caption arrow collapses and restores.
Imports meldeFen

Public Class frmProjectExplorer
    Public Event InvalidateInputArea()
    Public Event ShowHideMe()
    Public Event InvalidateDataViewers()
    Public Event InvalidateProperties()

    ''' <summary>
    ''' Declared WithEvents so that the cDataBox EnablePasteButton event reaches
    ''' DataBox_EnablePasteButton; whoever creates the form must assign it before Load.
    ''' </summary>
    Dim WithEvents _DataBox As cDataBox
    Public Property DataBox() As cDataBox
        Get
            DataBox = _DataBox
        End Get
        Set(ByVal newValue As cDataBox)
            _DataBox = newValue
        End Set
    End Property
    ''' <summary>
    ''' All three property forms are created with the explorer and docked into the same
    ''' panProperties; DoPropertyPanel keeps only one of them visible at a time.
    ''' </summary>
    Public WithEvents wProjectProps As New frmProjectProps
    Public WithEvents wComponent As New frmComponentProps
    Public WithEvents wPositionProps As New frmPositionProps

    ''' <summary>
    ''' One handler serves both component and position forms, so either one's InvalidateDataViewers
    ''' reaches the outer form through a single event.
    ''' </summary>
    Private Sub PropertiesPanel_InvalidateDataViewers() Handles wComponent.InvalidateDataViewers, wPositionProps.InvalidateDataViewers
        RaiseEvent InvalidateDataViewers()
    End Sub
    Private Sub PropertiesPanel_InvalidateProperties() Handles wPositionProps.InvalidateProperties
        RaiseEvent InvalidateProperties()
    End Sub

    ''' <summary>
    ''' A Form can only be added to another control's Controls collection once TopLevel is False;
    ''' without a border and with Dock Fill it looks like part of the panel. Show is still needed
    ''' because a child form starts hidden.
    ''' </summary>
    Public Sub DockWinInControl(ByRef wForm As Form, ByRef Cont As Control)
        wForm.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        wForm.TopLevel = False
        wForm.Dock = Windows.Forms.DockStyle.Fill
        Cont.Controls.Add(wForm)
        wForm.Show()
    End Sub
    Private Sub frmProjectExplorer_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Hides the first toolbar item and the last two; which buttons these are depends on the
        ' toolbar's item order.
        tsProjectExplorer.Items(0).Visible = False
        tsProjectExplorer.Items(tsProjectExplorer.Items.Count - 1).Visible = False
        tsProjectExplorer.Items(tsProjectExplorer.Items.Count - 2).Visible = False
        ' The toolbar and the tree receive the DataBox here, so it has to be set before the form
        ' loads.
        tsProjectExplorer.DataBox = DataBox

        tvProjectExplorer.DataBox = DataBox
        ' Fills the tree once from the DataBox at startup.
        tvProjectExplorer.Me_InvalidateDataViewer()

        DockWinInControl(wProjectProps, panProperties)
        wProjectProps.Hide()
        DockWinInControl(wComponent, panProperties)
        wComponent.Hide()
        ' wPositionProps is left visible here; the correct form is chosen on the first
        ' InvalidateInputArea through DoPropertyPanel.
        DockWinInControl(wPositionProps, panProperties)

        SetAppStrings()
    End Sub
    Private Sub tvProjectExplorer_InvalidateInputArea() Handles tvProjectExplorer.InvalidateInputArea
        ' Raised before the local refresh, so outer listeners update first and the panel and menu
        ' are rebuilt afterwards.
        RaiseEvent InvalidateInputArea()    'Die volle Durchlaufkette ist somit initialisiert
        DoPropertyPanel()
        DoContextMenu()
    End Sub
    Private Sub capTitelLeiste_CrossClicked() Handles capTitelLeiste.CrossClicked
        '==> LOGIK SHOW/HIDE ProjectExplorer WIRD IN frmMain GELÖST!!!
        RaiseEvent ShowHideMe()
    End Sub
    ''' <summary>
    ''' Only switches the context menu's paste entry on; whether it is shown is still decided by
    ''' DoContextMenu.
    ''' </summary>
    Private Sub DataBox_EnablePasteButton() Handles _DataBox.EnablePasteButton
        If Not tsMnuItem_Paste.Enabled Then tsMnuItem_Paste.Enabled = True
    End Sub

    ''' <summary>
    ''' Makes every entry visible again, then hides entries for the current selection. A selected
    ''' position loses New Component, New Position and Paste. A component named "root" loses Delete
    ''' and Rename. CurrentComponent must be set whenever the name check is reached.
    ''' </summary>
    Private Sub DoContextMenu()
        For Each t As ToolStripMenuItem In ContextMenuStrip_DataExplorer.Items
            t.Visible = True
        Next
        If DataBox.CurrentPosition IsNot Nothing Then 'CurrentPosition
            '==> EIN ELEMENT IN DER EBENE POSITION IST AUSGEWAEHLT
            If DataBox.CurrentPosition.IsSelected Then
                tsMnuItem_NewComponent.Visible = False
                tsMnuItem_NewPosition.Visible = False
                tsMnuItem_Paste.Visible = False
            Else    'CurrentComponent DO Falls root vorhanden ist, darf root nicht gelöscht werden. root kann auch nicht umbenannt werden.
                If DataBox.CurrentComponent.Name = "root" Then
                    tsMnuItem_Delete.Visible = False
                    tsMnuItem_Rename.Visible = False
                Else
                End If
            End If
        Else

            If DataBox.CurrentComponent.Name = "root" Then
                tsMnuItem_Delete.Visible = False
                tsMnuItem_Rename.Visible = False

            Else

            End If
        End If
    End Sub
    ''' <summary>
    ''' Paste is enabled only when the clipboard holds a component or a position. The per-selection
    ''' rules then disable the same buttons that DoContextMenu hides.
    ''' </summary>
    Private Sub DoToolbar()
        If tsProjectExplorer Is Nothing Then Exit Sub
        For Each t As ToolStripItem In tsProjectExplorer.Items
            If t.Name = tsProjectExplorer.tsBtnPaste.Name Then 'PASTEBUTTON
                If DataBox.ClipboardComponent Is Nothing And DataBox.ClipboardPosition Is Nothing Then
                    t.Enabled = False
                Else
                    t.Enabled = True
                End If
            Else
                t.Enabled = True
            End If
        Next

        If DataBox.CurrentPosition IsNot Nothing Then 'CurrentPosition
            If DataBox.CurrentPosition.IsSelected Then
                With tsProjectExplorer
                    .tsBtnNewComponent.Enabled = False
                    .tsBtnNewPosition.Enabled = False
                    .tsBtnPaste.Enabled = False
                End With
            Else    'CurrentComponent DO
                If DataBox.CurrentComponent.Name = "root" Then
                    With tsProjectExplorer
                        .tsBtnDelete.Enabled = False
                        .tsBtnRename.Enabled = False
                    End With
                Else

                End If
            End If
        Else
            If DataBox.CurrentComponent.Name = "root" Then
                With tsProjectExplorer
                    .tsBtnDelete.Enabled = False
                    .tsBtnRename.Enabled = False
                End With
            Else

            End If
        End If
    End Sub
    ''' <summary>
    ''' Decision table: a selected position shows position properties. Otherwise, a current
    ''' component named "root" shows project properties and any other component shows component
    ''' properties. For example, a component named "root" with an unselected position leads to
    ''' wProjectProps.DoPage.
    ''' </summary>
    Private Sub DoPropertyPanel()
        If DataBox.CurrentPosition IsNot Nothing Then 'CurrentPosition
            '==> EIN ELEMENT IN DER EBENE POSITION IST AUSGEWAEHLT
            If DataBox.CurrentPosition.IsSelected Then
                wProjectProps.Visible = False
                wComponent.Visible = False
                wPositionProps.Visible = True

                wPositionProps.DoPage()
            Else    'CurrentComponent Kein Project vorhanden 
                If DataBox.CurrentComponent.Name = "root" Then
                    wPositionProps.Visible = False
                    wComponent.Visible = False
                    wProjectProps.Visible = True

                    wProjectProps.DoPage()
                Else

                    wProjectProps.Visible = False
                    wPositionProps.Visible = False
                    wComponent.Visible = True

                    wComponent.DoPage()
                End If
            End If
        Else
            If DataBox.CurrentComponent.Name = "root" Then
                wPositionProps.Visible = False
                wComponent.Visible = False
                wProjectProps.Visible = True

                wProjectProps.DoPage()
            Else

                wProjectProps.Visible = False
                wPositionProps.Visible = False
                wComponent.Visible = True

                wComponent.DoPage()
            End If
        End If
    End Sub
    ''' <summary>
    ''' bPropsExpanded starts True, so the properties area begins open. panPropertiesHeight keeps
    ''' Panel2's last expanded height and is restored when the area expands again.
    ''' </summary>
    Private bPropsExpanded As Boolean = True
    Private panPropertiesHeight As Integer = 0

    ''' <summary>
    ''' Expanding places the splitter so that Panel2 gets back its remembered height. For example,
    ''' with Height 600 and a remembered 200, n is 400, and the splitter goes to 400 minus
    ''' SplitterWidth. If n is not above Panel1MinSize, the splitter falls back to the middle.
    ''' Collapsing records the height first, shrinks Panel2 to Panel2MinSize and locks the splitter.
    ''' </summary>
    Private Sub capProperties_ArrowClicked() Handles capProperties.ArrowClicked
        bPropsExpanded = Not bPropsExpanded
        If bPropsExpanded Then
            splitWorkArea.IsSplitterFixed = False
            Dim n As Integer = splitWorkArea.Height - panPropertiesHeight
            If n > splitWorkArea.Panel1MinSize Then
                splitWorkArea.SplitterDistance = n - splitWorkArea.SplitterWidth
            Else
                splitWorkArea.SplitterDistance = splitWorkArea.Height / 2
            End If
        Else
            panPropertiesHeight = splitWorkArea.Panel2.Height     'Höhe der Info merken.
            splitWorkArea.SplitterDistance = splitWorkArea.Height - splitWorkArea.Panel2MinSize
            splitWorkArea.IsSplitterFixed = True
        End If
    End Sub

    ''' <summary>
    ''' Repeats the arrow layout on every resize so the properties area keeps its fixed height
    ''' instead of scaling. Nothing is done while Panel2 is collapsed.
    ''' </summary>
    Private Sub frmProjectExplorer_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        If splitWorkArea.Panel2Collapsed = False Then
            If bPropsExpanded Then
                splitWorkArea.IsSplitterFixed = False
                Dim n As Integer = splitWorkArea.Height - panPropertiesHeight
                If n > splitWorkArea.Panel1MinSize Then
                    splitWorkArea.SplitterDistance = n - splitWorkArea.SplitterWidth
                Else
                    splitWorkArea.SplitterDistance = splitWorkArea.Height / 2
                End If
            Else
                splitWorkArea.SplitterDistance = splitWorkArea.Height - splitWorkArea.Panel2MinSize
                splitWorkArea.IsSplitterFixed = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Records the height only while expanded, so the collapsed minimum never overwrites the height
    ''' to restore.
    ''' </summary>
    Private Sub splitWorkArea_Panel2_Resize(sender As Object, e As EventArgs) Handles splitWorkArea.Panel2.Resize
        If bPropsExpanded Then panPropertiesHeight = splitWorkArea.Panel2.Height
    End Sub

    ''' <summary>
    ''' One handler for all context menu entries; the sender's Name selects the DataBox operation.
    ''' </summary>
    Private Sub tsContexMenuItem_Click(sender As Object, e As EventArgs) Handles tsMnuItem_Copy.Click, tsMnuItem_Delete.Click, tsMnuItem_NewComponent.Click, tsMnuItem_NewPosition.Click, tsMnuItem_Paste.Click, tsMnuItem_Rename.Click
        Dim pos As Object = Nothing
        Select Case CType(sender, ToolStripMenuItem).Name
            Case tsMnuItem_NewComponent.Name
                DataBox.AddNewComponent()
            Case tsMnuItem_NewPosition.Name
                DataBox.AddNewPosition()
            Case tsMnuItem_Rename.Name
                DataBox.Rename()
            Case tsMnuItem_Copy.Name
                DataBox.Copy()
            Case tsMnuItem_Paste.Name
                DataBox.Paste()
            Case tsMnuItem_Delete.Name
                DataBox.Delete()
        End Select
    End Sub

    ''' <summary>
    ''' Loads the caption and menu texts from resources; Load calls this, and it can be called again
    ''' to refresh the texts.
    ''' </summary>
    Public Sub SetAppStrings()
        capTitelLeiste.Text = My.Resources.frmProjectExplorer_Caption
        tsMnuItem_NewComponent.Text = My.Resources.ProjExplTreeView_tsMnuItem_NewComponent
        tsMnuItem_NewPosition.Text = My.Resources.ProjExplTreeView_tsMnuItem_NewPosition
        tsMnuItem_Rename.Text = My.Resources.ProjExplTreeView_tsMnuItem_Rename
        tsMnuItem_Copy.Text = My.Resources.ProjExplTreeView_tsMnuItem_Copy
        tsMnuItem_Paste.Text = My.Resources.ProjExplTreeView_tsMnuItem_Paste
        tsMnuItem_Delete.Text = My.Resources.ProjExplTreeView_tsMnuItem_Delete
    End Sub

End Class
