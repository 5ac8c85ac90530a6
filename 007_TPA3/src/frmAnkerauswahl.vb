' Lets the user choose an anchor system, anchor type and material finish for the current position
' in frmMain.DataBox, and lists the resulting anchors in a grid. DoPage rebuilds all three combo
' boxes from the position's input data with the change handlers detached, fills the grid, then
' raises AnkersystemChanged. Each combo handler writes its choice back into the input data and
' reruns SelectAnchors and CheckAnchorLength. After that it rebuilds either the whole page
' (system) or only the grid (type, finish). Clicking a grid row stores that row's designation and
' index, then raises SelectedAnchorChanged.
Option Strict On

Imports System.ComponentModel

Public Class frmAnkerauswahl

    ''' <summary>
    ''' Caption order is fixed: index 0 is "all", then 1, 2 and 3, matching the Select Case in
    ''' cboAnkersystem_SelectedIndexChanged, so both must be changed together.
    ''' </summary>
    Private liAnkersystemItems As New List(Of String)
    Private iCurrIndex_cboAnkersystem As Integer = -1
    Private iCurrIndex_cboAnkertyp As Integer = -1
    Private iCurrIndex_cboMatAusfuehrung As Integer = -1

    ''' <summary>
    ''' Scale factors of the current form size against a 270 by 450 layout, e.g. a form 540 wide
    ''' gives X = 2; only Y is used here, to scale the grid row height.
    ''' </summary>
    Public sff As New PointF(1, 1)
    ''' <summary>
    ''' Reference grid width for the column widths 242 and 225 used in SetupDataGrid_Ankerauswahl,
    ''' which are scaled by the actual grid width.
    ''' </summary>
    Private DGV_DefaultWidth As Single = 243
    Private DGV_CurrentWidth As Single = 0
    ''' <summary>
    ''' Captured once from the designer template so that repeated grid setups scale from the
    ''' original height instead of compounding the factor.
    ''' </summary>
    Private DGV_BaseRowHeight As Integer = 0


    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        sff.X = CSng(Me.Width / 270)
        sff.Y = CSng(Me.Height / 450)       'Sollte immer 1 sein

        DGV_BaseRowHeight = dgvAnkerauswahl.RowTemplate.Height

        ' Height difference between button and combo box; half of it is moved up so the button is
        ' vertically centred on the combo, e.g. 27 and 21 give 6, so the button starts 3 above the
        ' combo.
        Dim Faktor As Single = btnAnkereinstellungen.Height - cboAnkertyp.Size.Height
        btnAnkereinstellungen.Location = New Point(btnAnkereinstellungen.Location.X, CInt(cboAnkertyp.Location.Y - Faktor / 2))


        ' Listen füllen
        liAnkersystemItems.Add("- " & My.Resources.frmAnkerauswahl_Alle & " -")
        liAnkersystemItems.Add(My.Resources.frmAnkerauswahl_LANLADEX_Kugelkopfanker)
        liAnkersystemItems.Add(My.Resources.frmAnkerauswahl_Obvotra_Ringanker)
        liAnkersystemItems.Add(My.Resources.frmAnkerauswahl_HD_Anker)

        cboAnkersystem.Items.Clear()
        cboAnkersystem.Items.AddRange(liAnkersystemItems.ToArray)

        ' Attached only after the items are filled, so filling the lists does not fire the
        ' selection handlers.
        AddEventHandlers()

    End Sub


    ''' <summary>
    ''' Fills all controls from the current position when the form is first shown.
    ''' </summary>
    Private Sub frmAnker_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        DoPage()

    End Sub


    ''' <summary>
    ''' Builds an image list from three gear images; their add order gives them the image indices 0,
    ''' 1 and 2.
    ''' </summary>
    Private Function BuildImageListFromResources_ImageList1() As ImageList

        Dim imgList As New ImageList()
        With imgList.Images
            .Add(My.Resources.gear_32a)
            .Add(My.Resources.gear_1)
            .Add(My.Resources.gear_2)
        End With
        Return imgList

    End Function


#Region "initialisierung der Ankerseite"

    Public Sub DoPage()

        ' Detached so that the SelectedIndex assignments below do not rerun the calculation or
        ' call back into DoPage.
        RemoveEventHandlers()
        Dim dPos As cInputData = frmMain.DataBox.LocalPosition.InputData
        Dim index As Integer = -1

        'Sucht den aktuellen Ankersystemindex aus der Auswahlliste
        For i As Integer = 0 To dPos.AktiveAnkersysteme.Count - 1
            ' The position found in AktiveAnkersysteme is used directly as the combo box index, so
            ' that list must follow the same order as the combo items.
            If dPos.Ankersystem = dPos.AktiveAnkersysteme(i) Then
                index = i
                Exit For
            End If
        Next    'i

        'Wird ein Ankersystem aufgerufen, dass nicht in der Liste ist, so wird das erste genommen
        If index = -1 Then
            index = 0   'erstes System
            ' The system changed, so the anchor selection and length check are recomputed before
            ' the lists are built.
            dPos.Ankersystem = cInputData.enAnkersystem.Alle
            With frmMain.DataBox
                .Calculation.SelectAnchors(.LocalPosition.Results.dsSelAnchors_Ankerdetails, .LocalPosition.Results.dsSelAnchors_Bewehrung)
                cCalculation.CheckAnchorLength(.LocalPosition)
            End With
        End If
        cboAnkersystem.SelectedIndex = index
        ' Reset so index can be reused for the anchor type selection; -1 leaves the type combo
        ' without a selection.
        index = -1

        'ComboBox cboAnkertyp füllen
        dPos.AktiveAnkertypen.Clear()
        cboAnkertyp.BeginUpdate()
        cboAnkertyp.Items.Clear()

        Select Case dPos.Ankersystem

            Case cInputData.enAnkersystem.LANLADEX_Kugelkopfanker

                cboAnkertyp.Items.AddRange(dPos.Get_LANLADEX_Kugelkopfanker(index, dPos.AktiveAnkertypen).ToArray)

            Case cInputData.enAnkersystem.Obvotra_Ringanker

                cboAnkertyp.Items.AddRange(dPos.Get_Obvotra_Ringanker(index, dPos.AktiveAnkertypen).ToArray)

            Case cInputData.enAnkersystem.Hulsenanker

                cboAnkertyp.Items.AddRange(dPos.Get_Hulsenanker(index, dPos.AktiveAnkertypen).ToArray)

            Case cInputData.enAnkersystem.HD_Anker

                cboAnkertyp.Items.AddRange(dPos.Get_HD_Anker(index, dPos.AktiveAnkertypen).ToArray)

            Case cInputData.enAnkersystem.Alle

                ' Merges the type lists of three systems. Each caption gets its system's short
                ' name as a prefix so entries stay distinguishable, and the type lists are
                ' appended in the same order to keep indices aligned.
                Dim liAnker As New List(Of String)    'Ankerliste, welche angezeigt wird
                Dim temp As New List(Of String)
                Dim liTypen As New List(Of cInputData.enAnkertyp)
                ' Scratch argument for the getters; its value is not used here.
                Dim iTypIndex As Integer = -1
                Dim offset As Integer = 0

                temp.Clear()
                liTypen.Clear()
                temp = dPos.Get_LANLADEX_Kugelkopfanker(iTypIndex, liTypen)
                For i As Integer = 0 To temp.Count - 1
                    temp.Item(i) = My.Resources.frmAnkerauswahl_LANLADEX & " " & temp.Item(i)
                Next
                liAnker.AddRange(temp)
                dPos.AktiveAnkertypen.AddRange(liTypen)

                ' Clearing temp does not affect liAnker, because AddRange copied the items; temp
                ' is then replaced by the next returned list.
                temp.Clear()
                liTypen.Clear()
                temp = dPos.Get_Obvotra_Ringanker(iTypIndex, liTypen)
                For i As Integer = 0 To temp.Count - 1
                    temp(i) = My.Resources.frmAnkerauswahl_Obvotra & " " & temp(i)
                Next
                liAnker.AddRange(temp)
                dPos.AktiveAnkertypen.AddRange(liTypen)

                temp.Clear()
                liTypen.Clear()
                temp = dPos.Get_HD_Anker(iTypIndex, liTypen)
                For i As Integer = 0 To temp.Count - 1
                    temp(i) = My.Resources.frmAnkerauswahl_HD & " " & temp(i)
                Next
                liAnker.AddRange(temp)
                dPos.AktiveAnkertypen.AddRange(liTypen)

                cboAnkertyp.Items.AddRange(liAnker.ToArray)

        End Select

        'Item ComboBox Ankertyp selektieren
        If dPos.AutoAnkerMode Then
            'Anker automatisch auswählen
            With frmMain.DataBox.LocalPosition.InputData
                ' Auto mode takes the first listed type; with no types the type becomes Kein and
                ' the combo stays unselected.
                If .AktiveAnkertypen.Count > 0 Then
                    .Ankertyp = .AktiveAnkertypen(0)
                    index = 0
                Else
                    .Ankertyp = cInputData.enAnkertyp.Kein
                End If
            End With
        Else
            'Anker durch Benutzerauswahl setzen
            For i As Integer = 0 To dPos.AktiveAnkertypen.Count - 1
                ' Manual mode reselects the stored type by its position in the rebuilt list.
                If dPos.Ankertyp = dPos.AktiveAnkertypen.Item(i) Then
                    index = i
                    Exit For
                End If
            Next
        End If

        ' Set while the handlers are detached, so the stored type is not overwritten and
        ' AutoAnkerMode stays unchanged.
        cboAnkertyp.SelectedIndex = index
        cboAnkertyp.EndUpdate()


        'ComboBox Materialausfuehrung füllen
        cboMatAusfuehrung.BeginUpdate()
        cboMatAusfuehrung.Items.Clear()

        ' Items are added in the order of AktiveMatAusfuehrungen because the finish handler
        ' indexes that array with SelectedIndex; the selection is then set by the translated text.
        For i As Integer = 0 To dPos.AktiveMatAusfuehrungen.GetLength(0) - 1
            cboMatAusfuehrung.Items.Add(cDataBox.GetUebersetzung_enMatausfuehrung(dPos.AktiveMatAusfuehrungen(i).ToString))
        Next

        'Item ComboBox Materialausfuehrung selektieren
        cboMatAusfuehrung.SelectedItem = cDataBox.GetUebersetzung_enMatausfuehrung(dPos.MatAusfuehrung.ToString)
        cboMatAusfuehrung.EndUpdate()


        'Button "Ankereinstellungen"
        If dPos.Ankertyp = cInputData.enAnkertyp.Hulsen_Stabanker_6319_ Then
            ' The settings button is shown only for this type; the type combo shrinks by the
            ' button width plus a 6 pixel gap.
            btnAnkereinstellungen.Visible = True
            cboAnkertyp.Size = New Size(cboAnkersystem.Width - btnAnkereinstellungen.Width - 6, cboAnkersystem.Height)
        Else
            ' The full width is restored only when the button was visible, so the size is reset
            ' just once.
            If btnAnkereinstellungen.Visible Then
                btnAnkereinstellungen.Visible = False
                cboAnkertyp.Size = New Size(cboAnkersystem.Width, cboAnkersystem.Height)
            End If
        End If

        dPos = Nothing
        ' Called after the selections, because the grid shows the anchors computed for them.
        Call SetupDataGrid_Ankerauswahl()   'gewählte Anker einfügen

        ' Raised on every rebuild, including the first load.
        RaiseEvent AnkersystemChanged()
        AddEventHandlers()

    End Sub


    ''' <summary>
    ''' Unbinds the grid, rescales the row height and removes all columns, then binds it to the
    ''' SelectedAnchors table of the Bewehrung data set. Without that data set it adds a single
    ''' empty column. Only the designation column is shown.
    ''' </summary>
    Private Sub SetupDataGrid_Ankerauswahl()

        Dim lp As cResults = frmMain.DataBox.LocalPosition.Results
        dgvAnkerauswahl.DataSource = Nothing
        dgvAnkerauswahl.RowTemplate.Height = CInt(DGV_BaseRowHeight * sff.Y)

        Dim ColumnCount As Integer = dgvAnkerauswahl.Columns.Count
        For iCol As Integer = 0 To ColumnCount - 1
            ' Always removes index 0 because the remaining columns shift down; the count is read
            ' before the loop.
            dgvAnkerauswahl.Columns.RemoveAt(0)
        Next
        Dim sSelektierteZeile As String
        Dim dt As DataTable = Nothing
        'Display grid
        Dim refCol As String = "Artikelbezeichnung"
        If lp.dsSelAnchors_Bewehrung IsNot Nothing Then
            dt = lp.dsSelAnchors_Bewehrung.Tables("SelectedAnchors")
            dgvAnkerauswahl.DataSource = lp.dsSelAnchors_Bewehrung
            dgvAnkerauswahl.DataMember = "SelectedAnchors"
            ' Resolves the actual column name for the designation; the result is used for all
            ' column lookups below.
            refCol = cResultsDisplay.GetFullColumnName(dt, "Artikelbezeichnung", 0)
        Else
            dgvAnkerauswahl.Columns.Add(refCol, refCol)
        End If

        DGV_CurrentWidth = dgvAnkerauswahl.Width

        ' Example with a grid 486 wide: up to 10 rows give 242 / 243 * 486 = 484, more rows give
        ' 225 / 243 * 486 = 450.
        If dgvAnkerauswahl.RowCount <= 10 Then
            dgvAnkerauswahl.Columns.Item(refCol).Width = CInt(242 / DGV_DefaultWidth * DGV_CurrentWidth)
        Else
            dgvAnkerauswahl.Columns.Item(refCol).Width = CInt(225 / DGV_DefaultWidth * DGV_CurrentWidth)
        End If

        dgvAnkerauswahl.Columns.Item(refCol).DisplayIndex = 0
        dgvAnkerauswahl.Columns.Item(refCol).HeaderText = My.Resources.frmAnkerauswahl_dgvAnkerauswahl_colSelectedAnchors

        Dim i As Integer
        For i = 0 To dgvAnkerauswahl.Columns.Count - 1
            ' Sorting is turned off because grid row indices are used directly as indices into the
            ' table rows, here and in dgvAnkerauswahl_Click.
            If Not dgvAnkerauswahl.Columns(i).Name = refCol Then dgvAnkerauswahl.Columns(i).Visible = False
            dgvAnkerauswahl.Columns.Item(i).SortMode = DataGridViewColumnSortMode.NotSortable
        Next i

        sSelektierteZeile = frmMain.DataBox.LocalPosition.InputData.SelectedAnchorMarking

        'Selektierte Zeile anzeigen
        Dim s As String = ""

        If dt IsNot Nothing Then
            If dt.Rows.Count > 0 Then
                For i = 0 To dt.Rows.Count - 1
                    s = CStr(dt.Rows(i).Item(refCol))
                    ' Matches by prefix in either direction and selects only the first matching
                    ' row.
                    If s.StartsWith(sSelektierteZeile) Or sSelektierteZeile.StartsWith(s) Then
                        dgvAnkerauswahl.Rows(i).Selected = True
                        Exit For
                    End If
                Next i
            End If
        End If
        lp = Nothing


    End Sub


    Private Sub cboAnkersystem_SelectedIndexChanged(sender As Object, e As EventArgs)

        Dim cbo As ComboBox = CType(sender, ComboBox)
        'Click/Select, reset when manually selected
        Dim dPos As cInputData = frmMain.DataBox.LocalPosition.InputData
        ' Only a change the user makes (combo has focus) turns auto mode back on, so DoPage then
        ' picks the first type of the new system.
        If cbo.Focused Then dPos.AutoAnkerMode = True

        'index ist 0 für "alle", 1 für "Kugelkopfanker", 2 für "Frimeda Ringanker"

        Select Case cbo.SelectedIndex

            ' Index mapping follows the order of liAnkersystemItems.
            Case 0
                dPos.Ankersystem = cInputData.enAnkersystem.Alle
            Case 1
                dPos.Ankersystem = cInputData.enAnkersystem.LANLADEX_Kugelkopfanker
            Case 2
                dPos.Ankersystem = cInputData.enAnkersystem.Obvotra_Ringanker
            Case 3
                dPos.Ankersystem = cInputData.enAnkersystem.HD_Anker

        End Select
        dPos = Nothing

        With frmMain.DataBox
            .Calculation.SelectAnchors(.LocalPosition.Results.dsSelAnchors_Ankerdetails, .LocalPosition.Results.dsSelAnchors_Bewehrung)
            cCalculation.CheckAnchorLength(.LocalPosition)
        End With

        ' Full rebuild, because the type list depends on the system.
        Call DoPage()

    End Sub


    Private Sub cboAnkertyp_SelectedIndexChanged(sender As Object, e As EventArgs)

        Dim cbo As ComboBox = CType(sender, ComboBox)
        Dim dPos As cInputData = frmMain.DataBox.LocalPosition.InputData
        Dim index As Integer = cbo.SelectedIndex

        ' A type chosen by hand turns auto mode off, so later rebuilds keep this type instead of
        ' the first one.
        dPos.AutoAnkerMode = False
        ' Works only because AktiveAnkertypen is kept aligned with the combo items in DoPage.
        dPos.Ankertyp = dPos.AktiveAnkertypen.Item(index)
        dPos = Nothing

        With frmMain.DataBox
            .Calculation.SelectAnchors(.LocalPosition.Results.dsSelAnchors_Ankerdetails, .LocalPosition.Results.dsSelAnchors_Bewehrung)
            cCalculation.CheckAnchorLength(.LocalPosition)
        End With

        Call SetupDataGrid_Ankerauswahl()

    End Sub


    Private Sub cboMatAusfuehrung_SelectedIndexChanged(sender As Object, e As EventArgs)

        Dim cbo As ComboBox = CType(sender, ComboBox)
        Dim dPos As cInputData = frmMain.DataBox.LocalPosition.InputData

        dPos.MatAusfuehrung = dPos.AktiveMatAusfuehrungen(cbo.SelectedIndex)
        dPos = Nothing

        With frmMain.DataBox
            .Calculation.SelectAnchors(.LocalPosition.Results.dsSelAnchors_Ankerdetails, .LocalPosition.Results.dsSelAnchors_Bewehrung)
            cCalculation.CheckAnchorLength(.LocalPosition)
        End With

        Call SetupDataGrid_Ankerauswahl()

        ' Reuses the click handler to store the reselected row's marking and raise
        ' SelectedAnchorChanged after the finish changed.
        dgvAnkerauswahl_Click(dgvAnkerauswahl, EventArgs.Empty)

    End Sub


    'According to that thread <http://www.tek-tips.com/viewthread.cfm?qid=1349582>
    'http://www.anyexample.com/programming/vbnet/difference_between_add_handler_and_withevents.xml

    Private Sub AddEventHandlers()
        ' Attached by code rather than with Handles so that DoPage can detach them while it sets
        ' selections.
        AddHandler cboAnkersystem.SelectedIndexChanged, AddressOf cboAnkersystem_SelectedIndexChanged
        AddHandler cboAnkertyp.SelectedIndexChanged, AddressOf cboAnkertyp_SelectedIndexChanged
        AddHandler cboMatAusfuehrung.SelectedIndexChanged, AddressOf cboMatAusfuehrung_SelectedIndexChanged
    End Sub


    Private Sub RemoveEventHandlers()
        RemoveHandler cboAnkersystem.SelectedIndexChanged, AddressOf cboAnkersystem_SelectedIndexChanged
        RemoveHandler cboAnkertyp.SelectedIndexChanged, AddressOf cboAnkertyp_SelectedIndexChanged
        RemoveHandler cboMatAusfuehrung.SelectedIndexChanged, AddressOf cboMatAusfuehrung_SelectedIndexChanged
    End Sub

#End Region ' initialisierung der Ankerseite


#Region "Eigenschaft DataGridView"

    Private Sub dgvAnkerauswahl_Paint(sender As Object, e As PaintEventArgs) Handles dgvAnkerauswahl.Paint

        ' The border is drawn only for short lists.
        If dgvAnkerauswahl.RowCount < 10 Then
            Using p As New Pen(SystemColors.ActiveBorder)
                e.Graphics.DrawRectangle(p, 0, 0, dgvAnkerauswahl.Width - 1, dgvAnkerauswahl.Height - 1)
            End Using
        End If

    End Sub


    Private Sub dgvAnkerauswahl_Click(sender As Object, e As EventArgs) Handles dgvAnkerauswahl.Click

        If dgvAnkerauswahl.Rows.Count > 0 AndAlso dgvAnkerauswahl.SelectedRows.Count > 0 Then

            Dim lp As cResults = frmMain.DataBox.LocalPosition.Results
            Dim dPos As cInputData = frmMain.DataBox.LocalPosition.InputData
            ' The grid shows the Bewehrung table but the marking is read from the Ankerdetails
            ' table at the same row index, so both SelectedAnchors tables must list the anchors in
            ' the same order.
            Dim iSelektierteZelle As Integer = dgvAnkerauswahl.SelectedRows(0).Index
            Dim dt As DataTable = lp.dsSelAnchors_Ankerdetails.Tables("SelectedAnchors")
            Dim refCol As String = cResultsDisplay.GetFullColumnName(dt, "Artikelbezeichnung", 0)

            'Aktuelle selektierte Zeile speichern
            dPos.SelectedAnchorMarking = CStr(dt.Rows(iSelektierteZelle).Item(refCol))
            ' The row index is also kept on frmMain, next to the stored marking.
            frmMain.AnchorSelIndex = iSelektierteZelle

            RaiseEvent SelectedAnchorChanged()

        End If

    End Sub


    Private Sub btnAnkereinstellungen_Click(sender As Object, e As EventArgs) Handles btnAnkereinstellungen.Click
        ' Opens the anchor settings dialog modally.
        dlgAnkereinstellungen.ShowDialog()
    End Sub

#End Region ' Eigenschaft DataGridView


    '-----------------EVENT---------------------------
    Public Event AnkersystemChanged()
    ''' <summary>
    ''' Raised from a grid click and after a material finish change.
    ''' </summary>
    Public Event SelectedAnchorChanged()

End Class
