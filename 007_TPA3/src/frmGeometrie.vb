' Edits the geometry of the element held in frmMain.DataBox.LocalPosition.InputData: numeric size
' fields, a grid of openings, a grid of wall layers for sandwich walls, and a lid-mode combo for
' shafts. DoPage pulls model values into the controls for the current ElementTyp with its own
' handlers detached, so filling the controls does not write anything back. The handlers then push
' each user change into the model, often reading the stored value back, and rebuild the affected
' grid. Many of them also recalculate anchors and the calculation and raise one of the preview
' invalidation events. The constructor builds the scale factors sff and the liNumerics and
' liLabels lists that every later layout and index lookup depends on, and layer index 1 is treated
' as the insulation layer throughout.
Imports System.Drawing
Imports System.Math

Partial Public Class frmGeometrie
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Filled in the constructor with the NumericUpDown controls of panBauteilabmessungen, in the
    ''' panel's collection order. What an index means depends on the element type: index 2 is
    ''' BauteilDicke for Platte_Standard but BreiteOben for Balken_Doppel_T_Traeger. DoPage and
    ''' numControls_ValueChanged must therefore use the same index for the same property.
    ''' </summary>
    Friend liNumerics As New List(Of NumericUpDown)
    ''' <summary>
    ''' Labels of the same panel, without LabelWithLine controls and lblDeckelModus. The constructor
    ''' pairs liLabels(i) with liNumerics(i) for layout, so this list must hold at least as many
    ''' entries as liNumerics.
    ''' </summary>
    Friend liLabels As New List(Of Label)
    ''' <summary>
    ''' Combo texts in the order Unten, Oben, Kein. Positions 0, 1 and 2 are the SelectedIndex
    ''' values that DoPage and cboDeckelModus_SelectedIndexChanged map to enDeckelModus.
    ''' </summary>
    Private liDeckel As New List(Of String)
    ''' <summary>
    ''' Raised after a shaft's DeckelModus was written, carrying the current element type, and
    ''' before the anchor positions and calculation are rerun.
    ''' </summary>
    Public Event DeckelModusChanged(ByVal elemTyp As cInputData.enElementTyp)

    ''' <summary>
    ''' The opening grid raises TOP when the selected opening of a Platte_Standard changes and FRONT
    ''' when it changes for a Wand_Standard. The unsuffixed event below is raised after most other
    ''' edits.
    ''' </summary>
    Public Event InvalidatePreviewPanel_TOP()
    Public Event InvalidatePreviewPanel_FRONT()
    Public Event InvalidatePreviewPanel()

#Region "Variables"
    ''' <summary>
    ''' Set only in the Catch of SetupDataGrid_WandSchichten_WandSandwich. dgvWandSchichten_RowEnter
    ''' and dgvWandSchichten_CurrentCellChanged read and clear it, forcing a single selected row
    ''' when it is set.
    ''' </summary>
    Private bDataGridViewError_Wandschichten As Boolean = False
    ''' <summary>
    ''' Handled by DataGridViewError_Wandschichten_EventHandler, which re-selects the model's
    ''' selected layer row.
    ''' </summary>
    Private Event DataGridViewError_Wandschichten(ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
    ''' <summary>
    ''' Row index of the row last entered in dgvWandSchichten. It is stored before the focus check,
    ''' so it follows programmatic row changes too. It is used to write the selected layer and to
    ''' restore the selection after a setup error.
    ''' </summary>
    Private iLastRowIndex As Integer = 0
    ''' <summary>
    ''' Reference width in pixels for which the column widths are designed. Each column gets w / 272
    ''' * current panel width, e.g. a 56-pixel column on a 340-pixel panel becomes 70.
    ''' </summary>
    Private DGV_DefaultWidth As Single = 272
    ''' <summary>
    ''' Refreshed from panAussparungen.Width at the start of every grid setup before any column
    ''' width is computed.
    ''' </summary>
    Private DGV_CurrentWidth As Single = 0
    ''' <summary>
    ''' Top-left point of the first label. It is recomputed in the constructor from sff, so the
    ''' initial (0, 0) is only a placeholder until then.
    ''' </summary>
    Public ptLabelBase As Point = New Point(0, 0)
    ''' <summary>
    ''' Top-left point of the first numeric. It is set in the constructor to the right of the label
    ''' column.
    ''' </summary>
    Public ptNumericBase As Point = New Point(0, 0)
    ''' <summary>
    ''' Ratio of the form's actual size to the 270 x 450 design size, set in New. Label layout and
    ''' grid row heights are multiplied by it.
    ''' </summary>
    Public sff As PointF = New PointF(1, 1)
    ''' <summary>
    ''' Row height taken from the dgvAussparungen template before any scaling. Every grid setup
    ''' multiplies this unscaled value by sff.Y, so repeated setups do not compound the factor.
    ''' </summary>
    Private DGV_BaseRowHeight As Integer = 0

#End Region

    ''' <summary>
    ''' Returns a fresh ImageList with the up arrow at index 0 and the down arrow at index 1. The
    ''' constructor calls it once per button, so each button owns its own list and picks its
    ''' direction through ImageIndex.
    ''' </summary>
    Private Function BuildImageListFromResources_ImageList1() As ImageList
        Dim imglstRetval As ImageList = New ImageList
        With imglstRetval.Images
            .Add(My.Resources.BuilderDialog_up)
            .Add(My.Resources.BuilderDialog_down)
        End With
        Return imglstRetval
    End Function

    ''' <summary>
    ''' Rebuilds the whole page from the model when a value changed across all wall layers, since
    ''' any of the shown layer values may have changed.
    ''' </summary>
    Private Sub cGeometrie_WandSandwich_ValueChangedByAllWallLayers(ByVal sender As Object)
        DoPage()
    End Sub

    ''' <summary>
    ''' Called only from the constructor, so the legend text is fixed at creation and does not
    ''' follow later changes to the layers.
    ''' </summary>
    Private Sub SetAppStrings()
        'The Legend on the lower left labelwith line part.
        'The number and the name of the Wall-layer           
        lblWandschichten_Legende.Text = "1=" & My.Resources.frmGeometrie_Wandschicht_Tragschicht & ", " &
                                                "2=" & My.Resources.frmGeometrie_Wandschicht_Daemmschicht & ", " &
                                                "3=" & My.Resources.frmGeometrie_Wandschicht_Vorsatzschicht
    End Sub

    ''' <summary>
    ''' Rebuilds dgvAussparungen for a Platte_Standard. It binds to the opening list when it has
    ''' entries, otherwise it creates five unbound columns so the headers still show. It then hides
    ''' every column, sizes and captions the five required ones, and selects the model's selected
    ''' row. Every change to the opening list is followed by a call here to refresh the grid.
    ''' </summary>
    Private Sub SetupDataGrid_Aussparungen_PlatteStandard()
        Dim l As cGeometrie_PlatteStandard = My.Forms.frmMain.DataBox.LocalPosition.InputData.Geom_PlatteStd

        '### RESET datasource !!!
        '### Note: Without resetting the datasourc, the FillWeight-propertie is fix, due
        'to the fix width of the entire column.
        dgvAussparungen.DataSource = Nothing
        ' Count is evaluated once when the loop starts, and index 0 is removed each time. With 7
        ' columns the loop runs 7 times, always removing the current first column, and leaves
        ' none.
        For indx As Integer = 0 To dgvAussparungen.Columns.Count - 1
            dgvAussparungen.Columns.RemoveAt(0)
        Next

        'Minimum neccessary columns
        Dim liRequiredColNames As New List(Of String)
        ' These names must equal the column names the binding generates from the opening
        ' properties. The columns are later looked up by these names, and everything else is
        ' removed.
        liRequiredColNames.Add("Num")
        liRequiredColNames.Add("Laenge")
        liRequiredColNames.Add("Breite")
        liRequiredColNames.Add("dX")
        liRequiredColNames.Add("dY")
        Dim liRedundantCol As New List(Of String)
        Dim rightCol As Boolean = False

        If l.Aussparungen.Count > 0 Then
            ' Binding through a new BindingSource auto-generates one column per public property of
            ' the openings, including columns this page does not show.
            dgvAussparungen.DataSource = New BindingSource(l.Aussparungen, Nothing)

            ' The unwanted names are collected first and removed after the loop, because removing
            ' from Columns while enumerating it would break the enumeration.
            For Each tempCol As DataGridViewColumn In dgvAussparungen.Columns
                For Each rCol As String In liRequiredColNames
                    If tempCol.Name = rCol Then
                        rightCol = True
                        Exit For
                    End If
                Next
                If rightCol = False Then
                    liRedundantCol.Add(tempCol.Name)
                End If
                ' Reset for the next column, since the flag is only ever set to True inside the
                ' inner loop.
                rightCol = False
            Next

            For Each colName As String In liRedundantCol
                dgvAussparungen.Columns.Remove(colName)
            Next
        Else
            ' With no openings there is nothing to bind, so plain columns with the same names are
            ' added. This keeps the lookups below working and shows empty headers.
            With dgvAussparungen
                For Each rCol As String In liRequiredColNames
                    .Columns.Add(rCol, rCol)
                Next
            End With
        End If

        ' Every column first drops to width 2 and is hidden. Only the five columns sized next get
        ' a width above 2, and the loop at the end makes just those visible.
        For Each tempCol As DataGridViewColumn In dgvAussparungen.Columns
            tempCol.MinimumWidth = 2
            tempCol.Width = 2
            tempCol.Visible = False
        Next

        'current width could differ from the default width, if the
        'screen resolution is > 96 dpi
        DGV_CurrentWidth = panAussparungen.Width
        'DefaultWidth: 288      Default panelwidth
        'DefaultWidth: 272      Columns with verticle scrollbar
        'DefaultWidth: 288-16   Columns without verticle scrollbar
        With dgvAussparungen
            ' The widths sum to 45 + 4 × 56 = 269 of the 272 reference pixels. On a 272-pixel
            ' panel they are used unchanged, and on a 544-pixel panel they double to 90 and 112.
            ' The Single result is converted to the integer Width.
            .Columns("Num").Width = 45 / DGV_DefaultWidth * DGV_CurrentWidth
            .Columns("Num").DisplayIndex = 0
            .Columns("Num").ReadOnly = True
            .Columns("Num").HeaderText = My.Resources.frmGeometrie_dgvAussparungen_colNum
            .Columns("Num").DefaultCellStyle.Format = "d00"
            .Columns("Laenge").Width = 56 / DGV_DefaultWidth * DGV_CurrentWidth
            .Columns("Laenge").DisplayIndex = 1
            .Columns("Laenge").HeaderText = My.Resources.frmGeometrie_dgvAussparungen_colLaenge
            .Columns("Breite").Width = 56 / DGV_DefaultWidth * DGV_CurrentWidth
            .Columns("Breite").DisplayIndex = 2
            .Columns("Breite").HeaderText = My.Resources.frmGeometrie_dgvAussparungen_colBreite
            .Columns("dX").Width = 56 / DGV_DefaultWidth * DGV_CurrentWidth
            .Columns("dX").DisplayIndex = 3
            .Columns("dX").HeaderText = My.Resources.frmGeometrie_dgvAussparungen_colDX
            .Columns("dY").Width = 56 / DGV_DefaultWidth * DGV_CurrentWidth
            .Columns("dY").DisplayIndex = 4
            .Columns("dY").HeaderText = My.Resources.frmGeometrie_dgvAussparungen_colDY
        End With

        'set the rowheight accourding to sff (standard form factor)
        dgvAussparungen.RowTemplate.Height = DGV_BaseRowHeight * sff.Y
        ' Any column still at width 2 stays hidden. Sorting is disabled so the row order always
        ' equals the list order, which RemoveOpeningAt and the up/down buttons rely on when they
        ' use a row index as a list index.
        For Each dgvCol As DataGridViewColumn In dgvAussparungen.Columns
            If dgvCol.Width > 2 Then dgvCol.Visible = True
            dgvCol.SortMode = DataGridViewColumnSortMode.NotSortable
        Next

        'Select first row and start Click-Event
        If l.Aussparungen.Count > 0 Then
            ' Selects the model's selected opening rather than row 0, so the highlight follows the
            ' model. SelectedIndex must lie within 0..Count-1 for the Rows lookup.
            dgvAussparungen.Rows(l.Aussparungen.SelectedIndex).Selected = True
        End If

    End Sub

    ''' <summary>
    ''' Same rebuild as the plate version, but for the opening list of the Wand_Standard wall. Here
    ''' extra bound columns are not removed, but they stay hidden because they never get a width
    ''' above 2.
    ''' </summary>
    Private Sub SetupDataGrid_Aussparungen_WandStandard()
        Dim l As cWall = My.Forms.frmMain.DataBox.LocalPosition.InputData.Geom_WandStd.Wand

        '### RESET datasource !!!
        '### Note: Without resetting the datasourc, the FillWeight-propertie is fix, due
        'to the fix width of the entire column.
        dgvAussparungen.DataSource = Nothing
        For indx As Integer = 0 To dgvAussparungen.Columns.Count - 1
            dgvAussparungen.Columns.RemoveAt(0)
        Next

        ' With openings present the grid is bound to the wall's own list, so edits in the grid
        ' write straight into those cOpening objects.
        If l.Aussparungen.Count > 0 Then
            dgvAussparungen.DataSource = New BindingSource(l.Aussparungen, Nothing)
        Else
            With dgvAussparungen
                .Columns.Add("Num", "Num")
                .Columns.Add("Laenge", "Laenge")
                .Columns.Add("Breite", "Breite")
                .Columns.Add("dX", "dX")
                .Columns.Add("dY", "dY")
            End With
        End If

        ' Hides all columns at width 2 before the five named ones are sized, as in the plate
        ' setup.
        For Each col As DataGridViewColumn In dgvAussparungen.Columns
            col.MinimumWidth = 2
            col.Width = 2
            col.Visible = False
        Next

        'current width could differ from the default width, if the
        'screen resolution is > 96 dpi
        DGV_CurrentWidth = panAussparungen.Width
        'DefaultWidth: 288      Default panelwidth
        'DefaultWidth: 272      Columns with verticle scrollbar
        'DefaultWidth: 288-16   Columns without verticle scrollbar
        With dgvAussparungen
            ' Same proportions as the plate grid: 45 for the number and 56 for each of the four
            ' size and offset columns, scaled by panel width / 272.
            .Columns("Num").Width = 45 / DGV_DefaultWidth * DGV_CurrentWidth
            .Columns("Num").DisplayIndex = 0
            .Columns("Num").ReadOnly = True
            .Columns("Num").HeaderText = My.Resources.frmGeometrie_dgvAussparungen_colNum
            .Columns("Num").DefaultCellStyle.Format = "d00"
            .Columns("Laenge").Width = 56 / DGV_DefaultWidth * DGV_CurrentWidth
            .Columns("Laenge").DisplayIndex = 1
            .Columns("Laenge").HeaderText = My.Resources.frmGeometrie_dgvAussparungen_colLaenge
            .Columns("Breite").Width = 56 / DGV_DefaultWidth * DGV_CurrentWidth
            .Columns("Breite").DisplayIndex = 2
            .Columns("Breite").HeaderText = My.Resources.frmGeometrie_dgvAussparungen_colBreite
            .Columns("dX").Width = 56 / DGV_DefaultWidth * DGV_CurrentWidth
            .Columns("dX").DisplayIndex = 3
            .Columns("dX").HeaderText = My.Resources.frmGeometrie_dgvAussparungen_colDX
            .Columns("dY").Width = 56 / DGV_DefaultWidth * DGV_CurrentWidth
            .Columns("dY").DisplayIndex = 4
            .Columns("dY").HeaderText = My.Resources.frmGeometrie_dgvAussparungen_colDY
        End With

        'set the rowheight accourding to sff (standard form factor)
        dgvAussparungen.RowTemplate.Height = DGV_BaseRowHeight * sff.Y
        ' Makes only the sized columns visible and disables sorting so row index equals list
        ' index.
        For Each dgvCol As DataGridViewColumn In dgvAussparungen.Columns
            If dgvCol.Width > 2 Then dgvCol.Visible = True
            dgvCol.SortMode = DataGridViewColumnSortMode.NotSortable
        Next

        'Select first row and start Click-Event
        If l.Aussparungen.Count > 0 Then
            ' Restores the model's selected opening; the index must be inside the list.
            dgvAussparungen.Rows(l.Aussparungen.SelectedIndex).Selected = True
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the opening grid for one layer of the sandwich wall. layerIndex must be a valid
    ''' index into WandSchichten, and callers pass the layer's SelectedIndex. Only that layer's
    ''' opening list is bound, even when the layers are kept congruent.
    ''' </summary>
    Private Sub SetupDataGrid_Aussparungen_WandSandwich(ByVal layerIndex As Integer)
        Dim l As cGeometrie_WandSandwich = My.Forms.frmMain.DataBox.LocalPosition.InputData.Geom_WandSandwich

        '### RESET datasource !!!
        '### Note: Without resetting the datasourc, the FillWeight-propertie is fix, due
        'to the fix width of the entire column.
        dgvAussparungen.DataSource = Nothing
        For indx As Integer = 0 To dgvAussparungen.Columns.Count - 1
            dgvAussparungen.Columns.RemoveAt(0)
        Next

        ' Bind only when the layer has openings; an empty layer gets plain named columns so the
        ' headers still appear.
        If l.WandSchichten.Item(layerIndex).Aussparungen.Count > 0 Then
            dgvAussparungen.DataSource = New BindingSource(l.WandSchichten.Item(layerIndex).Aussparungen, Nothing)
        Else
            With dgvAussparungen
                .Columns.Add("Num", "Num")
                .Columns.Add("Laenge", "Laenge")
                .Columns.Add("Breite", "Breite")
                .Columns.Add("dX", "dX")
                .Columns.Add("dY", "dY")
            End With
        End If

        ' Hides all columns at width 2 before sizing, so bound columns outside the five named ones
        ' stay invisible.
        For Each col As DataGridViewColumn In dgvAussparungen.Columns
            col.MinimumWidth = 2
            col.Width = 2
            col.Visible = False
        Next

        'current width could differ from the default width, if the
        'screen resolution is > 96 dpi
        DGV_CurrentWidth = panAussparungen.Width
        'DefaultWidth: 288      Default panelwidth
        'DefaultWidth: 272      Columns with verticle scrollbar
        'DefaultWidth: 288-16   Columns without verticle scrollbar
        With dgvAussparungen
            ' Column proportions are the same as in the other opening grids, scaled by
            ' panAussparungen width / 272.
            .Columns("Num").Width = 45 / DGV_DefaultWidth * DGV_CurrentWidth
            .Columns("Num").DisplayIndex = 0
            .Columns("Num").ReadOnly = True
            .Columns("Num").HeaderText = My.Resources.frmGeometrie_dgvAussparungen_colNum
            .Columns("Num").DefaultCellStyle.Format = "d00"
            .Columns("Laenge").Width = 56 / DGV_DefaultWidth * DGV_CurrentWidth
            .Columns("Laenge").DisplayIndex = 1
            .Columns("Laenge").HeaderText = My.Resources.frmGeometrie_dgvAussparungen_colLaenge
            .Columns("Breite").Width = 56 / DGV_DefaultWidth * DGV_CurrentWidth
            .Columns("Breite").DisplayIndex = 2
            .Columns("Breite").HeaderText = My.Resources.frmGeometrie_dgvAussparungen_colBreite
            .Columns("dX").Width = 56 / DGV_DefaultWidth * DGV_CurrentWidth
            .Columns("dX").DisplayIndex = 3
            .Columns("dX").HeaderText = My.Resources.frmGeometrie_dgvAussparungen_colDX
            .Columns("dY").Width = 56 / DGV_DefaultWidth * DGV_CurrentWidth
            .Columns("dY").DisplayIndex = 4
            .Columns("dY").HeaderText = My.Resources.frmGeometrie_dgvAussparungen_colDY
        End With

        'set the rowheight accourding to sff (standard form factor)
        dgvAussparungen.RowTemplate.Height = DGV_BaseRowHeight * sff.Y
        ' Shows only the five sized columns and keeps the row order fixed to the list order.
        For Each dgvCol As DataGridViewColumn In dgvAussparungen.Columns
            If dgvCol.Width > 2 Then dgvCol.Visible = True
            dgvCol.SortMode = DataGridViewColumnSortMode.NotSortable
        Next

        If l.WandSchichten.Item(layerIndex).Aussparungen.Count > 0 Then
            ' The selection comes from the opening list of the given layer, not from the grid's
            ' previous state.
            Dim sel As Integer = l.WandSchichten.Item(layerIndex).Aussparungen.SelectedIndex
            dgvAussparungen.Rows(sel).Selected = True
        End If

    End Sub

    ''' <summary>
    ''' Binds dgvWandSchichten to the whole layer list and lays out six visible columns. Any
    ''' exception in the setup is caught and only recorded in bDataGridViewError_Wandschichten. The
    ''' grid may then be left partly configured, and the row handlers repair the selection later.
    ''' </summary>
    Private Sub SetupDataGrid_WandSchichten_WandSandwich()
        Dim l As cGeometrie_WandSandwich = My.Forms.frmMain.DataBox.LocalPosition.InputData.Geom_WandSandwich

        Try
            ' Detaching the old source before removing columns lets the new binding regenerate
            ' them from scratch.
            dgvWandSchichten.DataSource = Nothing
            'RESET columns
            For indx As Integer = 0 To dgvWandSchichten.Columns.Count - 1
                dgvWandSchichten.Columns.RemoveAt(0)
            Next

            ' Each layer object becomes one row, and its public properties become the columns
            ' looked up by name below.
            dgvWandSchichten.DataSource = New BindingSource(l.WandSchichten, Nothing)

            ' All generated columns start hidden at width 2; only the six sized below become
            ' visible.
            For Each col As System.Windows.Forms.DataGridViewColumn In Me.dgvWandSchichten.Columns
                col.MinimumWidth = 2
                col.Width = 2
                col.Visible = False
            Next

            'current width could differ from the default width, if the 
            'screen resolution is > 96 dpi
            DGV_CurrentWidth = panAussparungen.Width
            'DefaultWidth: 288      Default panelwidth
            'DefaultWidth: 272      Columns with verticle scrollbar
            'DefaultWidth: 288-16   Columns without verticle scrollbar
            With dgvWandSchichten
                ' The widths sum to 22 + 3 × 53 + 2 × 44 = 269 of 272 reference pixels. They are
                ' scaled by the width of panAussparungen, the same factor the opening grid uses.
                .Columns("Num").Width = 22 / DGV_DefaultWidth * DGV_CurrentWidth
                .Columns("Num").DisplayIndex = 0
                .Columns("Num").ReadOnly = True
                .Columns("Num").HeaderText = My.Resources.frmGeometrie_dgvWandSchichten_colNum
                .Columns("Num").DefaultCellStyle.Format = "d00"
                .Columns("BauteilLaenge").Width = 53 / DGV_DefaultWidth * DGV_CurrentWidth
                .Columns("BauteilLaenge").DisplayIndex = 1
                .Columns("BauteilLaenge").HeaderText = My.Resources.frmGeometrie_dgvWandSchichten_colLaenge
                .Columns("BauteilBreite").Width = 53 / DGV_DefaultWidth * DGV_CurrentWidth
                .Columns("BauteilBreite").DisplayIndex = 2
                .Columns("BauteilBreite").HeaderText = My.Resources.frmGeometrie_dgvWandSchichten_colHoehe
                .Columns("BauteilDicke").Width = 53 / DGV_DefaultWidth * DGV_CurrentWidth
                .Columns("BauteilDicke").DisplayIndex = 3
                .Columns("BauteilDicke").HeaderText = My.Resources.frmGeometrie_dgvWandSchichten_colDicke
                .Columns("NullOffset_X").Width = 44 / DGV_DefaultWidth * DGV_CurrentWidth
                .Columns("NullOffset_X").DisplayIndex = 4
                .Columns("NullOffset_X").HeaderText = My.Resources.frmGeometrie_dgvWandSchichten_colDX
                .Columns("NullOffset_Y").Width = 44 / DGV_DefaultWidth * DGV_CurrentWidth
                .Columns("NullOffset_Y").DisplayIndex = 5
                .Columns("NullOffset_Y").HeaderText = My.Resources.frmGeometrie_dgvWandSchichten_colDY

                'Setting the background color 
                'of the cells "BauteilLaenge", "BauteilBreite", "NullOffset_X" and "NullOffset_Y"
                'for the Layer=1 (Dämmschicht) to ControlLight
                If .RowCount > 1 Then
                    ' Only row index 1 is greyed, matching the columns that
                    ' dgvWandSchichten_RowEnter makes read-only when layer 1 is selected. The
                    ' RowCount check guards Item(…, 1), which needs at least two rows.
                    Dim bc As Color = SystemColors.ControlLight

                    .Item("BauteilLaenge", 1).Style.BackColor = bc
                    .Item("BauteilBreite", 1).Style.BackColor = bc
                    .Item("NullOffset_X", 1).Style.BackColor = bc
                    .Item("NullOffset_Y", 1).Style.BackColor = bc

                End If

            End With

            'set the rowheight accourding to sff (standard form factor)
            dgvWandSchichten.RowTemplate.Height = DGV_BaseRowHeight * sff.Y
            ' Only the six sized columns become visible, and sorting is turned off so row i always
            ' shows WandSchichten.Item(i).
            For Each dgvCol As DataGridViewColumn In dgvWandSchichten.Columns
                If dgvCol.Width > 2 Then dgvCol.Visible = True
                dgvCol.SortMode = DataGridViewColumnSortMode.NotSortable
            Next

            ' Selects the model's selected layer. If this or any earlier step throws, the Catch
            ' below records the error flag instead.
            dgvWandSchichten.Rows(l.WandSchichten.SelectedIndex).Selected = True
        Catch ex As Exception

            ' No rethrow: the flag makes the next RowEnter or CurrentCellChanged of
            ' dgvWandSchichten reset the selection to a single row.
            bDataGridViewError_Wandschichten = True

        End Try

    End Sub

    ''' <summary>
    ''' Attaches this page's handlers. It must alternate with RemoveEventHandlers, because
    ''' AddHandler twice without a removal in between would run each handler twice per event.
    ''' </summary>
    Private Sub AddEventHandlers()
        For indx As Integer = 0 To liNumerics.Count - 1
            AddHandler liNumerics.Item(indx).ValueChanged, AddressOf numControls_ValueChanged
        Next
        ' The combo handler is among those detached by DoPage, so setting SelectedIndex there does
        ' not write the lid mode back or recalculate.
        AddHandler cboDeckelModus.SelectedIndexChanged, AddressOf cboDeckelModus_SelectedIndexChanged
        AddHandler dgvAussparungen.RowEnter, AddressOf dgvAussparungen_RowEnter
        AddHandler dgvWandSchichten.RowEnter, AddressOf dgvWandSchichten_RowEnter

        ' Begin-edit detaches model handlers and the shared end-edit handler re-attaches them and
        ' recalculates, so both events must stay wired together.
        AddHandler dgvAussparungen.CellBeginEdit, AddressOf dgvAussparungen_CellBeginEdit
        AddHandler dgvAussparungen.CellEndEdit, AddressOf DataGridView_CellEndEdit
        AddHandler dgvWandSchichten.CellBeginEdit, AddressOf dgvWandSchichten_CellBeginEdit
        AddHandler dgvWandSchichten.CellEndEdit, AddressOf DataGridView_CellEndEdit
    End Sub

    ''' <summary>
    ''' Detaches exactly the set attached by AddEventHandlers, letting DoPage assign control values
    ''' without those assignments being written back to the model.
    ''' </summary>
    Private Sub RemoveEventHandlers()
        For indx As Integer = 0 To liNumerics.Count - 1
            RemoveHandler liNumerics.Item(indx).ValueChanged, AddressOf numControls_ValueChanged
        Next
        RemoveHandler cboDeckelModus.SelectedIndexChanged, AddressOf cboDeckelModus_SelectedIndexChanged
        RemoveHandler dgvAussparungen.RowEnter, AddressOf dgvAussparungen_RowEnter
        RemoveHandler dgvWandSchichten.RowEnter, AddressOf dgvWandSchichten_RowEnter

        RemoveHandler dgvAussparungen.CellBeginEdit, AddressOf dgvAussparungen_CellBeginEdit
        RemoveHandler dgvAussparungen.CellEndEdit, AddressOf DataGridView_CellEndEdit
        RemoveHandler dgvWandSchichten.CellBeginEdit, AddressOf dgvWandSchichten_CellBeginEdit
        RemoveHandler dgvWandSchichten.CellEndEdit, AddressOf DataGridView_CellEndEdit
    End Sub

    ''' <summary>
    ''' Refreshes every control for the current ElementTyp from the model. Handlers are detached
    ''' first and re-attached last, so value assignments do not trigger numControls_ValueChanged or
    ''' the grid handlers. Other handlers call this after changes that can affect several shown
    ''' values.
    ''' </summary>
    Public Sub DoPage()
        RemoveEventHandlers()

        ' Default opening caption; the sandwich branch below replaces it with a caption naming the
        ' selected layer.
        lblAussparungen1.Text = My.Resources.frmGeometrie_lblAussparungen & ":"

        If My.Forms.frmMain.DataBox.LocalPosition.InputData.ElementTyp = cInputData.enElementTyp.Wand_Sandwich Then
            ' The copy button is shown only for sandwich walls and hidden for every other type.
            If btnCopyOpenning.Visible = False Then btnCopyOpenning.Visible = True
        Else
            btnCopyOpenning.Visible = False
        End If

        Select Case My.Forms.frmMain.DataBox.LocalPosition.InputData.ElementTyp
            Case cInputData.enElementTyp.Platte_Standard
                With My.Forms.frmMain.DataBox.LocalPosition.InputData.Geom_PlatteStd
                    ' Values are assigned while handlers are detached. Each model value must lie
                    ' within the control's Minimum and Maximum, because NumericUpDown.Value
                    ' rejects values outside that range.
                    liNumerics.Item(0).Value = .BauteilLaenge
                    liNumerics.Item(1).Value = .BauteilBreite
                    liNumerics.Item(2).Value = .BauteilDicke
                    ' Thickness gets one decimal place and 0.5 steps for the three plate types.
                    ' Other element types do not set these two properties here.
                    liNumerics.Item(2).DecimalPlaces = 1
                    liNumerics.Item(2).Increment = 0.5

                    SetupDataGrid_Aussparungen_PlatteStandard()
                End With

            Case cInputData.enElementTyp.Platte_Pi
                With My.Forms.frmMain.DataBox.LocalPosition.InputData.Geom_PlattePi
                    liNumerics.Item(0).Value = .BauteilLaenge
                    liNumerics.Item(1).Value = .BauteilBreite
                    liNumerics.Item(2).Value = .PlattenDicke
                    liNumerics.Item(2).DecimalPlaces = 1
                    liNumerics.Item(2).Increment = 0.5
                    liNumerics.Item(3).Value = .RippenGeometrie_Y.RippenHoehe
                    liNumerics.Item(4).Value = .RippenGeometrie_Y.RippenBreiteOben
                    liNumerics.Item(5).Value = .RippenGeometrie_Y.RippenBreiteUnten
                    ' Achse is read with the element width, the same argument
                    ' numControls_ValueChanged uses when writing index 6. The X-rib axis at index
                    ' 10 is read with BauteilLaenge instead.
                    liNumerics.Item(6).Value = .RippenGeometrie_Y.Achse(.BauteilBreite)

                End With

            Case cInputData.enElementTyp.Platte_Kassettendecke
                With My.Forms.frmMain.DataBox.LocalPosition.InputData.Geom_PlatteKasettendecke
                    liNumerics.Item(0).Value = .BauteilLaenge
                    liNumerics.Item(1).Value = .BauteilBreite
                    liNumerics.Item(2).Value = .PlattenDicke
                    liNumerics.Item(2).DecimalPlaces = 1
                    liNumerics.Item(2).Increment = 0.5
                    liNumerics.Item(3).Value = .RippenGeometrie_Y.RippenHoehe
                    liNumerics.Item(4).Value = .RippenGeometrie_Y.RippenBreiteOben
                    liNumerics.Item(5).Value = .RippenGeometrie_Y.RippenBreiteUnten
                    liNumerics.Item(6).Value = .RippenGeometrie_Y.Achse(.BauteilBreite)
                    liNumerics.Item(7).Value = .RippenGeometrie_X.RippenHoehe
                    liNumerics.Item(8).Value = .RippenGeometrie_X.RippenBreiteOben
                    liNumerics.Item(9).Value = .RippenGeometrie_X.RippenBreiteUnten
                    liNumerics.Item(10).Value = .RippenGeometrie_X.Achse(.BauteilLaenge)

                End With

            Case cInputData.enElementTyp.Wand_Standard
                ' Wand_Standard shows the length, width and thickness of its single wall in
                ' indices 0 to 2, then rebuilds its opening grid.
                Dim G As cWall = My.Forms.frmMain.DataBox.LocalPosition.InputData.Geom_WandStd.Wand
                liNumerics.Item(0).Value = G.BauteilLaenge
                liNumerics.Item(1).Value = G.BauteilBreite
                liNumerics.Item(2).Value = G.BauteilDicke

                SetupDataGrid_Aussparungen_WandStandard()

            Case cInputData.enElementTyp.Wand_Sandwich
                With My.Forms.frmMain.DataBox.LocalPosition.InputData.Geom_WandSandwich

                    ' The layer grid is rebuilt first; its dimensions come from the layers, not
                    ' from liNumerics, which this branch leaves untouched.
                    SetupDataGrid_WandSchichten_WandSandwich()
                    'contains also the WandSchichten.Updateoffsets
                    'Gesamtdicke
                    .WandSchichten.UpdateGesamtDicke()
                    ' "F0" rounds to whole numbers, so a total thickness of 35.6 shows as "36 cm".
                    Me.lblGesamtDicke_Value.Text = String.Format("{0:F0}", .WandSchichten.GesamtDicke) & " cm"

                    ' The layer number is SelectedIndex + 1, e.g. SelectedIndex 2 shows layer 3 in
                    ' the caption.
                    lblAussparungen1.Text = My.Resources.frmGeometrie_lblAussparungen1 & " - " & My.Resources.frmGeometrie_Wandschicht & " " & (.WandSchichten.SelectedIndex + 1).ToString & " [cm]:"
                    ' The opening grid then shows the openings of exactly the layer named in the
                    ' caption.
                    SetupDataGrid_Aussparungen_WandSandwich(.WandSchichten.SelectedIndex)

                    'Controls in "panWandSandwich_Optionen"
                    chkWandschichtenDeckungsgleich.Checked = (.WandSchichten.WandschichtenDeckungsgleich)
                    chkAussparungenDeckungsgleich.Checked = (.WandSchichten.AussparungenDeckungsgleich)
                    ' Copying openings is enabled only while the layers are not kept congruent.
                    btnCopyOpenning.Enabled = (.WandSchichten.WandschichtenDeckungsgleich = False)
                End With

            ' Beams, columns and shafts below only fill numerics; none of them has an opening or
            ' layer grid.
            Case cInputData.enElementTyp.Balken_Rechteck
                With My.Forms.frmMain.DataBox.LocalPosition.InputData.Geom_BalkenRechteck
                    liNumerics.Item(0).Value = .BauteilLaenge
                    liNumerics.Item(1).Value = .BauteilBreite
                    liNumerics.Item(2).Value = .BauteilDicke
                End With

            ' For this beam type index 1 holds BauteilDicke and the widths start at index 2, so
            ' indices do not mean the same as for plates.
            Case cInputData.enElementTyp.Balken_Doppel_T_Traeger
                With My.Forms.frmMain.DataBox.LocalPosition.InputData.Geom_BalkenDoppelTtraeger
                    liNumerics.Item(0).Value = .BauteilLaenge
                    liNumerics.Item(1).Value = .BauteilDicke
                    liNumerics.Item(2).Value = .BreiteOben
                    liNumerics.Item(3).Value = .BreiteMitte
                    liNumerics.Item(4).Value = .BreiteUnten
                    liNumerics.Item(5).Value = .HoeheGurtOben
                    liNumerics.Item(6).Value = .HoeheGurtUnten
                    liNumerics.Item(7).Value = .HoeheSchraegeOben
                    liNumerics.Item(8).Value = .HoeheSchraegeUnten
                End With

            ' The binder uses twelve numerics, indices 0 to 11, the longest list of any element
            ' type here.
            Case cInputData.enElementTyp.Balken_Binder
                With My.Forms.frmMain.DataBox.LocalPosition.InputData.Geom_BalkenBinder
                    liNumerics.Item(0).Value = .BauteilLaenge
                    liNumerics.Item(1).Value = .BinderHoeheStart
                    liNumerics.Item(2).Value = .BinderHoeheMitte
                    liNumerics.Item(3).Value = .BinderHoeheEnde
                    liNumerics.Item(4).Value = .KnickAchse
                    liNumerics.Item(5).Value = .BreiteOben
                    liNumerics.Item(6).Value = .BreiteMitte
                    liNumerics.Item(7).Value = .BreiteUnten
                    liNumerics.Item(8).Value = .HoeheGurtOben
                    liNumerics.Item(9).Value = .HoeheGurtUnten
                    liNumerics.Item(10).Value = .HoeheSchraegeOben
                    liNumerics.Item(11).Value = .HoeheSchraegeUnten
                End With

            Case cInputData.enElementTyp.Stuetze
                With My.Forms.frmMain.DataBox.LocalPosition.InputData.Geom_Stuetze
                    liNumerics.Item(0).Value = .BauteilLaenge
                    liNumerics.Item(1).Value = .BauteilBreite
                    liNumerics.Item(2).Value = .BauteilDicke
                End With

            ' For pipes index 0 and 1 are the diameters and the length moves to index 2.
            Case cInputData.enElementTyp.Rohr
                With My.Forms.frmMain.DataBox.LocalPosition.InputData.Geom_Rohr
                    liNumerics.Item(0).Value = .DurchmesserAussen
                    liNumerics.Item(1).Value = .DurchmesserInnen
                    liNumerics.Item(2).Value = .BauteilLaenge
                End With

            Case cInputData.enElementTyp.SchachtKasten_Rund
                With My.Forms.frmMain.DataBox.LocalPosition.InputData.Geom_SchachtRund
                    liNumerics.Item(0).Value = .DurchmesserAussen
                    liNumerics.Item(1).Value = .DurchmesserInnen
                    liNumerics.Item(2).Value = .BauteilDicke
                    liNumerics.Item(3).Value = .DeckelDicke
                    ' SelectedIndex is set while the combo handler is detached, so no
                    ' recalculation runs here. Kein also disables the lid thickness control, which
                    ' is index 3 for the round shaft and index 4 for the rectangular one.
                    If .DeckelModus = cInputData.enDeckelModus.Unten Then
                        cboDeckelModus.SelectedIndex = 0
                    ElseIf .DeckelModus = cInputData.enDeckelModus.Oben Then
                        cboDeckelModus.SelectedIndex = 1
                    ElseIf .DeckelModus = cInputData.enDeckelModus.Kein Then
                        cboDeckelModus.SelectedIndex = 2
                        liNumerics.Item(3).Enabled = False
                    End If

                End With

            Case cInputData.enElementTyp.SchachtKasten_Rechteckig
                With My.Forms.frmMain.DataBox.LocalPosition.InputData.Geom_SchachtRechteckig
                    liNumerics.Item(0).Value = .BauteilLaenge
                    liNumerics.Item(1).Value = .BauteilBreite
                    liNumerics.Item(2).Value = .BauteilDicke
                    liNumerics.Item(3).Value = .WandDicke
                    liNumerics.Item(4).Value = .DeckelDicke
                    If .DeckelModus = cInputData.enDeckelModus.Unten Then
                        cboDeckelModus.SelectedIndex = 0
                    ElseIf .DeckelModus = cInputData.enDeckelModus.Oben Then
                        cboDeckelModus.SelectedIndex = 1
                    ElseIf .DeckelModus = cInputData.enDeckelModus.Kein Then
                        cboDeckelModus.SelectedIndex = 2
                        liNumerics.Item(4).Enabled = False
                    End If

                End With

        End Select
        ' Re-attach only after every control holds its model value, so user edits from now on are
        ' written back.
        AddEventHandlers()

    End Sub

    ''' <summary>
    ''' Adds an opening with zero size and offsets, numbered Count + 1, to the current element's
    ''' list, allowing up to five per list. The InputData handlers stay detached while the list
    ''' changes. Afterwards only the preview is invalidated; no calculation runs here.
    ''' </summary>
    Private Sub btnAddOpening_Click(sender As Object, e As EventArgs) Handles btnAddOpening.Click

        With My.Forms.frmMain.DataBox.LocalPosition.InputData
            ' Detaches the InputData handlers so the list changes do not trigger its reactions
            ' until AddEventHandlers at the end of this block.
            .RemoveEventHandlers()
            Dim liOpenings As cOpeningsList
            Dim Geom As cGeometrie_PlatteStandard
            Select Case .ElementTyp
                Case cInputData.enElementTyp.Platte_Standard

                    liOpenings = .Geom_PlatteStd.Aussparungen
                    Geom = .Geom_PlatteStd
                    ' With five openings already present a message is shown instead, so the sixth
                    ' add is refused.
                    If Geom.Aussparungen.Count < 5 Then
                        Geom.Aussparungen.AddOpening(New cOpening(Geom.Aussparungen.Count + 1, 0.0, 0.0, 0.0, 0.0, cOpening.enOpeningType.layer, .Geom_PlatteStd))
                        SetupDataGrid_Aussparungen_PlatteStandard()
                    Else

                        Dim msg As String = My.Resources.frmGeometrie_Message_MaxAnzahlAussparungen
                        MessageBox.Show(msg)

                    End If

                Case cInputData.enElementTyp.Wand_Standard

                    Dim W As cWall = .Geom_WandStd.Wand

                    If W.Aussparungen.Count < 5 Then
                        ' The wall is passed as the opening's parent through a cast to
                        ' cGeometrie_PlatteStandard, the parent type the plate case also uses.
                        W.Aussparungen.AddOpening(New cOpening(W.Aussparungen.Count + 1, 0.0, 0.0, 0.0, 0.0, cOpening.enOpeningType.layer, CType(.Geom_WandStd.Wand, cGeometrie_PlatteStandard)))
                        SetupDataGrid_Aussparungen_WandStandard()
                    Else

                        Dim msg As String = My.Resources.frmGeometrie_Message_MaxAnzahlAussparungen
                        MessageBox.Show(msg)

                    End If

                Case cInputData.enElementTyp.Wand_Sandwich

                    With My.Forms.frmMain.DataBox.LocalPosition.InputData.Geom_WandSandwich
                        'skip the isolation layer
                        If .WandSchichten.SelectedIndex <> 1 Then

                            ' The limit is checked only on the selected layer. In congruent mode
                            ' each other layer receives an opening numbered from its own count.
                            If .WandSchichten.Item(.WandSchichten.SelectedIndex).Aussparungen.Count < 5 Then
                                Dim ALayer As cOpening
                                If .WandSchichten.WandschichtenDeckungsgleich = True Then
                                    ' Example with three layers in congruent mode: layers 0 and 2
                                    ' each get a new opening, and layer 1 gets none.
                                    For i As Integer = 0 To .WandSchichten.Count - 1
                                        'Skip isulation layer
                                        If i = 1 Then Continue For
                                        ALayer = New cOpening(.WandSchichten.Item(i).Aussparungen.Count + 1, 0.0, 0.0, 0.0, 0.0, cOpening.enOpeningType.layer, My.Forms.frmMain.DataBox.LocalPosition.InputData.Geom_WandSandwich.WandSchichten.Item(i))
                                        .WandSchichten.Item(i).Aussparungen.AddOpening(ALayer)
                                    Next
                                Else
                                    ALayer = New cOpening(.WandSchichten.Item(.WandSchichten.SelectedIndex).Aussparungen.Count + 1, 0.0, 0.0, 0.0, 0.0, cOpening.enOpeningType.layer, My.Forms.frmMain.DataBox.LocalPosition.InputData.Geom_WandSandwich.WandSchichten.Item(.WandSchichten.SelectedIndex))
                                    .WandSchichten.Item(.WandSchichten.SelectedIndex).Aussparungen.AddOpening(ALayer)
                                End If

                                ' Only the selected layer's grid is rebuilt, since that is the
                                ' only one shown.
                                SetupDataGrid_Aussparungen_WandSandwich(.WandSchichten.SelectedIndex)
                            Else
                                Dim msg As String = My.Resources.frmGeometrie_Message_MaxAnzahlAussparungen
                                MessageBox.Show(msg)

                            End If
                        End If
                    End With

            End Select
            .AddEventHandlers()
        End With

        RaiseEvent InvalidatePreviewPanel()

    End Sub

    ''' <summary>
    ''' Removes the opening at the grid's selected row from the current element, then reruns
    ''' automatic anchor placement if enabled and the calculation. A row must be selected whenever
    ''' the list has entries, because SelectedRows.Item(0) is read.
    ''' </summary>
    Private Sub btnRemoveOpening_Click(sender As Object, e As EventArgs) Handles btnRemoveOpening.Click

        My.Forms.frmMain.DataBox.LocalPosition.InputData.RemoveEventHandlers()

        Select Case My.Forms.frmMain.DataBox.LocalPosition.InputData.ElementTyp

            Case cInputData.enElementTyp.Platte_Standard
                Dim Geom As cGeometrie_PlatteStandard = My.Forms.frmMain.DataBox.LocalPosition.InputData.Geom_PlatteStd

                If Geom.Aussparungen.Count > 0 Then
                    ' The row index is used as the list index, which holds because the grid cannot
                    ' be sorted.
                    Geom.Aussparungen.RemoveOpeningAt(Me.dgvAussparungen.SelectedRows.Item(0).Index)
                    SetupDataGrid_Aussparungen_PlatteStandard()
                End If

            Case cInputData.enElementTyp.Wand_Standard
                Dim W As cWall = My.Forms.frmMain.DataBox.LocalPosition.InputData.Geom_WandStd.Wand

                If W.Aussparungen.Count > 0 Then
                    W.Aussparungen.RemoveOpeningAt(Me.dgvAussparungen.SelectedRows.Item(0).Index)
                    SetupDataGrid_Aussparungen_WandStandard()
                End If

            Case cInputData.enElementTyp.Wand_Sandwich
                With My.Forms.frmMain.DataBox.LocalPosition.InputData.Geom_WandSandwich

                    If .WandSchichten.Item(.WandSchichten.SelectedIndex).Aussparungen.Count > 0 Then
                        ' Openings of layer 1 are never removed here, even when it is selected.
                        If .WandSchichten.SelectedIndex <> 1 Then
                            If .WandSchichten.Item(.WandSchichten.SelectedIndex).Aussparungen.Count > 0 Then
                                If .WandSchichten.WandschichtenDeckungsgleich = True Then
                                    For i As Integer = 0 To .WandSchichten.Count - 1
                                        'Skip isulation layer
                                        If i = 1 Then Continue For
                                        ' In congruent mode the same index is removed from every
                                        ' layer except 1. Each of those layers must hold an
                                        ' opening at that index, in the same order as the shown
                                        ' layer.
                                        .WandSchichten.Item(i).Aussparungen.RemoveOpeningAt(Me.dgvAussparungen.SelectedRows.Item(0).Index)
                                    Next
                                Else
                                    .WandSchichten.Item(.WandSchichten.SelectedIndex).Aussparungen.RemoveOpeningAt(Me.dgvAussparungen.SelectedRows.Item(0).Index)
                                End If

                                SetupDataGrid_Aussparungen_WandSandwich(.WandSchichten.SelectedIndex)
                            End If
                        End If
                    End If
                End With

        End Select

        My.Forms.frmMain.DataBox.LocalPosition.InputData.AddEventHandlers()

        With My.Forms.frmMain.DataBox


            ' Anchors are only repositioned in automatic mode; Calculate runs either way.
            If .LocalPosition.InputData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.automatisch Then
                .Calculation.CalculateAnchorPositions_AutoMode()
            End If

            .Calculation.Calculate()

        End With

        RaiseEvent InvalidatePreviewPanel()
    End Sub

    ''' <summary>
    ''' Shared by both grids: any cell value that cannot be converted to the bound property's type
    ''' produces this localized message.
    ''' </summary>
    Private Sub DataGridView_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles dgvAussparungen.DataError, dgvWandSchichten.DataError
        Dim msg As String = My.Resources.frmGeometrie_Message_WrongInputFormat

        MessageBox.Show(msg)

    End Sub

    ''' <summary>
    ''' Draws a one-pixel border inside the grid. Width - 1 is used because DrawRectangle outlines
    ''' width + 1 pixels, so the full width would put the right edge outside the control.
    ''' </summary>
    Private Sub dgvAussparungen_Paint(sender As Object, e As PaintEventArgs) Handles dgvAussparungen.Paint
        Dim cnvs As Graphics = e.Graphics
        With dgvAussparungen
            cnvs.DrawRectangle(SystemPens.ActiveBorder, 0, 0, .Width - 1, .Height - 1)
        End With
    End Sub

    ''' <summary>
    ''' Same one-pixel inner border as the opening grid, for the wall layer grid.
    ''' </summary>
    Private Sub dgvWandSchichten_Paint(sender As Object, e As PaintEventArgs) Handles dgvWandSchichten.Paint
        Dim cnvs As Graphics = e.Graphics

        With dgvWandSchichten
            cnvs.DrawRectangle(SystemPens.ActiveBorder, 0, 0, .Width - 1, .Height - 1)
        End With
    End Sub

    ''' <summary>
    ''' Fills the controls from the model when the form first loads; the constructor only lays them
    ''' out.
    ''' </summary>
    Private Sub frmGeometrie_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        DoPage()
    End Sub

    ''' <summary>
    ''' Finds which field the sender is by comparing its Name with the liNumerics entries and writes
    ''' its value to the matching property of the current element type. Many branches then read the
    ''' property back, and if the stored value differs the control is set to it. That assignment
    ''' raises this handler again, which writes the same value, finds it equal and stops.
    ''' </summary>
    Private Sub numControls_ValueChanged(sender As Object, e As EventArgs)
        'can be called by program and by user

        Dim currentNum As NumericUpDown = CType(sender, NumericUpDown)

        Select Case My.Forms.frmMain.DataBox.LocalPosition.InputData.ElementTyp
            Case cInputData.enElementTyp.Platte_Standard
                With My.Forms.frmMain.DataBox.LocalPosition.InputData.Geom_PlatteStd
                    'Zur Vermeidung von Unterbrechungen infolge eines Mausrades
                    'Check, ob sich der Wert innerhalb einer Eigenschaftsgrenze befindet
                    Select Case currentNum.Name
                        Case liNumerics.Item(0).Name
                            ' If the setter stores a different value, e.g. 3000 for a typed 5000,
                            ' the control is set back to 3000 so it shows what the model holds.
                            .BauteilLaenge = currentNum.Value
                            If Convert.ToSingle(currentNum.Value) <> .BauteilLaenge Then
                                currentNum.Value = .BauteilLaenge
                            End If
                        Case liNumerics.Item(1).Name
                            .BauteilBreite = currentNum.Value
                            If Convert.ToSingle(currentNum.Value) <> .BauteilBreite Then
                                currentNum.Value = .BauteilBreite
                            End If
                        Case liNumerics.Item(2).Name
                            ' Thickness has no read-back, so the control keeps the typed value
                            ' whatever the property stores.
                            .BauteilDicke = currentNum.Value
                    End Select

                End With
            Case cInputData.enElementTyp.Platte_Pi
                With My.Forms.frmMain.DataBox.LocalPosition.InputData.Geom_PlattePi
                    'Zur Vermeidung von Unterbrechungen infolge eines Mausrades
                    'Check, ob sich der Wert innerhalb einer Eigenschaftsgrenze befindet
                    Select Case currentNum.Name
                        Case liNumerics.Item(0).Name
                            .BauteilLaenge = currentNum.Value
                            If Convert.ToSingle(currentNum.Value) <> .BauteilLaenge Then
                                currentNum.Value = .BauteilLaenge
                            End If
                        Case liNumerics.Item(1).Name
                            .BauteilBreite = currentNum.Value
                            If Convert.ToSingle(currentNum.Value) <> .BauteilBreite Then
                                currentNum.Value = .BauteilBreite
                            End If
                        Case liNumerics.Item(2).Name
                            .PlattenDicke = currentNum.Value
                        Case liNumerics.Item(3).Name
                            .RippenGeometrie_Y.RippenHoehe = currentNum.Value
                        Case liNumerics.Item(4).Name
                            .RippenGeometrie_Y.RippenBreiteOben = currentNum.Value

                            ' When the value was accepted, DoPage re-reads every control from the
                            ' model, so any other shown values the setter changed are updated.
                            ' When it was not accepted, the control is reset and the re-raised
                            ' event reaches this branch again.
                            If Convert.ToSingle(currentNum.Value) <> .RippenGeometrie_Y.RippenBreiteOben Then
                                currentNum.Value = .RippenGeometrie_Y.RippenBreiteOben
                            Else
                                DoPage()
                            End If

                        Case liNumerics.Item(5).Name
                            .RippenGeometrie_Y.RippenBreiteUnten = currentNum.Value
                            If Convert.ToSingle(currentNum.Value) <> .RippenGeometrie_Y.RippenBreiteUnten Then
                                currentNum.Value = .RippenGeometrie_Y.RippenBreiteUnten
                            End If
                        Case liNumerics.Item(6).Name
                            ' Achse takes the element width as argument. Set and read-back
                            ' must pass the same BauteilBreite, or the comparison uses a different
                            ' rib spacing.
                            .RippenGeometrie_Y.Achse(.BauteilBreite) = currentNum.Value
                            If Convert.ToSingle(currentNum.Value) <> .RippenGeometrie_Y.Achse(.BauteilBreite) Then
                                currentNum.Value = .RippenGeometrie_Y.Achse(.BauteilBreite)
                            End If
                    End Select
                End With
            Case cInputData.enElementTyp.Platte_Kassettendecke
                With My.Forms.frmMain.DataBox.LocalPosition.InputData.Geom_PlatteKasettendecke
                    'Zur Vermeidung von Unterbrechungen infolge eines Mausrades
                    'Check, ob sich der Wert innerhalb einer Eigenschaftsgrenze befindet
                    Select Case currentNum.Name
                        Case liNumerics.Item(0).Name
                            .BauteilLaenge = currentNum.Value
                            If Convert.ToSingle(currentNum.Value) <> .BauteilLaenge Then
                                currentNum.Value = .BauteilLaenge
                            End If
                        Case liNumerics.Item(1).Name
                            .BauteilBreite = currentNum.Value
                            If Convert.ToSingle(currentNum.Value) <> .BauteilBreite Then
                                currentNum.Value = .BauteilBreite
                            End If
                        Case liNumerics.Item(2).Name
                            .PlattenDicke = currentNum.Value
                        Case liNumerics.Item(3).Name
                            .RippenGeometrie_Y.RippenHoehe = currentNum.Value
                        Case liNumerics.Item(4).Name
                            .RippenGeometrie_Y.RippenBreiteOben = currentNum.Value

                            ' Same pattern as for the Pi plate: reset the control on a differing
                            ' value, otherwise refresh the whole page.
                            If Convert.ToSingle(currentNum.Value) <> .RippenGeometrie_Y.RippenBreiteOben Then
                                currentNum.Value = .RippenGeometrie_Y.RippenBreiteOben
                            Else
                                DoPage()
                            End If

                        Case liNumerics.Item(5).Name
                            .RippenGeometrie_Y.RippenBreiteUnten = currentNum.Value
                            If Convert.ToSingle(currentNum.Value) <> .RippenGeometrie_Y.RippenBreiteUnten Then
                                currentNum.Value = .RippenGeometrie_Y.RippenBreiteUnten
                            End If
                        Case liNumerics.Item(6).Name
                            .RippenGeometrie_Y.Achse(.BauteilBreite) = currentNum.Value
                            If Convert.ToSingle(currentNum.Value) <> .RippenGeometrie_Y.Achse(.BauteilBreite) Then
                                currentNum.Value = .RippenGeometrie_Y.Achse(.BauteilBreite)
                            End If
                        Case liNumerics.Item(7).Name
                            .RippenGeometrie_X.RippenHoehe = currentNum.Value
                        Case liNumerics.Item(8).Name
                            .RippenGeometrie_X.RippenBreiteOben = currentNum.Value

                            ' The X-direction ribs of the waffle slab follow the same rule as the
                            ' Y ribs: DoPage runs only after an accepted top width.
                            If Convert.ToSingle(currentNum.Value) <> .RippenGeometrie_X.RippenBreiteOben Then
                                currentNum.Value = .RippenGeometrie_X.RippenBreiteOben
                            Else
                                DoPage()
                            End If

                        Case liNumerics.Item(9).Name
                            .RippenGeometrie_X.RippenBreiteUnten = currentNum.Value
                            If Convert.ToSingle(currentNum.Value) <> .RippenGeometrie_X.RippenBreiteUnten Then
                                currentNum.Value = .RippenGeometrie_X.RippenBreiteUnten
                            End If
                        Case liNumerics.Item(10).Name
                            ' The X axis is written and read with BauteilLaenge, matching the
                            ' argument DoPage uses for index 10.
                            .RippenGeometrie_X.Achse(.BauteilLaenge) = currentNum.Value
                            If Convert.ToSingle(currentNum.Value) <> .RippenGeometrie_X.Achse(.BauteilLaenge) Then
                                currentNum.Value = .RippenGeometrie_X.Achse(.BauteilLaenge)
                            End If
                    End Select
                End With
            Case cInputData.enElementTyp.Wand_Standard
                With My.Forms.frmMain.DataBox.LocalPosition.InputData.Geom_WandStd.Wand
                    Select Case currentNum.Name
                        Case liNumerics.Item(0).Name
                            .BauteilLaenge = currentNum.Value
                            If Convert.ToSingle(currentNum.Value) <> .BauteilLaenge Then
                                currentNum.Value = .BauteilLaenge
                            End If

                        Case liNumerics.Item(1).Name
                            .BauteilBreite = currentNum.Value
                            If Convert.ToSingle(currentNum.Value) <> .BauteilBreite Then
                                currentNum.Value = .BauteilBreite
                            End If

                        Case liNumerics.Item(2).Name
                            .BauteilDicke = currentNum.Value
                    End Select

                End With
            ' Sandwich walls have no numerics; their dimensions are edited through the layer grid.
            Case cInputData.enElementTyp.Wand_Sandwich

            Case cInputData.enElementTyp.Balken_Rechteck
                With My.Forms.frmMain.DataBox.LocalPosition.InputData.Geom_BalkenRechteck
                    Select Case currentNum.Name
                        Case liNumerics.Item(0).Name
                            .BauteilLaenge = currentNum.Value
                            If Convert.ToSingle(currentNum.Value) <> .BauteilLaenge Then
                                currentNum.Value = .BauteilLaenge
                            End If

                        Case liNumerics.Item(1).Name
                            .BauteilBreite = currentNum.Value
                            If Convert.ToSingle(currentNum.Value) <> .BauteilBreite Then
                                currentNum.Value = .BauteilBreite
                            End If

                        Case liNumerics.Item(2).Name
                            .BauteilDicke = currentNum.Value
                    End Select

                End With

            Case cInputData.enElementTyp.Balken_Doppel_T_Traeger
                With My.Forms.frmMain.DataBox.LocalPosition.InputData.Geom_BalkenDoppelTtraeger
                    Select Case currentNum.Name
                        Case liNumerics.Item(0).Name
                            .BauteilLaenge = currentNum.Value
                            If Convert.ToSingle(currentNum.Value) <> .BauteilLaenge Then
                                currentNum.Value = .BauteilLaenge
                            End If

                        Case liNumerics.Item(1).Name
                            .BauteilDicke = currentNum.Value
                            If Convert.ToSingle(currentNum.Value) <> .BauteilDicke Then
                                currentNum.Value = .BauteilDicke
                            End If

                        Case liNumerics.Item(2).Name
                            .BreiteOben = currentNum.Value
                            If Convert.ToSingle(currentNum.Value) <> .BreiteOben Then
                                currentNum.Value = .BreiteOben
                            End If

                        Case liNumerics.Item(3).Name
                            .BreiteMitte = currentNum.Value
                            If Convert.ToSingle(currentNum.Value) <> .BreiteMitte Then
                                currentNum.Value = .BreiteMitte
                            End If

                        Case liNumerics.Item(4).Name
                            .BreiteUnten = currentNum.Value
                            If Convert.ToSingle(currentNum.Value) <> .BreiteUnten Then
                                currentNum.Value = .BreiteUnten
                            End If

                        Case liNumerics.Item(5).Name
                            .HoeheGurtOben = currentNum.Value
                            If Convert.ToSingle(currentNum.Value) <> .HoeheGurtOben Then
                                currentNum.Value = .HoeheGurtOben
                            End If

                        Case liNumerics.Item(6).Name
                            .HoeheGurtUnten = currentNum.Value
                            If Convert.ToSingle(currentNum.Value) <> .HoeheGurtUnten Then
                                currentNum.Value = .HoeheGurtUnten
                            End If

                        Case liNumerics.Item(7).Name
                            .HoeheSchraegeOben = currentNum.Value
                            If Convert.ToSingle(currentNum.Value) <> .HoeheSchraegeOben Then
                                currentNum.Value = .HoeheSchraegeOben
                            End If

                        Case liNumerics.Item(8).Name
                            .HoeheSchraegeUnten = currentNum.Value
                            If Convert.ToSingle(currentNum.Value) <> .HoeheSchraegeUnten Then
                                currentNum.Value = .HoeheSchraegeUnten
                            End If


                    End Select

                End With
            Case cInputData.enElementTyp.Balken_Binder
                With My.Forms.frmMain.DataBox.LocalPosition.InputData.Geom_BalkenBinder
                    Select Case currentNum.Name
                        Case liNumerics.Item(0).Name
                            .BauteilLaenge = currentNum.Value
                            If Convert.ToSingle(currentNum.Value) <> .BauteilLaenge Then
                                currentNum.Value = .BauteilLaenge
                            End If

                        Case liNumerics.Item(1).Name
                            .BinderHoeheStart = currentNum.Value
                            If Convert.ToSingle(currentNum.Value) <> .BinderHoeheStart Then
                                currentNum.Value = .BinderHoeheStart
                            End If

                        Case liNumerics.Item(2).Name
                            .BinderHoeheMitte = currentNum.Value
                            If Convert.ToSingle(currentNum.Value) <> .BinderHoeheMitte Then
                                currentNum.Value = .BinderHoeheMitte
                            End If

                        Case liNumerics.Item(3).Name
                            .BinderHoeheEnde = currentNum.Value
                            If Convert.ToSingle(currentNum.Value) <> .BinderHoeheEnde Then
                                currentNum.Value = .BinderHoeheEnde
                            End If

                        Case liNumerics.Item(4).Name
                            .KnickAchse = currentNum.Value
                            If Convert.ToSingle(currentNum.Value) <> .KnickAchse Then
                                currentNum.Value = .KnickAchse
                            End If

                        Case liNumerics.Item(5).Name
                            .BreiteOben = currentNum.Value
                            If Convert.ToSingle(currentNum.Value) <> .BreiteOben Then
                                currentNum.Value = .BreiteOben
                            End If

                        Case liNumerics.Item(6).Name
                            .BreiteMitte = currentNum.Value
                            If Convert.ToSingle(currentNum.Value) <> .BreiteMitte Then
                                currentNum.Value = .BreiteMitte
                            End If

                        Case liNumerics.Item(7).Name
                            .BreiteUnten = currentNum.Value
                            If Convert.ToSingle(currentNum.Value) <> .BreiteUnten Then
                                currentNum.Value = .BreiteUnten
                            End If

                        Case liNumerics.Item(8).Name
                            .HoeheGurtOben = currentNum.Value
                            If Convert.ToSingle(currentNum.Value) <> .HoeheGurtOben Then
                                currentNum.Value = .HoeheGurtOben
                            End If

                        Case liNumerics.Item(9).Name
                            .HoeheGurtUnten = currentNum.Value
                            If Convert.ToSingle(currentNum.Value) <> .HoeheGurtUnten Then
                                currentNum.Value = .HoeheGurtUnten
                            End If

                        Case liNumerics.Item(10).Name
                            .HoeheSchraegeOben = currentNum.Value
                            If Convert.ToSingle(currentNum.Value) <> .HoeheSchraegeOben Then
                                currentNum.Value = .HoeheSchraegeOben
                            End If

                        Case liNumerics.Item(11).Name
                            .HoeheSchraegeUnten = currentNum.Value
                            If Convert.ToSingle(currentNum.Value) <> .HoeheSchraegeUnten Then
                                currentNum.Value = .HoeheSchraegeUnten
                            End If


                    End Select

                End With
            Case cInputData.enElementTyp.Stuetze
                With My.Forms.frmMain.DataBox.LocalPosition.InputData.Geom_Stuetze
                    Select Case currentNum.Name
                        Case liNumerics.Item(0).Name
                            .BauteilLaenge = currentNum.Value
                            If Convert.ToSingle(currentNum.Value) <> .BauteilLaenge Then
                                currentNum.Value = .BauteilLaenge
                            End If

                        Case liNumerics.Item(1).Name
                            .BauteilBreite = currentNum.Value
                            If Convert.ToSingle(currentNum.Value) <> .BauteilBreite Then
                                currentNum.Value = .BauteilBreite
                            End If

                        Case liNumerics.Item(2).Name
                            .BauteilDicke = currentNum.Value
                    End Select

                End With
            Case cInputData.enElementTyp.Rohr
                With My.Forms.frmMain.DataBox.LocalPosition.InputData.Geom_Rohr
                    Select Case currentNum.Name
                        Case liNumerics.Item(0).Name
                            .DurchmesserAussen = currentNum.Value
                            If Convert.ToSingle(currentNum.Value) <> .DurchmesserAussen Then
                                currentNum.Value = .DurchmesserAussen
                            End If

                        Case liNumerics.Item(1).Name
                            .DurchmesserInnen = currentNum.Value
                            If Convert.ToSingle(currentNum.Value) <> .DurchmesserInnen Then
                                currentNum.Value = .DurchmesserInnen
                            End If
                        Case liNumerics.Item(2).Name
                            .BauteilLaenge = currentNum.Value
                            If Convert.ToSingle(currentNum.Value) <> .BauteilLaenge Then
                                currentNum.Value = .BauteilLaenge
                            End If
                    End Select

                End With
            Case cInputData.enElementTyp.SchachtKasten_Rund
                With My.Forms.frmMain.DataBox.LocalPosition.InputData.Geom_SchachtRund
                    Select Case currentNum.Name
                        Case liNumerics.Item(0).Name
                            .DurchmesserAussen = currentNum.Value
                            If Convert.ToSingle(currentNum.Value) <> .DurchmesserAussen Then
                                currentNum.Value = .DurchmesserAussen
                            End If

                        Case liNumerics.Item(1).Name
                            .DurchmesserInnen = currentNum.Value
                            If Convert.ToSingle(currentNum.Value) <> .DurchmesserInnen Then
                                currentNum.Value = .DurchmesserInnen
                            End If

                        Case liNumerics.Item(2).Name
                            .BauteilDicke = currentNum.Value
                            If Convert.ToSingle(currentNum.Value) <> .BauteilDicke Then
                                currentNum.Value = .BauteilDicke
                            End If

                        Case liNumerics.Item(3).Name
                            .DeckelDicke = currentNum.Value
                            If Convert.ToSingle(currentNum.Value) <> .DeckelDicke Then
                                currentNum.Value = .DeckelDicke
                            End If

                    End Select

                End With
            Case cInputData.enElementTyp.SchachtKasten_Rechteckig
                With My.Forms.frmMain.DataBox.LocalPosition.InputData.Geom_SchachtRechteckig
                    Select Case currentNum.Name
                        Case liNumerics.Item(0).Name
                            .BauteilLaenge = currentNum.Value
                            If Convert.ToSingle(currentNum.Value) <> .BauteilLaenge Then
                                currentNum.Value = .BauteilLaenge
                            End If

                        Case liNumerics.Item(1).Name
                            .BauteilBreite = currentNum.Value
                            If Convert.ToSingle(currentNum.Value) <> .BauteilBreite Then
                                currentNum.Value = .BauteilBreite
                            End If

                        Case liNumerics.Item(2).Name
                            .BauteilDicke = currentNum.Value
                            If Convert.ToSingle(currentNum.Value) <> .BauteilDicke Then
                                currentNum.Value = .BauteilDicke
                            End If

                        Case liNumerics.Item(3).Name
                            .WandDicke = currentNum.Value
                            If Convert.ToSingle(currentNum.Value) <> .WandDicke Then
                                currentNum.Value = .WandDicke
                            End If

                        Case liNumerics.Item(4).Name
                            .DeckelDicke = currentNum.Value
                            If Convert.ToSingle(currentNum.Value) <> .DeckelDicke Then
                                currentNum.Value = .DeckelDicke
                            End If

                    End Select

                End With

        End Select

    End Sub

    ''' <summary>
    ''' Runs InitializeComponent, then computes sff from the designed form size before any layout
    ''' that uses it. The unscaled row height is taken before a grid setup can scale it. The
    ''' numerics and labels are collected and laid out row by row, the combo is filled, and the
    ''' handlers are attached once.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        ' Each button gets its own ImageList; ImageIndex 1 shows the down arrow and 0 the up
        ' arrow.
        btnDownOpening.ImageList = BuildImageListFromResources_ImageList1()
        btnDownOpening.ImageIndex = 1
        btnUpOpening.ImageList = BuildImageListFromResources_ImageList1()
        btnUpOpening.ImageIndex = 0

        btnDownWandSchicht.ImageList = BuildImageListFromResources_ImageList1()
        btnDownWandSchicht.ImageIndex = 1
        btnUpWandSchicht.ImageList = BuildImageListFromResources_ImageList1()
        btnUpWandSchicht.ImageIndex = 0

        'Set the standard Form Factor
        sff.X = (Me.Width / 270)
        ' For a form of 405 × 675 pixels, sff becomes (1.5, 1.5).
        sff.Y = (Me.Height / 450)

        'DGV rowheight for standard ff
        DGV_BaseRowHeight = Me.dgvAussparungen.RowTemplate.Height

        'auto size panels
        Me.panAussparungen.AutoSize = True
        ' AutoSize lets the panels grow to fit the repositioned controls.
        Me.panBauteilabmessungen.AutoSize = True
        Me.panWandSandwich_Optionen.AutoSize = True
        Me.panWandSchichten.AutoSize = True

        'build up lists for numerics and labes to
        For Each c As Control In panBauteilabmessungen.Controls
            ' The panel's collection order sets each numeric's index, which all per-type index
            ' lookups in this form depend on.
            If TypeOf c Is NumericUpDown Then liNumerics.Add(c)
            If TypeOf c Is Label Then
                ' LabelWithLine controls and lblDeckelModus are skipped so that each remaining
                ' label keeps the same index as the numeric it sits beside.
                If TypeOf c Is meldeFen.LabelWithLine Then Continue For
                If CType(c, Label).Name = "lblDeckelModus" Then Continue For
                liLabels.Add(c)
            End If
        Next

        'Setup positions of the Labels and Numerics
        'adjusts to forms width
        Dim dy As Integer = 26 * sff.Y
        ' dy is 26 * sff.Y converted to an integer. At sff = 1.5 the rows are 39 pixels apart and
        ' the first label starts at (18, 12).
        ptLabelBase = New Point(12 * sff.X, 8 * sff.Y)
        ' Each label is half the panel width wide and as tall as its numeric, placed at row index
        ' × dy.
        For indx As Integer = 0 To liNumerics.Count - 1
            'Size
            liLabels.Item(indx).Size = New Size(0.5 * panBauteilabmessungen.Width, liNumerics.Item(indx).Height)
            'Position
            liLabels.Item(indx).Location = New Point(ptLabelBase.X, ptLabelBase.Y + dy * indx)
        Next

        ' Numerics start right of the label column: for a panel width of 270 the labels are 135
        ' wide, so x = 12 + 135 + 8 = 155 at sff = (1, 1). The horizontal gap is scaled by sff.X.
        ptNumericBase = New Point(ptLabelBase.X + liLabels.Item(0).Width + 8 * sff.X, 8 * sff.Y)
        ' Numerics share one x column and the same spacing dy, so label i and numeric i sit on the
        ' same row.
        For indx As Integer = 0 To liNumerics.Count - 1
            liNumerics.Item(indx).Location = New Point(ptNumericBase.X, ptNumericBase.Y + dy * indx)
        Next

        'Introduced in Ver3.4.7 due to differnces between 
        '"DesingerWindow" and "RuntimeWindow"
        panAussparungen.Size = New Size(270, 190)
        ' These fixed pixel sizes are not multiplied by sff, unlike the label and numeric layout
        ' above.
        panWandSchichten.Size = New Size(270, 158)
        'Setup the lower rect part of the control
        SetAppStrings()

        'combobox deckelmodus
        liDeckel.Add(My.Resources.frmGeometrie_cboDeckel_Unten)
        ' The order added here is the order of the combo items, which must stay Unten, Oben, Kein
        ' for the index mapping.
        liDeckel.Add(My.Resources.frmGeometrie_cboDeckel_Oben)
        liDeckel.Add(My.Resources.frmGeometrie_cboDeckel_Kein)

        ' Items are cleared first so the combo holds exactly the three lid-mode texts in liDeckel
        ' order.
        cboDeckelModus.Items.Clear()
        cboDeckelModus.Items.AddRange(liDeckel.ToArray)

        ' Attached once here; DoPage keeps the count balanced by removing and re-adding them
        ' together.
        AddEventHandlers()


    End Sub

    ''' <summary>
    ''' Writes the entered opening row into the model's SelectedIndex. It only acts while the grid
    ''' has focus, so selections made during grid setup do not change the model. The InputData
    ''' handlers are detached during the write and re-attached at the end.
    ''' </summary>
    Private Sub dgvAussparungen_RowEnter(sender As Object, e As DataGridViewCellEventArgs)
        'Fix Bug on startup of DoPage()
        If dgvAussparungen.Focused = False Then Exit Sub

        My.Forms.frmMain.DataBox.LocalPosition.InputData.RemoveEventHandlers()

        Select Case My.Forms.frmMain.DataBox.LocalPosition.InputData.ElementTyp
            Case cInputData.enElementTyp.Platte_Standard
                With My.Forms.frmMain.DataBox.LocalPosition.InputData.Geom_PlatteStd.Aussparungen
                    'Avoid repeatedly call of the event, if there are no new entry in 
                    If .SelectedIndex <> e.RowIndex Then
                        .SelectedIndex = (e.RowIndex)
                        ' The preview is invalidated only when the index actually changed, so
                        ' re-entering the same row costs nothing.
                        RaiseEvent InvalidatePreviewPanel_TOP()
                    End If
                End With

            Case cInputData.enElementTyp.Wand_Standard
                With My.Forms.frmMain.DataBox.LocalPosition.InputData.Geom_WandStd.Wand.Aussparungen
                    'Avoid repeatedly call of the event, if there are no new entry in 
                    If .SelectedIndex <> e.RowIndex Then
                        .SelectedIndex = (e.RowIndex)
                        RaiseEvent InvalidatePreviewPanel_FRONT()
                    End If
                End With

            Case cInputData.enElementTyp.Wand_Sandwich
                With My.Forms.frmMain.DataBox.LocalPosition.InputData.Geom_WandSandwich
                    'Avoid repeatedly call of the event, if there are no new entry in 
                    If .WandSchichten.Item(.WandSchichten.SelectedIndex).Aussparungen.SelectedIndex <> e.RowIndex Then
                        'if bWandSchichtendeckungsgleich = true then apply for all
                        If .WandSchichten.WandschichtenDeckungsgleich = True Then
                            ' In congruent mode the same opening index is selected in every layer
                            ' except 1, keeping the layers' selections aligned.
                            For i As Integer = 0 To .WandSchichten.Count - 1
                                If i = 1 Then Continue For
                                .WandSchichten.Item(i).Aussparungen.SelectedIndex = e.RowIndex
                            Next
                        Else
                            .WandSchichten.Item(.WandSchichten.SelectedIndex).Aussparungen.SelectedIndex = (e.RowIndex)
                        End If
                        ' Sandwich walls invalidate the general preview instead of a single view.
                        RaiseEvent InvalidatePreviewPanel()
                    End If
                End With
        End Select

        My.Forms.frmMain.DataBox.LocalPosition.InputData.AddEventHandlers()
    End Sub

    ''' <summary>
    ''' Handles entry into a layer row. It first repairs the selection after a setup error or a
    ''' multi-row selection, then records the row. When focused, it makes the entered layer the
    ''' model's selected layer and rebuilds the opening grid for it.
    ''' </summary>
    Private Sub dgvWandSchichten_RowEnter(sender As Object, e As DataGridViewCellEventArgs)
        'Reset the row selection if invalid data was input
        If bDataGridViewError_Wandschichten = True Then
            ' After a setup error only the entered row stays selected, and the flag is cleared so
            ' this runs once.
            For Each r As DataGridViewRow In dgvWandSchichten.Rows
                r.Selected = False
            Next
            dgvWandSchichten.Rows(e.RowIndex).Selected = True
            bDataGridViewError_Wandschichten = False
        End If

        ' Collapses any multi-row selection to the entered row, since the buttons read only
        ' SelectedRows(0).
        If dgvWandSchichten.SelectedRows.Count > 1 Then

            For Each r As DataGridViewRow In dgvWandSchichten.Rows
                r.Selected = False
            Next
            dgvWandSchichten.Rows(e.RowIndex).Selected = True
        End If

        ' Stored before the focus check, so CurrentCellChanged can restore it even when the grid
        ' was not focused.
        iLastRowIndex = e.RowIndex

        'Fix Bug on startup of DoPage()
        If dgvWandSchichten.Focused = False Then Exit Sub

        My.Forms.frmMain.DataBox.LocalPosition.InputData.RemoveEventHandlers()

        Select Case My.Forms.frmMain.DataBox.LocalPosition.InputData.ElementTyp
            Case cInputData.enElementTyp.Platte_Standard

            Case cInputData.enElementTyp.Wand_Standard

            Case cInputData.enElementTyp.Wand_Sandwich
                With My.Forms.frmMain.DataBox.LocalPosition.InputData.Geom_WandSandwich.WandSchichten
                    'Avoid repeatedly call of the event, if there are no new entry selction
                    If .SelectedIndex <> iLastRowIndex Then
                        ' Makes the entered row the model's selected layer; the check above skips
                        ' re-entering the same row.
                        .SelectedIndex = iLastRowIndex
                        ' For layer 1 its length, width and both offsets become read-only, so only
                        ' BauteilDicke stays editable there.
                        If .SelectedIndex = 1 Then
                            With dgvWandSchichten
                                .Columns("BauteilLaenge").ReadOnly = True
                                .Columns("BauteilBreite").ReadOnly = True
                                .Columns("NullOffset_X").ReadOnly = True
                                .Columns("NullOffset_Y").ReadOnly = True
                            End With
                        Else
                            With dgvWandSchichten
                                .Columns("BauteilLaenge").ReadOnly = False
                                .Columns("BauteilBreite").ReadOnly = False
                                .Columns("NullOffset_X").ReadOnly = False
                                .Columns("NullOffset_Y").ReadOnly = False
                            End With
                        End If
                        ' Caption shows the 1-based layer number, e.g. SelectedIndex 0 shows layer
                        ' 1.
                        lblAussparungen1.Text = My.Resources.frmGeometrie_lblAussparungen1 & " - " & My.Resources.frmGeometrie_Wandschicht & " " & (.SelectedIndex + 1).ToString & " [cm]:"
                        ' The opening grid is rebound to the newly selected layer's list.
                        SetupDataGrid_Aussparungen_WandSandwich(.SelectedIndex)
                        RaiseEvent InvalidatePreviewPanel()
                    End If
                End With
        End Select

        My.Forms.frmMain.DataBox.LocalPosition.InputData.AddEventHandlers()
    End Sub

    ''' <summary>
    ''' Moves the selected opening one row up in the current element's list. RowEnter is detached
    ''' while the list and grid are rebuilt, and the early exits happen before the detach, so
    ''' nothing is left unattached. The rebuilt grid selects the list's SelectedIndex, which this
    ''' handler does not set.
    ''' </summary>
    Private Sub btnUpOpening_Click(sender As Object, e As EventArgs) Handles btnUpOpening.Click
        Select Case My.Forms.frmMain.DataBox.LocalPosition.InputData.ElementTyp
            Case cInputData.enElementTyp.Platte_Standard
                With My.Forms.frmMain.DataBox.LocalPosition.InputData.Geom_PlatteStd
                    'Exit if only one or zero datarows
                    If .Aussparungen.Count < 2 Then
                        Exit Sub
                    End If

                    RemoveHandler dgvAussparungen.RowEnter, AddressOf dgvAussparungen_RowEnter

                    ' Requires a selected row, since SelectedRows(0) is read; at row 0 nothing
                    ' moves.
                    Dim sel As Integer = dgvAussparungen.SelectedRows(0).Index
                    If sel > 0 Then
                        ' Remove then insert one place earlier swaps two neighbours: [A, B, C]
                        ' with sel = 2 becomes [A, B] and then [A, C, B].
                        Dim a As cOpening = .Aussparungen.Item(sel)
                        .Aussparungen.RemoveAt(sel)
                        .Aussparungen.InsertOpening(sel - 1, a)

                        SetupDataGrid_Aussparungen_PlatteStandard()
                        RaiseEvent InvalidatePreviewPanel()
                    End If
                    AddHandler dgvAussparungen.RowEnter, AddressOf dgvAussparungen_RowEnter

                End With
            Case cInputData.enElementTyp.Wand_Standard
                With My.Forms.frmMain.DataBox.LocalPosition.InputData.Geom_WandStd.Wand
                    'Exit if only one or zero datarows
                    If .Aussparungen.Count < 2 Then
                        Exit Sub
                    End If

                    RemoveHandler dgvAussparungen.RowEnter, AddressOf dgvAussparungen_RowEnter

                    Dim sel As Integer = dgvAussparungen.SelectedRows(0).Index
                    If sel > 0 Then
                        Dim a As cOpening = .Aussparungen.Item(sel)
                        .Aussparungen.RemoveAt(sel)
                        .Aussparungen.InsertOpening(sel - 1, a)

                        SetupDataGrid_Aussparungen_WandStandard()
                        RaiseEvent InvalidatePreviewPanel()

                    End If
                    AddHandler dgvAussparungen.RowEnter, AddressOf dgvAussparungen_RowEnter
                End With
            Case cInputData.enElementTyp.Wand_Sandwich
                With My.Forms.frmMain.DataBox.LocalPosition.InputData.Geom_WandSandwich
                    'Exit if only one or zero datarows
                    If .WandSchichten.Item(.WandSchichten.SelectedIndex).Aussparungen.Count < 2 Then
                        Exit Sub
                    End If

                    RemoveHandler dgvAussparungen.RowEnter, AddressOf dgvAussparungen_RowEnter

                    Dim sel As Integer = dgvAussparungen.SelectedRows(0).Index
                    If sel > 0 Then
                        ' In congruent mode the same row moves in every layer except 1, so the
                        ' openings stay at matching indices in all those layers.
                        If .WandSchichten.WandschichtenDeckungsgleich = True Then
                            Dim ALayer As cOpening
                            For i As Integer = 0 To .WandSchichten.Count - 1
                                'skip isulation layer
                                If i = 1 Then Continue For
                                ALayer = .WandSchichten.Item(i).Aussparungen.Item(sel)
                                .WandSchichten.Item(i).Aussparungen.RemoveAt(sel)
                                .WandSchichten.Item(i).Aussparungen.InsertOpening(sel - 1, ALayer)
                            Next
                        Else
                            Dim a As cOpening = .WandSchichten.Item(.WandSchichten.SelectedIndex).Aussparungen.Item(sel)
                            .WandSchichten.Item(.WandSchichten.SelectedIndex).Aussparungen.RemoveAt(sel)
                            .WandSchichten.Item(.WandSchichten.SelectedIndex).Aussparungen.InsertOpening(sel - 1, a)
                        End If
                        SetupDataGrid_Aussparungen_WandSandwich(.WandSchichten.SelectedIndex)
                        RaiseEvent InvalidatePreviewPanel()

                    End If
                    AddHandler dgvAussparungen.RowEnter, AddressOf dgvAussparungen_RowEnter
                End With

        End Select
    End Sub

    ''' <summary>
    ''' Moves the selected opening one row down, using the same remove-and-insert swap as the up
    ''' button. The last row cannot move down.
    ''' </summary>
    Private Sub btnDownOpening_Click(sender As Object, e As EventArgs) Handles btnDownOpening.Click
        Select Case My.Forms.frmMain.DataBox.LocalPosition.InputData.ElementTyp
            Case cInputData.enElementTyp.Platte_Standard
                With My.Forms.frmMain.DataBox.LocalPosition.InputData.Geom_PlatteStd
                    'Exit if only one or zero datarows
                    If .Aussparungen.Count < 2 Then
                        Exit Sub
                    End If

                    RemoveHandler dgvAussparungen.RowEnter, AddressOf dgvAussparungen_RowEnter

                    Dim sel As Integer = dgvAussparungen.SelectedRows(0).Index
                    ' Example: [A, B, C] with sel = 0 becomes [B, C] after the removal, and
                    ' inserting A at index 1 gives [B, A, C].
                    If sel < .Aussparungen.Count - 1 Then
                        Dim a As cOpening = .Aussparungen.Item(sel)
                        .Aussparungen.RemoveAt(sel)
                        .Aussparungen.InsertOpening(sel + 1, a)

                        SetupDataGrid_Aussparungen_PlatteStandard()
                        RaiseEvent InvalidatePreviewPanel()
                    End If
                    AddHandler dgvAussparungen.RowEnter, AddressOf dgvAussparungen_RowEnter

                End With
            Case cInputData.enElementTyp.Wand_Standard
                With My.Forms.frmMain.DataBox.LocalPosition.InputData.Geom_WandStd.Wand
                    'Exit if only one or zero datarows
                    If .Aussparungen.Count < 2 Then Exit Sub

                    RemoveHandler dgvAussparungen.RowEnter, AddressOf dgvAussparungen_RowEnter

                    Dim sel As Integer = dgvAussparungen.SelectedRows(0).Index
                    If sel < .Aussparungen.Count - 1 Then
                        Dim a As cOpening = .Aussparungen.Item(sel)
                        .Aussparungen.RemoveAt(sel)
                        .Aussparungen.InsertOpening(sel + 1, a)

                        SetupDataGrid_Aussparungen_WandStandard()
                        RaiseEvent InvalidatePreviewPanel()
                    End If
                    AddHandler dgvAussparungen.RowEnter, AddressOf dgvAussparungen_RowEnter
                End With
            Case cInputData.enElementTyp.Wand_Sandwich
                With My.Forms.frmMain.DataBox.LocalPosition.InputData.Geom_WandSandwich
                    'Exit if only one or zero datarows
                    If .WandSchichten.Item(.WandSchichten.SelectedIndex).Aussparungen.Count < 2 Then
                        Exit Sub
                    End If

                    RemoveHandler dgvAussparungen.RowEnter, AddressOf dgvAussparungen_RowEnter

                    Dim sel As Integer = dgvAussparungen.SelectedRows(0).Index
                    ' The bound is taken from the selected layer's list; in congruent mode the
                    ' other layers need at least as many openings.
                    If sel < .WandSchichten.Item(.WandSchichten.SelectedIndex).Aussparungen.Count - 1 Then
                        If .WandSchichten.WandschichtenDeckungsgleich = True Then
                            Dim ALayer As cOpening
                            For i As Integer = 0 To .WandSchichten.Count - 1
                                ' Layer 1 is skipped here as in every other congruent loop.
                                If i = 1 Then Continue For
                                ALayer = .WandSchichten.Item(i).Aussparungen.Item(sel)
                                .WandSchichten.Item(i).Aussparungen.RemoveAt(sel)
                                .WandSchichten.Item(i).Aussparungen.InsertOpening(sel + 1, ALayer)
                            Next
                        Else
                            Dim a As cOpening = .WandSchichten.Item(.WandSchichten.SelectedIndex).Aussparungen.Item(sel)
                            .WandSchichten.Item(.WandSchichten.SelectedIndex).Aussparungen.RemoveAt(sel)
                            .WandSchichten.Item(.WandSchichten.SelectedIndex).Aussparungen.InsertOpening(sel + 1, a)
                        End If

                        SetupDataGrid_Aussparungen_WandSandwich(.WandSchichten.SelectedIndex)
                        RaiseEvent InvalidatePreviewPanel()

                    End If
                    AddHandler dgvAussparungen.RowEnter, AddressOf dgvAussparungen_RowEnter
                End With

        End Select
    End Sub

    ''' <summary>
    ''' Adds a wall layer to a sandwich wall, up to maxNum = 3 layers, then rebuilds both grids.
    ''' Afterwards the anchors (in automatic mode) and the calculation are rerun, and the preview is
    ''' invalidated. Other element types only get the recalculation.
    ''' </summary>
    Private Sub btnAddWandSchicht_Click(sender As Object, e As EventArgs) Handles btnAddWandSchicht.Click
        My.Forms.frmMain.DataBox.LocalPosition.InputData.RemoveEventHandlers()

        Dim maxNum As Integer = 3
        With My.Forms.frmMain.DataBox.LocalPosition.InputData
            Select Case .ElementTyp
                Case cInputData.enElementTyp.Platte_Standard

                Case cInputData.enElementTyp.Wand_Sandwich
                    With My.Forms.frmMain.DataBox.LocalPosition.InputData.Geom_WandSandwich

                        If .WandSchichten.Count < maxNum Then
                            ' The new layer is numbered Count + 1 and is constructed with the
                            ' currently selected layer as its argument.
                            .WandSchichten.AddWallLayer(New cWall(.WandSchichten.Count + 1, .WandSchichten.Item(.WandSchichten.SelectedIndex)))
                            ' Called after every add or remove of a layer here, before the grids
                            ' are rebuilt.
                            .WandSchichten.UpdateParentElementsOfOpenings()

                            ' The layer grid is rebuilt before the opening grid, so the opening
                            ' grid uses the layer selection that exists after the add.
                            SetupDataGrid_WandSchichten_WandSandwich()
                            SetupDataGrid_Aussparungen_WandSandwich(.WandSchichten.SelectedIndex)
                        Else
                            Dim msg As String = My.Resources.frmGeometrie_Message_MaxAnzahlWandSchichten

                            MessageBox.Show(msg)

                        End If
                    End With
            End Select
        End With
        My.Forms.frmMain.DataBox.LocalPosition.InputData.AddEventHandlers()

        With My.Forms.frmMain.DataBox
            If .LocalPosition.InputData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.automatisch Then
                .Calculation.CalculateAnchorPositions_AutoMode()
            End If

            .Calculation.Calculate()
        End With

        RaiseEvent InvalidatePreviewPanel()
    End Sub

    ''' <summary>
    ''' Removes the layer at the selected grid row if more than one layer exists, so the last layer
    ''' can never be removed. It then rebuilds both grids and recalculates.
    ''' </summary>
    Private Sub btnRemoveWandSchicht_Click(sender As Object, e As EventArgs) Handles btnRemoveWandSchicht.Click
        My.Forms.frmMain.DataBox.LocalPosition.InputData.RemoveEventHandlers()

        With My.Forms.frmMain.DataBox.LocalPosition.InputData
            Select Case .ElementTyp
                Case cInputData.enElementTyp.Platte_Standard

                Case cInputData.enElementTyp.Wand_Sandwich
                    With My.Forms.frmMain.DataBox.LocalPosition.InputData.Geom_WandSandwich
                        If .WandSchichten.Count > 1 Then
                            ' The grid row index is used as the list index, which holds because
                            ' sorting is disabled in the layer grid.
                            .WandSchichten.RemoveWallLayerAt(dgvWandSchichten.SelectedRows.Item(0).Index)
                            .WandSchichten.UpdateParentElementsOfOpenings()

                            SetupDataGrid_WandSchichten_WandSandwich()
                            SetupDataGrid_Aussparungen_WandSandwich(.WandSchichten.SelectedIndex)

                        End If
                    End With
            End Select
        End With

        My.Forms.frmMain.DataBox.LocalPosition.InputData.AddEventHandlers()

        With My.Forms.frmMain.DataBox
            If .LocalPosition.InputData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.automatisch Then
                .Calculation.CalculateAnchorPositions_AutoMode()
            End If

            .Calculation.Calculate()
        End With

        RaiseEvent InvalidatePreviewPanel()

    End Sub

    ''' <summary>
    ''' Moves the selected layer one position up using remove-then-insert. With fewer than two
    ''' layers the Exit Sub leaves before any recalculation.
    ''' </summary>
    Private Sub btnUpWandSchicht_Click(sender As Object, e As EventArgs) Handles btnUpWandSchicht.Click
        With My.Forms.frmMain.DataBox.LocalPosition.InputData
            Select Case .ElementTyp
                Case cInputData.enElementTyp.Platte_Standard

                Case cInputData.enElementTyp.Wand_Sandwich
                    With My.Forms.frmMain.DataBox.LocalPosition.InputData.Geom_WandSandwich
                        'Exit if only one or zero datarows
                        If .WandSchichten.Count < 2 Then
                            Exit Sub
                        End If
                        ' RowEnter for layers is detached during the rebuild so the grid rebuild
                        ' does not change the model's layer selection.
                        RemoveHandler dgvWandSchichten.RowEnter, AddressOf dgvWandSchichten_RowEnter

                        Dim sel As Integer = dgvWandSchichten.SelectedRows(0).Index
                        If sel > 0 Then
                            ' Example: layers [L1, L2, L3] with sel = 1 become [L2, L1, L3].
                            Dim a As cWall = .WandSchichten.Item(sel)
                            .WandSchichten.RemoveAt(sel)
                            .WandSchichten.InsertWallLayer(sel - 1, a)

                            SetupDataGrid_WandSchichten_WandSandwich()
                            SetupDataGrid_Aussparungen_WandSandwich(.WandSchichten.SelectedIndex)
                        End If
                        AddHandler dgvWandSchichten.RowEnter, AddressOf dgvWandSchichten_RowEnter
                    End With
            End Select
        End With

        With My.Forms.frmMain.DataBox
            If .LocalPosition.InputData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.automatisch Then
                .Calculation.CalculateAnchorPositions_AutoMode()
            End If

            .Calculation.Calculate()
        End With

        RaiseEvent InvalidatePreviewPanel()
    End Sub

    ''' <summary>
    ''' Mirror of the up button: moves the selected layer one position down unless it is the last
    ''' one.
    ''' </summary>
    Private Sub btnDownWandSchicht_Click(sender As Object, e As EventArgs) Handles btnDownWandSchicht.Click
        With My.Forms.frmMain.DataBox.LocalPosition.InputData
            Select Case .ElementTyp
                Case cInputData.enElementTyp.Platte_Standard

                Case cInputData.enElementTyp.Wand_Sandwich
                    With My.Forms.frmMain.DataBox.LocalPosition.InputData.Geom_WandSandwich
                        'Exit if only one or zero datarows
                        If .WandSchichten.Count < 2 Then
                            Exit Sub
                        End If

                        RemoveHandler dgvWandSchichten.RowEnter, AddressOf dgvWandSchichten_RowEnter
                        Dim sel As Integer = dgvWandSchichten.SelectedRows(0).Index

                        If sel < .WandSchichten.Count - 1 Then
                            Dim a As cWall = .WandSchichten.Item(sel)
                            .WandSchichten.RemoveAt(sel)
                            ' Example: [L1, L2, L3] with sel = 1 becomes [L1, L3, L2].
                            .WandSchichten.InsertWallLayer(sel + 1, a)

                            SetupDataGrid_WandSchichten_WandSandwich()
                            SetupDataGrid_Aussparungen_WandSandwich(.WandSchichten.SelectedIndex)

                        End If
                        AddHandler dgvWandSchichten.RowEnter, AddressOf dgvWandSchichten_RowEnter
                    End With
            End Select
        End With

        With My.Forms.frmMain.DataBox
            If .LocalPosition.InputData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.automatisch Then
                .Calculation.CalculateAnchorPositions_AutoMode()
            End If

            .Calculation.Calculate()
        End With

        RaiseEvent InvalidatePreviewPanel()

    End Sub

    ''' <summary>
    ''' Clears every row selection in the layer grid and selects only the model's selected layer row
    ''' again.
    ''' </summary>
    Private Sub DataGridViewError_Wandschichten_EventHandler(e As DataGridViewCellEventArgs) Handles Me.DataGridViewError_Wandschichten
        Dim r As Integer = My.Forms.frmMain.DataBox.LocalPosition.InputData.Geom_WandSandwich.WandSchichten.SelectedIndex

        With My.Forms.frmMain.DataBox.LocalPosition.InputData.Geom_WandSandwich
            For Each row As DataGridViewRow In dgvWandSchichten.Rows
                row.Selected = False
            Next

            dgvWandSchichten.Rows(.WandSchichten.SelectedIndex).Selected = True
        End With

    End Sub

    ''' <summary>
    ''' Runs after any cell edit in either grid. For sandwich walls it propagates layer or opening
    ''' changes inside the model. It then re-attaches the model handlers that the begin-edit
    ''' handlers detached, recalculates and invalidates the preview. The plate and standard wall
    ''' types only get the re-attach and recalculation.
    ''' </summary>
    Private Sub DataGridView_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs)
        With My.Forms.frmMain.DataBox.LocalPosition.InputData

            Select Case .ElementTyp
                Case cInputData.enElementTyp.Platte_Standard

                    'Nothing special done for this InputType

                Case cInputData.enElementTyp.Wand_Standard

                    'Nothing special done for this InputType

                Case cInputData.enElementTyp.Wand_Sandwich

                    With My.Forms.frmMain.DataBox.LocalPosition.InputData.Geom_WandSandwich

                        ' For the layer grid, an edit on layer 1 is processed only when its
                        ' BauteilDicke column changed; other columns of that row are read-only
                        ' anyway.
                        If sender Is dgvWandSchichten Then
                            'Wandschichten im Sandwich können auch in deren Dicke
                            'verändert worden sein - unabängig von den individuellen 
                            'Einstellungen der Parameter NullOffsetX/Y.
                            'Recalculation für die gesamte Wand erforderlich.

                            If .WandSchichten.SelectedIndex <> 1 _
                                Or (.WandSchichten.SelectedIndex = 1 AndAlso dgvWandSchichten.Columns(e.ColumnIndex).Name = "BauteilDicke") Then


                                ' In congruent mode every edit re-aligns all layers and their
                                ' openings before the offsets are backed up.
                                If .WandSchichten.WandschichtenDeckungsgleich = True Then
                                    .WandSchichten.SetWandschichtenUndAussparungenDeckungsgleich()
                                    If dgvWandSchichten.Columns(e.ColumnIndex).Name = "NullOffset_X" _
                                            Or dgvWandSchichten.Columns(e.ColumnIndex).Name = "NullOffset_Y" Then

                                        Dim selIndx As Integer = .WandSchichten.SelectedIndex
                                        ' After aligning, the edited layer's offsets become the
                                        ' new backup, the same pair that
                                        ' dgvWandSchichten_CellBeginEdit saves before the edit.
                                        .WandSchichten.NullOffset_X_backup = .WandSchichten.Item(selIndx).NullOffset_X
                                        .WandSchichten.NullOffset_Y_backup = .WandSchichten.Item(selIndx).NullOffset_Y
                                    End If
                                Else
                                    If dgvWandSchichten.Columns(e.ColumnIndex).Name = "NullOffset_X" _
                                           Or dgvWandSchichten.Columns(e.ColumnIndex).Name = "NullOffset_Y" Then

                                        Dim selIndx As Integer = .WandSchichten.SelectedIndex
                                        ' Without congruence only the edited layer's openings are
                                        ' updated for its new offset, and its opening grid is
                                        ' rebuilt to show them.
                                        .WandSchichten.UpdateOpeningOffset(selIndx)
                                        SetupDataGrid_Aussparungen_WandSandwich(selIndx)

                                    End If

                                End If
                                'lbpunktlast z und y -update
                                Dim bg As cGeometrie_PlatteStandard = My.Forms.frmMain.DataBox.LocalPosition.InputData.GetCurrentGeometry()

                                ' Each point load's _dY is set to half the current element
                                ' thickness, e.g. a thickness of 30 gives 15.
                                For Each pl As cPointLoad In bg.Punktlasten
                                    pl._dY = bg.BauteilDicke / 2
                                Next
                                ' DoPage refreshes the layer grid and total thickness after the
                                ' layer edit.
                                DoPage()

                            End If

                        ElseIf sender Is dgvAussparungen Then
                            'An opening was modified
                            'Update inder border conditions
                            Dim selLayer As Integer = .WandSchichten.Item(.WandSchichten.SelectedIndex).Aussparungen.SelectedIndex
                            ' The value passed is the selected opening's index within the selected
                            ' layer.
                            .WandSchichten.UpdateOpenningBorders(selLayer)
                        End If

                    End With

            End Select

        End With

        'configure enable values
        ', which are dependend from a checkbox for example
        With My.Forms.frmMain.DataBox.LocalPosition.InputData
            ' Re-attaches the handlers removed in the begin-edit handlers. The Nothing checks skip
            ' geometries that do not exist for the current element.
            If .Geom_WandSandwich IsNot Nothing Then .Geom_WandSandwich.AddEventHandlers()
            If .Geom_WandStd IsNot Nothing Then .Geom_WandStd.AddEventHandlers()
            If .Geom_PlatteStd IsNot Nothing Then .Geom_PlatteStd.AddEventHandlers()
            .AddEventHandlers()
            With My.Forms.frmMain.DataBox
                If .LocalPosition.InputData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.automatisch Then
                    .Calculation.CalculateAnchorPositions_AutoMode()
                End If

                .Calculation.Calculate()
            End With

            RaiseEvent InvalidatePreviewPanel()

        End With

    End Sub

    ''' <summary>
    ''' Toggles the model flag instead of reading the checkbox. DoPage then sets Checked from the
    ''' model, so the box always shows the stored state. Turning the flag on also aligns all layers
    ''' and openings and recalculates.
    ''' </summary>
    Private Sub chkWandschichtenDeckungsgleich_Click(sender As Object, e As EventArgs) Handles chkWandschichtenDeckungsgleich.Click
        With My.Forms.frmMain.DataBox.LocalPosition.InputData.Geom_WandSandwich
            .WandSchichten.WandschichtenDeckungsgleich = Not .WandSchichten.WandschichtenDeckungsgleich
            If .WandSchichten.WandschichtenDeckungsgleich = True Then
                .WandSchichten.SetWandschichtenUndAussparungenDeckungsgleich()
                My.Forms.frmMain.DataBox.Calculation.Calculate()
            End If
            DoPage()
            RaiseEvent InvalidatePreviewPanel()

        End With
    End Sub

    ''' <summary>
    ''' Turning the flag on is stored only when SetAussparungenDeckungsgleich returns True. If it
    ''' returns False the flag stays off, and DoPage resets the checkbox to unchecked. Turning it
    ''' off is always stored.
    ''' </summary>
    Private Sub chkAussparungenDeckungsgleich_Click(sender As Object, e As EventArgs) Handles chkAussparungenDeckungsgleich.Click
        With My.Forms.frmMain.DataBox.LocalPosition.InputData.Geom_WandSandwich
            Dim checked As Boolean = Not .WandSchichten.AussparungenDeckungsgleich

            If checked = True Then
                If .WandSchichten.SetAussparungenDeckungsgleich = True Then
                    .WandSchichten.AussparungenDeckungsgleich = checked
                End If
            Else
                .WandSchichten.AussparungenDeckungsgleich = checked
            End If
            DoPage()
            RaiseEvent InvalidatePreviewPanel()
        End With
    End Sub

    ''' <summary>
    ''' Detaches the InputData and sandwich geometry handlers for the duration of the edit. For an
    ''' offset column it also saves the selected layer's current offsets, so the end-edit handler
    ''' can compare against them.
    ''' </summary>
    Private Sub dgvWandSchichten_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs)
        'Prevent triggering of the cellendedit-Event by:
        're-changing of the top-left anchor coordinates
        My.Forms.frmMain.DataBox.LocalPosition.InputData.RemoveEventHandlers()

        With My.Forms.frmMain.DataBox.LocalPosition.InputData.Geom_WandSandwich
            .RemoveEventHandlers()
            'Back up the offset parameters of the whole wall
            If dgvWandSchichten.Columns(e.ColumnIndex).Name = "NullOffset_X" _
                   Or dgvWandSchichten.Columns(e.ColumnIndex).Name = "NullOffset_Y" Then
                Dim selIndx As Integer = .WandSchichten.SelectedIndex
                .WandSchichten.NullOffset_X_backup = .WandSchichten.Item(selIndx).NullOffset_X
                .WandSchichten.NullOffset_Y_backup = .WandSchichten.Item(selIndx).NullOffset_Y
            End If


        End With
    End Sub

    ''' <summary>
    ''' Detaches the handlers of every existing geometry and of InputData before an opening cell is
    ''' edited; the shared end-edit handler re-attaches all of them.
    ''' </summary>
    Private Sub dgvAussparungen_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs)
        With My.Forms.frmMain.DataBox.LocalPosition.InputData
            'Disable Events causing the main pageobject to recreate the form
            '(in random order af all other "TextChanged"- and "ValueChanged"-Events)
            If .Geom_WandSandwich IsNot Nothing Then .Geom_WandSandwich.RemoveEventHandlers()
            If .Geom_WandStd IsNot Nothing Then .Geom_WandStd.RemoveEventHandlers()
            If .Geom_PlatteStd IsNot Nothing Then .Geom_PlatteStd.RemoveEventHandlers()
            .RemoveEventHandlers()

        End With
    End Sub

    ''' <summary>
    ''' Writes the chosen lid mode to the current shaft geometry and enables or disables its lid
    ''' thickness control. It then raises DeckelModusChanged and reruns anchor placement and the
    ''' calculation. DoPage detaches this handler, so it runs only for user changes.
    ''' </summary>
    Private Sub cboDeckelModus_SelectedIndexChanged(sender As Object, e As EventArgs)
        'set the public propertie in the geometry 
        'set attr of the selected index in cboDeckelmodus

        Select Case My.Forms.frmMain.DataBox.LocalPosition.InputData.ElementTyp

            Case cInputData.enElementTyp.SchachtKasten_Rechteckig
                With My.Forms.frmMain.DataBox.LocalPosition.InputData.Geom_SchachtRechteckig
                    ' Index 0 maps to Unten and 1 to Oben; any other index, including -1 with
                    ' nothing selected, maps to Kein.
                    If cboDeckelModus.SelectedIndex = 0 Then
                        .DeckelModus = cInputData.enDeckelModus.Unten
                    ElseIf cboDeckelModus.SelectedIndex = 1 Then
                        .DeckelModus = cInputData.enDeckelModus.Oben
                    Else
                        .DeckelModus = cInputData.enDeckelModus.Kein
                    End If

                    ' The lid thickness control is index 4 for the rectangular shaft because
                    ' WandDicke occupies index 3.
                    If .DeckelModus = cInputData.enDeckelModus.Kein Then
                        'the 4th control is the deckeldicke control
                        liNumerics(4).Enabled = False
                    Else
                        liNumerics(4).Enabled = True
                    End If
                End With
            Case cInputData.enElementTyp.SchachtKasten_Rund
                'Setting of the "Geometrie" property and change the
                'enabled flag of the associated control.
                With My.Forms.frmMain.DataBox.LocalPosition.InputData.Geom_SchachtRund
                    If cboDeckelModus.SelectedIndex = 0 Then
                        .DeckelModus = cInputData.enDeckelModus.Unten
                    ElseIf cboDeckelModus.SelectedIndex = 1 Then
                        .DeckelModus = cInputData.enDeckelModus.Oben
                    Else
                        .DeckelModus = cInputData.enDeckelModus.Kein
                    End If


                    ' For the round shaft the lid thickness is index 3, matching the index DoPage
                    ' fills with DeckelDicke.
                    If .DeckelModus = cInputData.enDeckelModus.Kein Then
                        'the 3th control is the deckeldicke control
                        liNumerics(3).Enabled = False
                    Else
                        liNumerics(3).Enabled = True
                    End If
                End With
        End Select

        'Change the BauteilHeights for the topleft anchor coordinate calculation.
        RaiseEvent DeckelModusChanged(My.Forms.frmMain.DataBox.LocalPosition.InputData.ElementTyp)


        With My.Forms.frmMain.DataBox.Calculation

            ' Here the overload taking LocalPosition is called without checking
            ' AnkerAnordnungsModus, then Calculate runs.
            .CalculateAnchorPositions_AutoMode(My.Forms.frmMain.DataBox.LocalPosition)
            .Calculate()
        End With

    End Sub

    ''' <summary>
    ''' Both radio buttons rebuild the opening grid for the selected layer in the same way.
    ''' </summary>
    Private Sub radOpenningWall_Click(sender As Object, e As EventArgs) Handles radOpenningWall.Click
        SetupDataGrid_Aussparungen_WandSandwich(My.Forms.frmMain.DataBox.LocalPosition.InputData.Geom_WandSandwich.WandSchichten.SelectedIndex)

    End Sub

    Private Sub radOpenningLayer_Click(sender As Object, e As EventArgs) Handles radOpenningLayer.Click
        SetupDataGrid_Aussparungen_WandSandwich(My.Forms.frmMain.DataBox.LocalPosition.InputData.Geom_WandSandwich.WandSchichten.SelectedIndex)

    End Sub

    ''' <summary>
    ''' Delegates the copy to the layer list; neither grid is rebuilt and no preview event is raised
    ''' here.
    ''' </summary>
    Private Sub btnCopyOpenning_Click(sender As Object, e As EventArgs) Handles btnCopyOpenning.Click
        With My.Forms.frmMain.DataBox.LocalPosition.InputData.Geom_WandSandwich.WandSchichten
            .CopyOpening()
        End With
    End Sub

    ''' <summary>
    ''' If a layer grid setup failed, the selection is reset to the last entered row and the error
    ''' flag is cleared, so only the first cell change after the error does this.
    ''' </summary>
    Private Sub dgvWandSchichten_CurrentCellChanged(sender As Object, e As EventArgs) Handles dgvWandSchichten.CurrentCellChanged
        If bDataGridViewError_Wandschichten = True Then
            For Each r As DataGridViewRow In dgvWandSchichten.Rows
                r.Selected = False
            Next
            dgvWandSchichten.Rows(iLastRowIndex).Selected = True
            bDataGridViewError_Wandschichten = False
        End If
    End Sub
End Class
