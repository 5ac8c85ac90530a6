''' <summary>
''' Edits the self-weight and the point and line loads of the element held in
''' frmMain.DataBox.LocalPosition.InputData. Three grids are bound to load lists of the current
''' geometry, and changes from the spinner, grids and buttons are written straight back into that
''' data. DoPage is the entry point: it detaches the form's own handlers, fills the spinner,
''' rebuilds each grid that applies to the element type, then attaches the handlers again, so a
''' rebuild never writes back. Row changes copy the grid row into the list's SelectedIndex. Finished
''' cell edits and removals rerun the anchor and load calculation. The InvalidatePreview and
''' UpdateAnchorSettings events tell listeners to redraw or refresh.
''' </summary>
Public Class frmGewicht
    ''' <summary>
    ''' Scale factors of the form's size against a 270 x 450 reference, set in New; Y multiplies the
    ''' grid row height, e.g. a form 900 high gives Y = 2.
    ''' </summary>
    Public sff As New PointF(1, 1)
    ''' <summary>
    ''' Grid width the design column widths refer to; each column gets its design width divided by
    ''' this value and multiplied by the real grid width.
    ''' </summary>
    Private DGV_DefaultWidth As Single = 243
    ''' <summary>
    ''' Width of whichever grid was set up last; a shared scratch value, read only inside the setup
    ''' method that just wrote it.
    ''' </summary>
    Private DGV_CurrentWidth As Single = 0
    ''' <summary>
    ''' Row height of dgvPointLoads' template as InitializeComponent left it, captured in New; every
    ''' setup scales from this base, so repeated setups do not compound the scaling.
    ''' </summary>
    Private DGV_BaseRowHeight As Integer = 0

    ''' <summary>
    ''' Raised whenever the selection, order or content of the loads changes, so a listener can
    ''' redraw the preview.
    ''' </summary>
    Public Event InvalidatePreview()
    ''' <summary>
    ''' Raised after a finished cell edit has been recalculated, so anchor settings shown elsewhere
    ''' can be refreshed.
    ''' </summary>
    Public Event UpdateAnchorSettings()


#Region "Events / Resource Building"

    ''' <summary>
    ''' Builds a fresh two-image list, with the up image at index 0 and the down image at index 1;
    ''' each call returns a new list, so every button gets its own instance.
    ''' </summary>
    Private Function BuildImageListFromResources_ImageList1() As ImageList

        Dim primaryImageList As ImageList = New ImageList
        With primaryImageList.Images
            .Add(My.Resources.BuilderDialog_up)
            .Add(My.Resources.BuilderDialog_down)
        End With
        Return primaryImageList
    End Function

    ''' <summary>
    ''' Fills the page first, then gives the four move buttons their images: the up buttons use
    ''' index 0 and the down buttons use index 1.
    ''' </summary>
    Private Sub frmGewicht_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        DoPage()
        btnUpLinearLoad.ImageList = BuildImageListFromResources_ImageList1()
        btnUpLinearLoad.ImageIndex = 0
        btnUpPointLoad.ImageList = BuildImageListFromResources_ImageList1()
        btnUpPointLoad.ImageIndex = 0
        btnDownLinearLoad.ImageList = BuildImageListFromResources_ImageList1()
        btnDownLinearLoad.ImageIndex = 1
        btnDownPointLoad.ImageList = BuildImageListFromResources_ImageList1()
        btnDownPointLoad.ImageIndex = 1
    End Sub
#End Region

#Region "Load Data"
    ''' <summary>
    ''' Rebinds dgvSpezGewichte to the wall layers of the sandwich geometry and shows only the Num
    ''' and SpezGewicht columns; DoPage calls it only for sandwich walls, since it reads
    ''' Geom_WandSandwich directly.
    ''' </summary>
    Private Sub SetupDataGrid_SpezGewichte()

        With frmMain.DataBox.LocalPosition.InputData

            ' Detaches the data, then removes every column by always taking index 0; the count is
            ' read once beforehand because it shrinks with each removal.
            Me.dgvSpezGewichte.DataSource = Nothing
            Dim c As Integer = Me.dgvSpezGewichte.Columns.Count
            For idx = 0 To c - 1
                Me.dgvSpezGewichte.Columns.RemoveAt(0)
            Next

            Me.dgvSpezGewichte.DataSource = New BindingSource(.Geom_WandSandwich.WandSchichten, Nothing)

            ' Every bound column starts hidden at width 2; only the columns given a larger width
            ' below are shown again by the final loop, so any other bound column stays invisible.
            For Each col As DataGridViewColumn In Me.dgvSpezGewichte.Columns
                col.MinimumWidth = 2
                col.Width = 2
                col.Visible = False
            Next

            DGV_CurrentWidth = Me.dgvSpezGewichte.Width
            With Me.dgvSpezGewichte
                ' Widths scale as design width over 243: on a grid 486 wide, Num gets 44/243*486 =
                ' 88 and SpezGewicht 396. The quotient is rounded when it is stored in the integer
                ' Width.
                .Columns("Num").Width = ((44 / DGV_DefaultWidth) * DGV_CurrentWidth)
                .Columns("Num").DisplayIndex = 0
                .Columns("Num").ReadOnly = True
                .Columns("Num").HeaderText = My.Resources.frmGewicht_dgvSpezGewichte_colNum
                .Columns("Num").DefaultCellStyle.Format = "d00"
                .Columns("SpezGewicht").Width = ((198 / DGV_DefaultWidth) * DGV_CurrentWidth)
                .Columns("SpezGewicht").DisplayIndex = 1
                .Columns("SpezGewicht").HeaderText = My.Resources.frmGewicht_dgvSpezGewichte_colGewicht
            End With

            ' Row height is the captured base height times the vertical scale, e.g. 22 * 2 = 44 on
            ' a form twice the reference height.
            Me.dgvSpezGewichte.RowTemplate.Height = Me.DGV_BaseRowHeight * Me.sff.Y

            For Each col As DataGridViewColumn In Me.dgvSpezGewichte.Columns
                ' A width above 2 marks a column configured above. Sorting is switched off on
                ' every column, so row order always matches list order and a row index can be used
                ' as a list index.
                If col.Width > 2 Then
                    col.Visible = True
                End If
                col.SortMode = DataGridViewColumnSortMode.NotSortable
            Next

            'Select Row
            Me.dgvSpezGewichte.Rows(.Geom_WandSandwich.WandSchichten.SelectedIndex).Selected = True

        End With

    End Sub
    ''' <summary>
    ''' Rebinds dgvPointLoads to the point loads of the geometry returned by GetCurrentGeometry; for
    ''' sandwich walls it adds a layer-number column and narrows the other columns to make room for
    ''' it.
    ''' </summary>
    Private Sub SetupDataGrid_Punktlasten()

        With frmMain.DataBox.LocalPosition.InputData

            Me.dgvPointLoads.DataSource = Nothing
            Dim c As Integer = Me.dgvPointLoads.Columns.Count
            For idx = 0 To c - 1
                Me.dgvPointLoads.Columns.RemoveAt(0)
            Next

            Dim G As cGeometrie_PlatteStandard = .GetCurrentGeometry

            If G.Punktlasten.Count > 0 Then
                ' Through a BindingSource, as for every list-bound grid: Mono makes the columns of
                ' a plain list read-only.
                Me.dgvPointLoads.DataSource = New BindingSource(G.Punktlasten, Nothing)
            Else
                ' An empty list yields no columns, so columns with the bound names are added by
                ' hand; the configuration below looks columns up by name and needs them to exist.
                With Me.dgvPointLoads
                    .Columns.Add("Num", "Num")
                    .Columns.Add("Belastung", "Belastung")
                    .Columns.Add("dX", "dX")
                    .Columns.Add("dY", "dY")
                    ' Only sandwich walls get the SchichtNummer column, which matches the branch
                    ' below that configures it.
                    If frmMain.DataBox.LocalPosition.InputData.ElementTyp = cInputData.enElementTyp.Wand_Sandwich Then
                        .Columns.Add("SchichtNummer", "SchichtNummer")
                    End If
                End With
            End If

            For Each col As DataGridViewColumn In Me.dgvPointLoads.Columns
                col.MinimumWidth = 2
                col.Width = 2
                col.Visible = False
            Next

            DGV_CurrentWidth = Me.dgvPointLoads.Width
            With Me.dgvPointLoads

                ' Both branches add up to 242 design units: 44+80+48+48+22 with the layer column,
                ' and 44+90+54+54 without it.
                If frmMain.DataBox.LocalPosition.InputData.ElementTyp = cInputData.enElementTyp.Wand_Sandwich Then

                    .Columns("Num").Width = ((44 / DGV_DefaultWidth) * DGV_CurrentWidth)
                    .Columns("Num").DisplayIndex = 0
                    .Columns("Num").ReadOnly = True
                    .Columns("Num").HeaderText = My.Resources.frmGewicht_dgvPointLoads_colNum
                    .Columns("Num").DefaultCellStyle.Format = "d00"
                    .Columns("Belastung").Width = ((80 / DGV_DefaultWidth) * DGV_CurrentWidth)
                    .Columns("Belastung").DisplayIndex = 1
                    .Columns("Belastung").HeaderText = My.Resources.frmGewicht_dgvPointLoads_colBelastung
                    .Columns("dX").Width = ((48 / DGV_DefaultWidth) * DGV_CurrentWidth)
                    .Columns("dX").DisplayIndex = 2
                    .Columns("dX").HeaderText = My.Resources.frmGewicht_dgvPointLoads_colDX
                    .Columns("dY").Width = ((48 / DGV_DefaultWidth) * DGV_CurrentWidth)
                    .Columns("dY").DisplayIndex = 3
                    .Columns("dY").HeaderText = My.Resources.frmGewicht_dgvPointLoads_colDY
                    .Columns("SchichtNummer").Width = ((22 / DGV_DefaultWidth) * DGV_CurrentWidth)
                    .Columns("SchichtNummer").DisplayIndex = 4
                    .Columns("SchichtNummer").ReadOnly = True
                    .Columns("SchichtNummer").HeaderText = My.Resources.frmGewicht_dgvPointLoads_colSchichtnummer
                    .Columns("SchichtNummer").DefaultCellStyle.Format = "d00"

                Else
                    .Columns("Num").Width = ((44 / DGV_DefaultWidth) * DGV_CurrentWidth)
                    .Columns("Num").DisplayIndex = 0
                    .Columns("Num").ReadOnly = True
                    .Columns("Num").HeaderText = My.Resources.frmGewicht_dgvPointLoads_colNum
                    .Columns("Num").DefaultCellStyle.Format = "d00"
                    .Columns("Belastung").Width = ((90 / DGV_DefaultWidth) * DGV_CurrentWidth)
                    .Columns("Belastung").DisplayIndex = 1
                    .Columns("Belastung").HeaderText = My.Resources.frmGewicht_dgvPointLoads_colBelastung
                    .Columns("dX").Width = ((54 / DGV_DefaultWidth) * DGV_CurrentWidth)
                    .Columns("dX").DisplayIndex = 2
                    .Columns("dX").HeaderText = My.Resources.frmGewicht_dgvPointLoads_colDX
                    .Columns("dY").Width = ((54 / DGV_DefaultWidth) * DGV_CurrentWidth)
                    .Columns("dY").DisplayIndex = 3
                    .Columns("dY").HeaderText = My.Resources.frmGewicht_dgvPointLoads_colDY
                End If

            End With
            Me.dgvPointLoads.RowTemplate.Height = Me.DGV_BaseRowHeight * Me.sff.Y

            For Each col As DataGridViewColumn In Me.dgvPointLoads.Columns
                If col.Width > 2 Then
                    col.Visible = True
                End If
                col.SortMode = DataGridViewColumnSortMode.NotSortable
            Next

            'Select Row
            If G.Punktlasten.Count > 0 Then Me.dgvPointLoads.Rows(G.Punktlasten.SelectedIndex).Selected = True

        End With

    End Sub
    ''' <summary>
    ''' Applies the same scheme as the point-load grid to line loads, each of which has a start
    ''' point and an end point; DoPage calls it only for the three plate types.
    ''' </summary>
    Private Sub SetupDataGrid_Linienlasten()

        With frmMain.DataBox.LocalPosition.InputData

            Me.dgvLinearLoads.DataSource = Nothing
            Dim c As Integer = Me.dgvLinearLoads.Columns.Count
            For idx = 0 To c - 1
                Me.dgvLinearLoads.Columns.RemoveAt(0)
            Next

            Dim G As cGeometrie_PlatteStandard = .GetCurrentGeometry

            If G.Linienlasten.Count > 0 Then
                Me.dgvLinearLoads.DataSource = New BindingSource(G.Linienlasten, Nothing)
            Else
                ' As with point loads, an empty list gets hand-made columns with the bound names;
                ' their header texts are replaced by the resource texts below.
                With Me.dgvLinearLoads
                    .Columns.Add("Num", "Num")
                    .Columns.Add("Belastung", "Belastung")
                    .Columns.Add("StartPt_dX", "X1")
                    .Columns.Add("StartPt_dY", "Y1")
                    .Columns.Add("EndPt_dX", "X2")
                    .Columns.Add("EndPt_dY", "Y2")
                End With
            End If

            For Each col As DataGridViewColumn In Me.dgvLinearLoads.Columns
                col.MinimumWidth = 2
                col.Width = 2
                col.Visible = False
            Next

            DGV_CurrentWidth = Me.dgvLinearLoads.Width
            With Me.dgvLinearLoads
                ' Design widths are 44+54+36*4 = 242; e.g. on a grid 300 wide, each coordinate
                ' column gets 36/243*300 ≈ 44.4, stored as 44.
                .Columns("Num").Width = ((44 / DGV_DefaultWidth) * DGV_CurrentWidth)
                .Columns("Num").DisplayIndex = 0
                .Columns("Num").ReadOnly = True
                .Columns("Num").HeaderText = My.Resources.frmGewicht_dgvLinearLoads_colNum
                .Columns("Num").DefaultCellStyle.Format = "d00"
                .Columns("Belastung").Width = ((54 / DGV_DefaultWidth) * DGV_CurrentWidth)
                .Columns("Belastung").DisplayIndex = 1
                .Columns("Belastung").HeaderText = My.Resources.frmGewicht_dgvLinearLoads_colBelastung
                .Columns("StartPt_dX").Width = ((36 / DGV_DefaultWidth) * DGV_CurrentWidth)
                .Columns("StartPt_dX").DisplayIndex = 2
                .Columns("StartPt_dX").HeaderText = My.Resources.frmGewicht_dgvLinearLoads_colDXstart
                .Columns("StartPt_dY").Width = ((36 / DGV_DefaultWidth) * DGV_CurrentWidth)
                .Columns("StartPt_dY").DisplayIndex = 3
                .Columns("StartPt_dY").HeaderText = My.Resources.frmGewicht_dgvLinearLoads_colDYstart
                .Columns("EndPt_dX").Width = ((36 / DGV_DefaultWidth) * DGV_CurrentWidth)
                .Columns("EndPt_dX").DisplayIndex = 4
                .Columns("EndPt_dX").HeaderText = My.Resources.frmGewicht_dgvLinearLoads_colDXend
                .Columns("EndPt_dY").Width = ((36 / DGV_DefaultWidth) * DGV_CurrentWidth)
                .Columns("EndPt_dY").DisplayIndex = 5
                .Columns("EndPt_dY").HeaderText = My.Resources.frmGewicht_dgvLinearLoads_colDYend
            End With

            Me.dgvLinearLoads.RowTemplate.Height = Me.DGV_BaseRowHeight * Me.sff.Y

            For Each col As DataGridViewColumn In Me.dgvLinearLoads.Columns
                If col.Width > 2 Then
                    col.Visible = True
                End If
                col.SortMode = DataGridViewColumnSortMode.NotSortable
            Next

            'Select Row
            If G.Linienlasten.Count > 0 Then Me.dgvLinearLoads.Rows(G.Linienlasten.SelectedIndex).Selected = True

        End With

    End Sub

    ''' <summary>
    ''' Reloads every control from the current input data. Handlers stay detached for the whole
    ''' rebuild, so setting the spinner and selecting grid rows neither writes back into the data
    ''' nor raises InvalidatePreview.
    ''' </summary>
    Public Sub DoPage()

        RemoveEventHandlers()
        With frmMain.DataBox.LocalPosition.InputData

            Me.numSpezGewicht.Value = .SpezGewicht

            ' Sets the default label first; for sandwich walls it is replaced below by one naming
            ' the selected layer counted from 1, e.g. SelectedIndex 2 shows layer 3.
            Me.lblPointLoads.Text = My.Resources.frmGewicht_lblPointLoads
            SetupDataGrid_Punktlasten()

            If .ElementTyp = cInputData.enElementTyp.Wand_Sandwich Then
                lblPointLoads.Text = My.Resources.frmGewicht_PointLoads & " - " & My.Resources.frmGewicht_Wandschicht & " " & (.Geom_WandSandwich.WandSchichten.SelectedIndex + 1).ToString & " [kN],[cm]:"
                SetupDataGrid_SpezGewichte()
            End If

            ' Line loads apply only to Platte_Standard, Platte_Pi and Platte_Kassettendecke; for
            ' other types the line-load grid is not rebuilt.
            If .ElementTyp = cInputData.enElementTyp.Platte_Standard Or .ElementTyp = cInputData.enElementTyp.Platte_Pi Or _
               .ElementTyp = cInputData.enElementTyp.Platte_Kassettendecke Then
                SetupDataGrid_Linienlasten()
            End If
        End With
        AddEventHandlers()

    End Sub

    ''' <summary>
    ''' Attaches the three handlers that are wired by hand rather than through Handles. AddHandler
    ''' attaches again on every call, so each call has to follow a RemoveEventHandlers, or the
    ''' handlers would run twice.
    ''' </summary>
    Private Sub AddEventHandlers()

        AddHandler numSpezGewicht.ValueChanged, AddressOf numSpezGewicht_ValueChanged
        AddHandler dgvPointLoads.RowEnter, AddressOf dgvPointLoads_RowEnter
        AddHandler dgvLinearLoads.RowEnter, AddressOf dgvLinearloads_RowEnter

    End Sub
    ''' <summary>
    ''' Detaches the same three handlers; removing a handler that is not attached does nothing, so
    ''' DoPage can call this even before the first attach.
    ''' </summary>
    Private Sub RemoveEventHandlers()

        RemoveHandler numSpezGewicht.ValueChanged, AddressOf numSpezGewicht_ValueChanged
        RemoveHandler dgvPointLoads.RowEnter, AddressOf dgvPointLoads_RowEnter
        RemoveHandler dgvLinearLoads.RowEnter, AddressOf dgvLinearloads_RowEnter

    End Sub

    ''' <summary>
    ''' Shown when a point-load list already holds five entries.
    ''' </summary>
    Private Sub ShowMessage_MaxPointLoadItems()

        Dim s As String
        s = My.Resources.frmGewicht_Message_MaxAnzahlPunktlasten
        MessageBox.Show(s)

    End Sub
    ''' <summary>
    ''' Shown when a line-load list already holds five entries.
    ''' </summary>
    Private Sub ShowMessage_MaxLinearLoadItems()

        Dim s As String
        s = My.Resources.frmGewicht_Message_MaxAnzahlLinienlasten
        MessageBox.Show(s)

    End Sub

#End Region
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles btnShowList.Click

    End Sub
    ''' <summary>
    ''' Shared by all three grids: a value that cannot be converted to the bound property's type
    ''' shows a format message instead of the grid's default error dialog.
    ''' </summary>
    Private Sub dgvLoads_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles dgvPointLoads.DataError, dgvLinearLoads.DataError, dgvSpezGewichte.DataError
        Dim s As String
        s = My.Resources.frmGewicht_Message_WrongInputFormat
        MessageBox.Show(s)
    End Sub
    ''' <summary>
    ''' Draws a one-pixel frame in the system border colour around each grid; the rectangle ends at
    ''' Width-1 and Height-1, so its right and bottom edges fall inside the control.
    ''' </summary>
    Private Sub dgvLoads_Paint(sender As Object, e As PaintEventArgs) Handles dgvLinearLoads.Paint, dgvPointLoads.Paint, dgvSpezGewichte.Paint

        Dim grafik As Graphics = e.Graphics
        Dim NewDGV As DataGridView = DirectCast(sender, DataGridView)
        Using borderPen As New Pen(SystemColors.ActiveBorder)
            grafik.DrawRectangle(borderPen, 0, 0, NewDGV.Width - 1, NewDGV.Height - 1)
        End Using

    End Sub
    ''' <summary>
    ''' Writes the spinner value into SpezGewicht as a Single, then compares it with what was
    ''' stored; if they differ, the spinner is set to the stored value. That assignment raises this
    ''' handler once more, which finds both values equal and stops.
    ''' </summary>
    Private Sub numSpezGewicht_ValueChanged(sender As Object, e As EventArgs)

        With frmMain.DataBox.LocalPosition.InputData

            .SpezGewicht = Convert.ToSingle(Me.numSpezGewicht.Value)

            If Convert.ToSingle(DirectCast(sender, NumericUpDown).Value) <> .SpezGewicht Then

                DirectCast(sender, NumericUpDown).Value = .SpezGewicht

            End If

        End With

    End Sub
    ''' <summary>
    ''' Captures the scale factors and the base row height right after InitializeComponent, before
    ''' any grid setup uses them; e.g. a form of 540 x 900 gives sff = (2, 2).
    ''' </summary>
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        sff.X = Me.Width / 270
        sff.Y = Me.Height / 450

        DGV_BaseRowHeight = Me.dgvPointLoads.RowTemplate.Height

        ' Panels start at the 270-wide reference size and then grow with their content through
        ' AutoSize.
        panPunktlasten.Size = New Size(270, 183)
        panSpezGewicht.Size = New Size(270, 120)
        panLinienlasten.Size = New Size(270, 183)
        Me.panPunktlasten.AutoSize = True
        Me.panSpezGewicht.AutoSize = True
        Me.panLinienlasten.AutoSize = True

        ' This is the first attachment; DoPage, called from Load, detaches and reattaches, which
        ' leaves each handler attached once.
        AddEventHandlers()

    End Sub


    ''' <summary>
    ''' Moves the selected point load one place up by removing it and inserting it at the index
    ''' before; e.g. the entry at row 2 of 4 ends up at index 1. Fewer than two loads, or the first
    ''' row selected, leave the list unchanged.
    ''' </summary>
    Private Sub btnUpLoad_Click(sender As Object, e As EventArgs) Handles btnUpPointLoad.Click

        With frmMain.DataBox.LocalPosition.InputData
            Dim G As cGeometrie_PlatteStandard = .GetCurrentGeometry

            If G.Punktlasten.Count < 2 Then Exit Sub

            'Stop Doubleselect
            RemoveHandler dgvPointLoads.RowEnter, AddressOf dgvPointLoads_RowEnter

            ' The selection is read from the grid, so at least one row has to be selected.
            Dim SelIdx As Integer = Me.dgvPointLoads.SelectedRows(0).Index

            If SelIdx > 0 Then

                Dim tmpItem As cPointLoad = G.Punktlasten.Item(SelIdx)
                G.Punktlasten.RemoveAt(SelIdx)
                G.Punktlasten.InsertLoad(SelIdx - 1, tmpItem)

                ' The grid is rebuilt because the list changed; the new grid selects the row at
                ' the list's SelectedIndex.
                Call SetupDataGrid_Punktlasten()

                RaiseEvent InvalidatePreview()
            End If

            'Stop Doubleselect
            AddHandler dgvPointLoads.RowEnter, AddressOf dgvPointLoads_RowEnter

        End With

    End Sub
    ''' <summary>
    ''' Mirror of the up move: the selected point load moves one place towards the end unless it is
    ''' already the last entry.
    ''' </summary>
    Private Sub btnDownLoad_Click(sender As Object, e As EventArgs) Handles btnDownPointLoad.Click

        With frmMain.DataBox.LocalPosition.InputData
            Dim G As cGeometrie_PlatteStandard = .GetCurrentGeometry

            If G.Punktlasten.Count < 2 Then Exit Sub

            'Stop Doubleselect
            RemoveHandler dgvPointLoads.RowEnter, AddressOf dgvPointLoads_RowEnter

            Dim SelIdx As Integer = Me.dgvPointLoads.SelectedRows(0).Index

            If SelIdx < G.Punktlasten.Count - 1 Then

                Dim tmpItem As cPointLoad = G.Punktlasten.Item(SelIdx)
                G.Punktlasten.RemoveAt(SelIdx)
                G.Punktlasten.InsertLoad(SelIdx + 1, tmpItem)

                Call SetupDataGrid_Punktlasten()

                RaiseEvent InvalidatePreview()
            End If

            'Stop Doubleselect
            AddHandler dgvPointLoads.RowEnter, AddressOf dgvPointLoads_RowEnter

        End With

    End Sub
    ''' <summary>
    ''' Copies the entered row index into the line-load list's SelectedIndex; the preview is
    ''' invalidated only when the index actually changes, so re-entering the same row causes no
    ''' redraw.
    ''' </summary>
    Private Sub dgvLinearloads_RowEnter(sender As Object, e As DataGridViewCellEventArgs)

        With frmMain.DataBox.LocalPosition.InputData
            Dim G As cGeometrie_PlatteStandard = .GetCurrentGeometry
            With G.Linienlasten
                If .SelectedIndex <> e.RowIndex Then
                    .SelectedIndex = e.RowIndex
                    RaiseEvent InvalidatePreview()
                End If
            End With

        End With
    End Sub
    ''' <summary>
    ''' Point-load counterpart; the move buttons detach it while the grid is rebuilt, so row entries
    ''' fired by the rebind do not reach SelectedIndex.
    ''' </summary>
    Private Sub dgvPointLoads_RowEnter(sender As Object, e As DataGridViewCellEventArgs)

        With frmMain.DataBox.LocalPosition.InputData
            Dim G As cGeometrie_PlatteStandard = .GetCurrentGeometry
            With G.Punktlasten
                If .SelectedIndex <> e.RowIndex Then
                    .SelectedIndex = e.RowIndex
                    RaiseEvent InvalidatePreview()
                End If
            End With

        End With
    End Sub

    ''' <summary>
    ''' Switching layers in a sandwich wall retargets the point loads: the layer index is stored,
    ''' the label is renumbered and the point-load grid is rebuilt from GetCurrentGeometry.
    ''' </summary>
    Private Sub dgvSpezGewichte_RowEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dgvSpezGewichte.RowEnter

        ' Only row entries while the grid has focus count as a user's choice; rows selected while
        ' the grid is being rebuilt are ignored.
        If Not dgvSpezGewichte.Focused Then Exit Sub
        Select Case frmMain.DataBox.LocalPosition.InputData.ElementTyp

            Case cInputData.enElementTyp.Wand_Sandwich
                With frmMain.DataBox.LocalPosition.InputData.Geom_WandSandwich.WandSchichten
                    If .SelectedIndex <> e.RowIndex Then
                        .SelectedIndex = e.RowIndex
                        lblPointLoads.Text = My.Resources.frmGewicht_PointLoads & " - " & My.Resources.frmGewicht_Wandschicht & " " & (.SelectedIndex + 1).ToString & " [kN],[cm]:"
                        Call SetupDataGrid_Punktlasten()
                        RaiseEvent InvalidatePreview()
                    End If
                End With

        End Select

    End Sub
    ''' <summary>
    ''' Detaches the input data's own handlers while any cell of the three grids is being edited;
    ''' CellEndEdit attaches them again.
    ''' </summary>
    Private Sub DataGridView_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles dgvSpezGewichte.CellBeginEdit, dgvPointLoads.CellBeginEdit, dgvLinearLoads.CellBeginEdit

        frmMain.DataBox.LocalPosition.InputData.RemoveEventHandlers()

    End Sub
    ''' <summary>
    ''' After an edit, the data handlers are reattached, and anchor positions are recomputed before
    ''' Calculate when they are placed automatically. Listeners are then told to refresh the anchors
    ''' and the preview.
    ''' </summary>
    Private Sub DataGridView_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgvSpezGewichte.CellEndEdit, dgvPointLoads.CellEndEdit, dgvLinearLoads.CellEndEdit

        With frmMain.DataBox
            .LocalPosition.InputData.AddEventHandlers()
            If .LocalPosition.InputData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.automatisch Then .Calculation.CalculateAnchorPositions_AutoMode()
            .Calculation.Calculate()
        End With
        RaiseEvent UpdateAnchorSettings()
        RaiseEvent InvalidatePreview()

    End Sub
    ''' <summary>
    ''' Adds a point load to the geometry of the current element type, at most five per list, with a
    ''' start position chosen per type; the first constructor argument is the count plus one, so a
    ''' list of three passes 4.
    ''' </summary>
    Private Sub btnAddPointLoad_Click(sender As Object, e As EventArgs) Handles btnAddPointLoad.Click

        With frmMain.DataBox

            ' The data's handlers stay detached while the list changes and are attached again at
            ' the end.
            .LocalPosition.InputData.RemoveEventHandlers()

            Dim G As cGeometrie_PlatteStandard = Nothing
            With .LocalPosition.InputData
                Select Case .ElementTyp
                    Case cInputData.enElementTyp.Platte_Standard
                        G = .Geom_PlatteStd
                        If G.Punktlasten.Count < 5 Then
                            G.Punktlasten.AddLoad(New cPointLoad(G.Punktlasten.Count + 1, 0, 0, 0, 1, G))
                            Call SetupDataGrid_Punktlasten()
                        Else
                            Call ShowMessage_MaxPointLoadItems()
                        End If

                    Case cInputData.enElementTyp.Platte_Pi
                        G = .Geom_PlattePi
                        If G.Punktlasten.Count < 5 Then
                            G.Punktlasten.AddLoad(New cPointLoad(G.Punktlasten.Count + 1, 0, 0, 0, 1, G))
                            Call SetupDataGrid_Punktlasten()
                        Else
                            Call ShowMessage_MaxPointLoadItems()
                        End If

                    Case cInputData.enElementTyp.Platte_Kassettendecke
                        G = .Geom_PlatteKasettendecke
                        If G.Punktlasten.Count < 5 Then
                            G.Punktlasten.AddLoad(New cPointLoad(G.Punktlasten.Count + 1, 0, 0, 0, 1, G))
                            Call SetupDataGrid_Punktlasten()
                        Else
                            Call ShowMessage_MaxPointLoadItems()
                        End If

                    Case cInputData.enElementTyp.Balken_Rechteck
                        G = .Geom_BalkenRechteck
                        If G.Punktlasten.Count < 5 Then
                            ' The start position is half of BauteilBreite, e.g. a width of 30
                            ' gives 15.
                            Dim x = .Geom_BalkenRechteck.BauteilBreite / 2
                            G.Punktlasten.AddLoad(New cPointLoad(G.Punktlasten.Count + 1, 0, 0, x, 1, G))
                            Call SetupDataGrid_Punktlasten()
                        Else
                            Call ShowMessage_MaxPointLoadItems()
                        End If

                    Case cInputData.enElementTyp.Balken_Doppel_T_Traeger
                        G = .Geom_BalkenDoppelTtraeger
                        If G.Punktlasten.Count < 5 Then
                            ' The larger of BreiteOben and BreiteUnten decides, e.g. 40 and 30
                            ' give 20.
                            Dim x = Math.Max(.Geom_BalkenDoppelTtraeger.BreiteOben, .Geom_BalkenDoppelTtraeger.BreiteUnten) / 2
                            G.Punktlasten.AddLoad(New cPointLoad(G.Punktlasten.Count + 1, 0, 0, x, 1, G))
                            Call SetupDataGrid_Punktlasten()
                        Else
                            Call ShowMessage_MaxPointLoadItems()
                        End If

                    Case cInputData.enElementTyp.Balken_Binder
                        G = .Geom_BalkenBinder
                        If G.Punktlasten.Count < 5 Then
                            Dim x = Math.Max(.Geom_BalkenBinder.BreiteOben, .Geom_BalkenBinder.BreiteUnten) / 2
                            G.Punktlasten.AddLoad(New cPointLoad(G.Punktlasten.Count + 1, 0, 0, x, 1, G))
                            Call SetupDataGrid_Punktlasten()
                        Else
                            Call ShowMessage_MaxPointLoadItems()
                        End If

                    Case cInputData.enElementTyp.Wand_Standard
                        G = .Geom_WandStd.Wand
                        If G.Punktlasten.Count < 5 Then
                            Dim x = .Geom_WandStd.Wand.BauteilDicke / 2
                            G.Punktlasten.AddLoad(New cPointLoad(G.Punktlasten.Count + 1, 0, 0, x, 1, G))
                            Call SetupDataGrid_Punktlasten()
                        Else
                            Call ShowMessage_MaxPointLoadItems()
                        End If

                    Case cInputData.enElementTyp.Wand_Sandwich

                        ' Only the layers at index 0 and 2 take point loads; any other selected
                        ' layer adds nothing and falls through to the reattach and preview at the
                        ' end.
                        If .Geom_WandSandwich.WandSchichten.SelectedIndex = 0 Then
                            G = .Geom_WandSandwich.WandSchichten.Item(0)
                        ElseIf .Geom_WandSandwich.WandSchichten.SelectedIndex = 2 Then
                            G = .Geom_WandSandwich.WandSchichten.Item(2)
                        Else
                            'No valid geometry selected
                            Exit Select
                        End If

                        If G.Punktlasten.Count < 5 Then
                            If .Geom_WandSandwich.WandSchichten.SelectedIndex = 0 Then
                                Dim x = .Geom_WandSandwich.WandSchichten.Item(0).BauteilDicke / 2
                                G.Punktlasten.AddLoad(New cPointLoad(G.Punktlasten.Count + 1, 0, 0, x, 1, G))
                            ElseIf .Geom_WandSandwich.WandSchichten.SelectedIndex = 2 Then
                                Dim x = .Geom_WandSandwich.WandSchichten.Item(2).BauteilDicke / 2
                                ' The layer at index 2 passes 3 instead of 1 as the fifth
                                ' argument.
                                G.Punktlasten.AddLoad(New cPointLoad(G.Punktlasten.Count + 1, 0, 0, x, 3, G))
                            End If
                            Call SetupDataGrid_Punktlasten()
                        Else
                            Call ShowMessage_MaxPointLoadItems()
                        End If

                    Case cInputData.enElementTyp.Stuetze
                        G = .Geom_Stuetze
                        If G.Punktlasten.Count < 5 Then
                            ' The third argument gets half of BauteilLaenge and the fourth gets
                            ' half of BauteilBreite, e.g. 300 and 40 give 150 and 20.
                            Dim y = .Geom_Stuetze.BauteilLaenge / 2
                            Dim x = .Geom_Stuetze.BauteilBreite / 2
                            G.Punktlasten.AddLoad(New cPointLoad(G.Punktlasten.Count + 1, 0, y, x, 1, G))
                            Call SetupDataGrid_Punktlasten()
                        Else
                            Call ShowMessage_MaxPointLoadItems()
                        End If

                    Case cInputData.enElementTyp.Rohr
                        G = .Geom_Rohr
                        If G.Punktlasten.Count < 5 Then
                            Dim x = .Geom_Rohr.DurchmesserAussen / 2
                            G.Punktlasten.AddLoad(New cPointLoad(G.Punktlasten.Count + 1, 0, 0, x, 1, G))
                            Call SetupDataGrid_Punktlasten()
                        Else
                            Call ShowMessage_MaxPointLoadItems()
                        End If

                    Case cInputData.enElementTyp.SchachtKasten_Rechteckig
                        G = .Geom_SchachtRechteckig
                        If G.Punktlasten.Count < 5 Then
                            ' DeckelModus Unten or Kein places the load at half BauteilBreite and
                            ' half WandDicke; Oben places it at 0, 0.
                            Select Case .Geom_SchachtRechteckig.DeckelModus
                                Case cInputData.enDeckelModus.Unten, cInputData.enDeckelModus.Kein
                                    Dim x = .Geom_SchachtRechteckig.BauteilBreite / 2
                                    Dim y = .Geom_SchachtRechteckig.WandDicke / 2
                                    G.Punktlasten.AddLoad(New cPointLoad(G.Punktlasten.Count + 1, 0, y, x, 1, G))
                                Case cInputData.enDeckelModus.Oben
                                    G.Punktlasten.AddLoad(New cPointLoad(G.Punktlasten.Count + 1, 0, 0, 0, 1, G))
                            End Select

                            Call SetupDataGrid_Punktlasten()
                        Else
                            Call ShowMessage_MaxPointLoadItems()
                        End If

                    Case cInputData.enElementTyp.SchachtKasten_Rund
                        G = .Geom_SchachtRund
                        If G.Punktlasten.Count < 5 Then
                            Select Case .Geom_SchachtRund.DeckelModus
                                Case cInputData.enDeckelModus.Unten, cInputData.enDeckelModus.Oben
                                    ' R2 is half the difference of the diameters, and x is a
                                    ' quarter of the inner diameter plus R2; e.g. outer 100 and
                                    ' inner 80 give R1 = 50, R2 = 10 and x = 20 + 10 = 30.
                                    Dim R1 As Single = .Geom_SchachtRund.DurchmesserAussen / 2
                                    Dim R2 As Single = (.Geom_SchachtRund.DurchmesserAussen - .Geom_SchachtRund.DurchmesserInnen) / 2
                                    Dim Rm As Single = R2 / 2
                                    Dim x As Single = .Geom_SchachtRund.DurchmesserInnen / 4 + R2
                                    G.Punktlasten.AddLoad(New cPointLoad(G.Punktlasten.Count + 1, 0, x, R1, 1, G))
                                ' With no lid no load is added; the handlers are attached again and the method returns.
                                Case cInputData.enDeckelModus.Kein
                                    .AddEventHandlers()
                                    Exit Sub
                            End Select

                            Call SetupDataGrid_Punktlasten()
                        Else
                            Call ShowMessage_MaxPointLoadItems()
                        End If

                End Select
            End With

            ' Unlike removal and cell edits, adding a point load does not rerun the calculation
            ' here.
            .LocalPosition.InputData.AddEventHandlers()

            RaiseEvent InvalidatePreview()
        End With
    End Sub

    ''' <summary>
    ''' Removes the point load of the selected grid row, rebuilds the grid and reruns the anchor and
    ''' load calculation; with an empty list nothing is removed, but the calculation still runs.
    ''' </summary>
    Private Sub btnRemovePointLoad_Click(sender As Object, e As EventArgs) Handles btnRemovePointLoad.Click

        With frmMain.DataBox.LocalPosition.InputData

            .RemoveEventHandlers()

            Dim G As cGeometrie_PlatteStandard = .GetCurrentGeometry
            If G.Punktlasten.Count > 0 Then
                ' A row has to be selected; the grid row index is used directly as the list index,
                ' which holds because sorting is disabled.
                G.Punktlasten.RemoveLoadAt(dgvPointLoads.SelectedRows(0).Index)
                Call SetupDataGrid_Punktlasten()
            End If

            .AddEventHandlers()

            With frmMain.DataBox
                If .LocalPosition.InputData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.automatisch Then .Calculation.CalculateAnchorPositions_AutoMode()
                .Calculation.Calculate()
            End With

            RaiseEvent InvalidatePreview()

        End With

    End Sub

    ''' <summary>
    ''' Appends a line load from (0,0) to (100,0) whose first argument is the count plus one, at
    ''' most five per list; as with point loads, no recalculation follows.
    ''' </summary>
    Private Sub btnAddLinearLoad_Click(sender As Object, e As EventArgs) Handles btnAddLinearLoad.Click

        With frmMain.DataBox.LocalPosition.InputData
            .RemoveEventHandlers()

            Dim G As cGeometrie_PlatteStandard = .GetCurrentGeometry
            If G.Linienlasten.Count < 5 Then
                G.Linienlasten.AddLoad(New cLinearLoad(G.Linienlasten.Count + 1, 0, New PointF(0, 0), New PointF(100, 0), G))
                Call SetupDataGrid_Linienlasten()
            Else
                ShowMessage_MaxLinearLoadItems()
            End If

            .AddEventHandlers()

            RaiseEvent InvalidatePreview()
        End With

    End Sub

    ''' <summary>
    ''' Line-load counterpart of point-load removal; it also recalculates when the list was empty.
    ''' </summary>
    Private Sub btnRemoveLinearLoad_Click(sender As Object, e As EventArgs) Handles btnRemoveLinearLoad.Click

        With frmMain.DataBox.LocalPosition.InputData

            .RemoveEventHandlers()

            Dim G As cGeometrie_PlatteStandard = .GetCurrentGeometry
            If G.Linienlasten.Count > 0 Then
                G.Linienlasten.RemoveLoadAt(dgvLinearLoads.SelectedRows(0).Index)
                Call SetupDataGrid_Linienlasten()
            End If

            .AddEventHandlers()

            With frmMain.DataBox
                .LocalPosition.InputData.AddEventHandlers()
                If .LocalPosition.InputData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.automatisch Then .Calculation.CalculateAnchorPositions_AutoMode()
                .Calculation.Calculate()
            End With

            RaiseEvent InvalidatePreview()
        End With

    End Sub

    ''' <summary>
    ''' Moves the selected line load one place up. The geometry is picked directly from the three
    ''' plate types, the same set for which DoPage shows the line-load grid.
    ''' </summary>
    Private Sub btnUpLinearLoad_Click(sender As Object, e As EventArgs) Handles btnUpLinearLoad.Click

        With frmMain.DataBox

            Dim G As cGeometrie_PlatteStandard = Nothing
            With .LocalPosition.InputData
                If .ElementTyp = cInputData.enElementTyp.Platte_Standard Then
                    G = .Geom_PlatteStd
                ElseIf .ElementTyp = cInputData.enElementTyp.Platte_Pi Then
                    G = .Geom_PlattePi
                ElseIf .ElementTyp = cInputData.enElementTyp.Platte_Kassettendecke Then
                    G = .Geom_PlatteKasettendecke
                End If
                ' With fewer than two loads there is nothing to reorder; this exit comes before
                ' the detach, so no handler is left detached.
                If G.Linienlasten.Count < 2 Then Exit Sub

                'Stop Doubleselect
                RemoveHandler dgvLinearLoads.RowEnter, AddressOf dgvLinearloads_RowEnter

                Dim SelIdx As Integer = Me.dgvLinearLoads.SelectedRows(0).Index

                If SelIdx > 0 Then

                    Dim tmpItem As cLinearLoad = G.Linienlasten.Item(SelIdx)
                    G.Linienlasten.RemoveAt(SelIdx)
                    G.Linienlasten.InsertLoad(SelIdx - 1, tmpItem)

                    Call SetupDataGrid_Linienlasten()

                    RaiseEvent InvalidatePreview()
                End If

                'Stop Doubleselect
                AddHandler dgvLinearLoads.RowEnter, AddressOf dgvLinearloads_RowEnter

            End With

        End With
    End Sub

    ''' <summary>
    ''' Mirror of the up move for line loads; the last entry cannot move further down.
    ''' </summary>
    Private Sub btnDownLinearLoad_Click(sender As Object, e As EventArgs) Handles btnDownLinearLoad.Click

        With frmMain.DataBox
            Dim G As cGeometrie_PlatteStandard = Nothing
            With .LocalPosition.InputData
                If .ElementTyp = cInputData.enElementTyp.Platte_Standard Then
                    G = .Geom_PlatteStd
                ElseIf .ElementTyp = cInputData.enElementTyp.Platte_Pi Then
                    G = .Geom_PlattePi
                ElseIf .ElementTyp = cInputData.enElementTyp.Platte_Kassettendecke Then
                    G = .Geom_PlatteKasettendecke
                End If

                If G.Linienlasten.Count < 2 Then Exit Sub

                'Stop Doubleselect
                RemoveHandler dgvLinearLoads.RowEnter, AddressOf dgvLinearloads_RowEnter

                Dim SelIdx As Integer = Me.dgvLinearLoads.SelectedRows(0).Index

                ' With four loads, for example, rows 0 to 2 can move down and row 3 cannot.
                If SelIdx < G.Linienlasten.Count - 1 Then

                    Dim tmpItem As cLinearLoad = G.Linienlasten.Item(SelIdx)
                    G.Linienlasten.RemoveAt(SelIdx)
                    G.Linienlasten.InsertLoad(SelIdx + 1, tmpItem)

                    Call SetupDataGrid_Linienlasten()

                    RaiseEvent InvalidatePreview()
                End If

                'Stop Doubleselect
                AddHandler dgvLinearLoads.RowEnter, AddressOf dgvLinearloads_RowEnter
            End With
        End With
    End Sub

End Class
