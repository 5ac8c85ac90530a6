' Edits how anchors are laid out on the current element: arrangement principle, anchor count,
' automatic or manual placement, hanger type, traverse direction, Ausgleichswippe, rope
' inclination angle, symmetry and the anchor coordinate grid. Every handler writes its choice into
' the shared frmMain.DataBox.LocalPosition.InputData. Some then start frmMain.DataBox.Calculation,
' and most finish with DoPage, which rebuilds every control from that input data. DoPage detaches
' the handlers listed in AddEventHandlers while it fills and selects items, so its own selections
' do not feed back into the input data, and reattaches them at the end. The events tell the owner
' to repaint previews or results.
Imports meldeFen

Public Class frmAnkeranordnung

#Region "Vars"

    ''' <summary>
    ''' Display texts for the arrangement-principle box, one list per element type or lid mode;
    ''' DoPage copies exactly one of them into the box. The position of each text must match the
    ''' index mapping in cboAnordnungsPrinzip_SelectedIndexChanged and DoPage: for Stuetze index 0
    ''' is QuerDurch and 1 is ImKopf, for Rohr 0 is ImScheitel and 1 is ImKaempfer. Reordering an
    ''' Add call in the constructor without changing both mappings would store a different principle
    ''' than the one shown.
    ''' </summary>
    Dim liAnordnungsPrinzip_Platte As New List(Of String)
    Dim liAnordnungsPrinzip_Wand As New List(Of String)
    Dim liAnordnungsPrinzip_Balken As New List(Of String)
    Dim liAnordnungsPrinzip_Stuetze As New List(Of String)
    Dim liAnordnungsPrinzip_Rohr As New List(Of String)
    ''' <summary>
    ''' The three shaft lists differ by lid mode. With the lid at the bottom, indexes 0 to 2 map to
    ''' Stirnseitig, Wandseitig and SohleInnen. With the lid on top, 0 and 1 map to Wandseitig and
    ''' SohleAussen. Without a lid, 0 and 1 map to Stirnseitig and Wandseitig. Round and rectangular
    ''' shafts share these lists.
    ''' </summary>
    Dim liAnordnungsPrinzip_Schacht_DeckelUnten As New List(Of String)
    Dim liAnordnungsPrinzip_Schacht_DeckelOben As New List(Of String)
    Dim liAnordnungsPrinzip_Schacht_KeinDeckel As New List(Of String)
    ''' <summary>
    ''' Automatic is always added first, because both the mode handler and DoPage treat the selected
    ''' row as the numeric value of enAnkerAnordnungsModus.
    ''' </summary>
    Dim liAnordnungsModus As New List(Of String)
    ''' <summary>
    ''' Parallel lists: the names fill cboGehaengeTyp, and the entry at the same index in
    ''' liAktiveGehaengeTypen is the type stored when that row is picked. SetGehaengeOptionen clears
    ''' and refills both together so they stay the same length and order. The constructor fills only
    ''' the names.
    ''' </summary>
    Dim liAktiveGehaengeTypen_Namen As New List(Of String)
    Dim liAktiveGehaengeTypen As New List(Of cInputData.enGehaengeTyp)
    ''' <summary>
    ''' Both lists hold the texts of their boxes. The selected row is parsed straight into
    ''' enTraverseRichtung or enYesNo by its number, so the text order has to follow the enum
    ''' values.
    ''' </summary>
    Dim liTraverseRichtung As New List(Of String)
    Dim liAusgleichswippe As New List(Of String)

    Dim iCurrIndex_cboAnkerAnzahl As Integer = -1
    Dim iCurrIndex_cboAnordnungsModus As Integer = -1
    Dim iCurrIndex_cboGehaengeTyp As Integer = -1
    Dim iCurrIndex_cboTraverseRichtung As Integer = -1
    Dim iCurrIndex_cboAusgleichswippe As Integer = -1


    ''' <summary>
    ''' Ratio of the form's designer size to a 270 × 450 layout, set once in the constructor. Only Y
    ''' is used here, to scale the grid's row height.
    ''' </summary>
    Public sff As New PointF(1.0, 1.0)

    ''' <summary>
    ''' Reference grid width the column widths in SetupDataGrid_AnkerLage are designed for. Each
    ''' column width is a fraction of this value applied to the grid's current width.
    ''' </summary>
    Dim DGV_DefaultWidth As Single = 243.0F
    Dim DGV_CurrentWidth As Single = 0.0F
    ''' <summary>
    ''' Designer row height, captured once in the constructor. Repeated scaling by sff.Y therefore
    ''' always starts from the same base and never compounds.
    ''' </summary>
    Dim DGV_BaseRowHeight As Integer = 0
#End Region

#Region "Events"
    ''' <summary>
    ''' InvalidatePreview_TOP is raised when the selected anchor row changes and after a symmetry
    ''' switch recomputes positions. InvalidatePreview is raised after a count change or a confirmed
    ''' automatic rearrangement, and InvalidateResults only after that rearrangement.
    ''' </summary>
    Public Event InvalidatePreview_TOP()
    Public Event InvalidatePreview()
    Public Event InvalidateResults()
    ' Occurs in cboAnordnungsPrinzip_SelectedIndexChanged
    Public Event UpdateCurrentAnchorType()

#End Region


#Region "EventHandlers"
    ''' <summary>
    ''' Rebuilds every control from the current input data when the form is first shown, so the page
    ''' reflects whatever the position holds at that moment.
    ''' </summary>
    Private Sub frmAnkeranordnung_Load(sender As Object, e As EventArgs) Handles Me.Load
        DoPage()
    End Sub
#End Region

#Region "Methods"

    Private Function BuildImageListFromResources_ImageList1() As ImageList
        Dim imgList As New ImageList
        With imgList.Images
            .Add(My.Resources.Plus)
            .Add(My.Resources.Minus)
        End With
        Return imgList
    End Function

    Private Function BuildImageListFromResources_ImageList2() As ImageList
        Dim imgList As New ImageList
        With imgList.Images
            .Add(My.Resources.Plus2)
            .Add(My.Resources.Minus2)
            .Add(My.Resources.Extend)
            .Add(My.Resources.Collapse)
        End With
        Return imgList
    End Function

    ''' <summary>
    ''' Rebinds the anchor grid to InputData.AnkerLage and lays out its columns. DoPage calls it
    ''' last, after count, principle and mode are settled, because the visible columns, their widths
    ''' and the grid's Enabled state depend on them.
    ''' </summary>
    Private Sub SetupDataGrid_AnkerLage()
        With frmMain.DataBox.LocalPosition.InputData
            ' Alten Inhalt löschen
            dgvAnkerLage.DataSource = Nothing
            ' Spalten entfernen
            Dim colCount = Me.dgvAnkerLage.Columns.Count
            ' Every column is removed, bound ones included, so a rebinding starts from an empty
            ' column set. Removing index 0 colCount times works because the remaining columns
            ' shift down after each removal.
            For iCol As Integer = 0 To colCount - 1
                Me.dgvAnkerLage.Columns.RemoveAt(0)
            Next

            ' Neuen Inhalt und Spalten hinzufügen
            If .AnkerLage.Count > 0 Then
                ' Binding through a BindingSource lets the grid generate one column per public
                ' property of the anchor objects, and edited cells write straight into those
                ' objects.
                dgvAnkerLage.DataSource = New BindingSource(.AnkerLage, Nothing)
            Else
                ' With no anchors the same named columns are created by hand, so the lookups by
                ' name further down still find Num, dX, dY and dZ and do not fail.
                Me.dgvAnkerLage.Columns.Add("Num", "Num")
                Me.dgvAnkerLage.Columns.Add("dX", "dX")
                Me.dgvAnkerLage.Columns.Add("dY", "dY")
                Me.dgvAnkerLage.Columns.Add("dZ", "dZ")
                Me.dgvAnkerLage.Columns.Add("Valid", "Valid")
                Me.dgvAnkerLage.Columns.Add("Randabstand", "Randabstand")
                Me.dgvAnkerLage.Columns.Add("ParentPosition", "ParentPosition")
            End If

            ' Spaltenköpfe neu besetzen
            ' Spalten ausblenden
            For Each col As DataGridViewColumn In dgvAnkerLage.Columns
                ' All columns start at width 2 and hidden. Only those given a wider width below
                ' are shown again, so Valid, Randabstand, ParentPosition and any other bound
                ' property stay hidden.
                col.MinimumWidth = 2
                col.Width = 2
                col.Visible = False
            Next

            ' Spalten neu besetzen
            '  --> Relevante Spalten auflisten und Darstellung einstellen
            DGV_CurrentWidth = dgvAnkerLage.Width

            ' Widths scale with the current width. At 324 pixels Num gets CInt(44 / 243 × 324) =
            ' CInt(58.67) = 59 pixels, and at the reference width of 243 it gets exactly 44.
            dgvAnkerLage.Columns("Num").Width = CInt((44.0F / DGV_DefaultWidth) * DGV_CurrentWidth)
            dgvAnkerLage.Columns("Num").DisplayIndex = 0
            dgvAnkerLage.Columns("Num").ReadOnly = True
            dgvAnkerLage.Columns("Num").HeaderText = My.Resources.frmAnkeranordnung_dgvAnkerLage_colNum
            dgvAnkerLage.Columns("Num").DefaultCellStyle.Format = "d00"

            dgvAnkerLage.Columns("dX").DisplayIndex = 1
            dgvAnkerLage.Columns("dX").HeaderText = My.Resources.frmAnkeranordnung_dgvAnkerLage_colDX
            dgvAnkerLage.Columns("dY").DisplayIndex = 2
            dgvAnkerLage.Columns("dY").HeaderText = My.Resources.frmAnkeranordnung_dgvAnkerLage_colDY
            dgvAnkerLage.Columns("dZ").DisplayIndex = 3
            dgvAnkerLage.Columns("dZ").HeaderText = My.Resources.frmAnkeranordnung_dgvAnkerLage_colDZ
            ' Achtung: Auswahl des ParentObjects zwecks Auswahl der Bewehrungsrichtung entfällt zunächst, da
            '          die Dropdownliste nicht innerhalb der Zeile dargestellt wird
            ' Spaltenbreite in Abhängigkeit von ElementTyp und Anzahl der Anker optimieren
            If (.ElementTyp = cInputData.enElementTyp.Stuetze AndAlso .AnkerAnzahl <> 1) Or _
                .ElementTyp = cInputData.enElementTyp.Balken_Binder Or _
                (.ElementTyp = cInputData.enElementTyp.SchachtKasten_Rechteckig AndAlso .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig) Or _
                (.ElementTyp = cInputData.enElementTyp.SchachtKasten_Rund AndAlso .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig) Or _
                (.ElementTyp = cInputData.enElementTyp.Rohr AndAlso .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.Rohr_ImKaempfer) Then

                ' These cases show all three coordinates: a column with more than one anchor, a
                ' Binder, a shaft with wall-side anchors, or a pipe with anchors in the Kaempfer.
                ' Num plus three coordinate columns use 44 + 3 × 66 = 242 of the 243 reference
                ' pixels. At 324 pixels each coordinate column is CInt(66 / 243 × 324) = 88 wide.
                dgvAnkerLage.Columns("dX").Width = CInt((66.0F / DGV_DefaultWidth) * DGV_CurrentWidth)
                dgvAnkerLage.Columns("dY").Width = CInt((66.0F / DGV_DefaultWidth) * DGV_CurrentWidth)
                dgvAnkerLage.Columns("dZ").Width = CInt((66.0F / DGV_DefaultWidth) * DGV_CurrentWidth)
            Else
                ' Two coordinate columns use 44 + 2 × 99 = 242 pixels. dZ keeps the minimum width
                ' of 2, so the visibility loop below leaves it hidden. Example: at 324 pixels each column is
                ' 132 wide.
                dgvAnkerLage.Columns("dX").Width = CInt((99.0F / DGV_DefaultWidth) * DGV_CurrentWidth)
                dgvAnkerLage.Columns("dY").Width = CInt((99.0F / DGV_DefaultWidth) * DGV_CurrentWidth)
                dgvAnkerLage.Columns("dZ").Width = 2
            End If

            ' The height is scaled from the stored designer height on each call. With a base of 20
            ' and sff.Y = 1.2 the template is 24 high, however often the grid is set up.
            dgvAnkerLage.RowTemplate.Height = CInt(DGV_BaseRowHeight * sff.Y)
            ' Spaltenköpfe und Spalten einblenden
            ' Sortierung deaktivieren
            For Each col As DataGridViewColumn In dgvAnkerLage.Columns
                ' A column becomes visible only if its computed width exceeds 2. Sorting is
                ' switched off so that the row order stays the order of AnkerLage, which the row
                ' selection below and the RowEnter handler rely on.
                If col.Width > 2 Then col.Visible = True
                col.SortMode = DataGridViewColumnSortMode.NotSortable
            Next

            ' Aktiven Anker markieren
            If .AnkerLage.Count > 0 Then
                ' A stale SelectedIndex past the last row is reset to 0 before the row is
                ' selected. For example, it may be 3 after the count dropped from 4 to 2.
                If .AnkerLage.SelectedIndex > dgvAnkerLage.Rows.Count - 1 Then .AnkerLage.SelectedIndex = 0
                dgvAnkerLage.Rows(.AnkerLage.SelectedIndex).Selected = True
            End If

            ' automatische Anordnung der Anker im Datagrid nicht änderbar
            ' manuelle Anordnung freigegeben
            If .AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.automatisch Then
                ' In automatic mode the positions come from the calculation, so the whole grid is
                ' disabled to block edits. In manual mode the coordinate cells can be edited.
                dgvAnkerLage.Enabled = False
            Else
                dgvAnkerLage.Enabled = True
            End If
        End With
    End Sub
    ''' <summary>
    ''' Attaches the handlers that write user choices into the input data. They are wired here, not
    ''' with Handles, so DoPage and SetAnkerAnzahl can detach them while they set selections in
    ''' code. Calling this twice without RemoveEventHandlers in between would attach each handler
    ''' twice and run it twice per change.
    ''' </summary>
    Private Sub AddEventHandlers()
        AddHandler cboAnordnungsPrinzip.SelectedIndexChanged, AddressOf Me.cboAnordnungsPrinzip_SelectedIndexChanged
        AddHandler cboAnkerAnzahl.SelectedIndexChanged, AddressOf Me.cboAnkerAnzahl_SelectedIndexChanged
        AddHandler cboAnordnungsModus.SelectedIndexChanged, AddressOf Me.cboAnordnungsModus_SelectedIndexChanged
        AddHandler cboGehaengeTyp.SelectedIndexChanged, AddressOf Me.cboGehaengeTyp_SelectedIndexChanged
        AddHandler cboTraverseRichtung.SelectedIndexChanged, AddressOf Me.cboTraverseRichtung_SelectedIndexChanged
        AddHandler cboAusgleichswippe.SelectedIndexChanged, AddressOf Me.cboAusgleichwippe_SelectedIndexChanged
        AddHandler numSeilneigungswinkel.ValueChanged, AddressOf Me.numSeilneigungswinkel_ValueChanged
        AddHandler dgvAnkerLage.RowEnter, AddressOf dgvAnkerLage_RowEnter
        AddHandler dgvAnkerLage.CellEndEdit, AddressOf dgvAnkerLage_CellEndEdit
    End Sub

    ''' <summary>
    ''' Detaches exactly the handlers AddEventHandlers attaches. The radio-button, button, DataError
    ''' and Paint handlers bound with Handles stay active throughout.
    ''' </summary>
    Private Sub RemoveEventHandlers()
        RemoveHandler cboAnordnungsPrinzip.SelectedIndexChanged, AddressOf Me.cboAnordnungsPrinzip_SelectedIndexChanged
        RemoveHandler cboAnkerAnzahl.SelectedIndexChanged, AddressOf Me.cboAnkerAnzahl_SelectedIndexChanged
        RemoveHandler cboAnordnungsModus.SelectedIndexChanged, AddressOf Me.cboAnordnungsModus_SelectedIndexChanged
        RemoveHandler cboGehaengeTyp.SelectedIndexChanged, AddressOf Me.cboGehaengeTyp_SelectedIndexChanged
        RemoveHandler cboTraverseRichtung.SelectedIndexChanged, AddressOf Me.cboTraverseRichtung_SelectedIndexChanged
        RemoveHandler cboAusgleichswippe.SelectedIndexChanged, AddressOf Me.cboAusgleichwippe_SelectedIndexChanged
        RemoveHandler numSeilneigungswinkel.ValueChanged, AddressOf Me.numSeilneigungswinkel_ValueChanged
        RemoveHandler dgvAnkerLage.RowEnter, AddressOf dgvAnkerLage_RowEnter
        RemoveHandler dgvAnkerLage.CellEndEdit, AddressOf dgvAnkerLage_CellEndEdit
    End Sub
#End Region

#Region "DataGridView"

    ''' <summary>
    ''' Handling DataError replaces the grid's own error dialog with a localized message. This
    ''' happens, for example, when text that cannot be converted is typed into a numeric coordinate
    ''' cell.
    ''' </summary>
    Private Sub dgvAnkerLage_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles dgvAnkerLage.DataError
        Dim errormsg As String = My.Resources.frmAnkeranordnung_Message_WrongInputFormat
        MessageBox.Show(errormsg)
    End Sub

    Private Sub dgvAnkerLage_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles dgvAnkerLage.Paint
        Dim g As Graphics = e.Graphics
        ' Width - 1 and Height - 1 keep the right and bottom edges of the rectangle inside the
        ' control, so the whole one-pixel frame is visible.
        g.DrawRectangle(New Pen(SystemColors.ActiveBorder), 0, 0, dgvAnkerLage.Width - 1, dgvAnkerLage.Height - 1)
    End Sub

#End Region

#Region "ComboBoxen_Anordnung"
    ''' <summary>
    ''' Stores the chosen count, places the anchors automatically and recalculates. It then updates
    ''' the hanger options and the symmetry checkbox before DoPage rebuilds the page and the preview
    ''' is invalidated. Besides user changes, the constructor and the principle handler call it
    ''' directly.
    ''' </summary>
    Private Sub cboAnkerAnzahl_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim sdr As ComboBox = CType(sender, ComboBox)
        Dim index As Integer = sdr.SelectedIndex
        ' With no selection there is no count to store. This happens when the box has been cleared
        ' or has no items yet.
        If index = -1 Then Exit Sub
        With frmMain.DataBox.LocalPosition
            ' The items are the Integers from CreateAnkerAnzahlItems, so CInt unboxes the count
            ' directly.
            .InputData.AnkerAnzahl = CInt(sdr.SelectedItem)

            ' The automatic placement runs whatever mode is set, and always before Calculate.
            frmMain.DataBox.Calculation.CalculateAnchorPositions_AutoMode()
            frmMain.DataBox.Calculation.Calculate()
            ' SetGehaengeOptionen must see the new count, because it picks the allowed hanger
            ' types, traverse directions and enabled controls by count.
            SetGehaengeOptionen(.InputData)
            ' The symmetry checkbox is usable only for 2 or 4 anchors; 1 or 3 anchors disable it.
            If .InputData.AnkerAnzahl = 4 Or .InputData.AnkerAnzahl = 2 Then
                Me.chkAnkerSymmetrisch.Enabled = True
            Else
                Me.chkAnkerSymmetrisch.Enabled = False
            End If

        End With

        DoPage()

        RaiseEvent InvalidatePreview()
    End Sub

    Private Sub cboAnordnungsModus_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim sdr As ComboBox = CType(sender, ComboBox)
        Dim index As Integer = sdr.SelectedIndex

        With frmMain.DataBox.LocalPosition
            ' The row is turned into enAnkerAnordnungsModus by parsing its number as text. Row 0
            ' is automatic and row 1 manual, in the order DoPage fills the box.
            .InputData.AnkerAnordnungsModus = CType(System.Enum.Parse(GetType(cInputData.enAnkerAnordnungsModus), CStr(sdr.SelectedIndex)), cInputData.enAnkerAnordnungsModus)
            ' Bei Umschalten auf Automatik neu verteilen
            ' sonst: Neben "+" in ListBox "AnkerLage"
            '           Kreuzabfrage "symmetrisch" freigeben
            If .InputData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.automatisch Then
                ' Switching to automatic rebuilds AnkerLage from scratch with anchors numbered 1
                ' to AnkerAnzahl, all at 0/0/0, and then lets the calculation place them. With
                ' AnkerAnzahl = 4 the list holds anchors 1, 2, 3 and 4 afterward, whatever it held
                ' before, so manual positions are lost.
                btnAutoAnordnung.Enabled = False
                Me.chkAnkerSymmetrisch.Enabled = False
                Me.lblSeilneigungswinkel.Enabled = True
                Me.numSeilneigungswinkel.Enabled = True
                .InputData.AnkerLage.Clear()
                For i As Integer = 1 To .InputData.AnkerAnzahl
                    Dim aAnchor As New cAnchor(i, 0.0F, 0.0F, 0.0F, 1.0F, False, .InputData.ParentElement)
                    .InputData.AnkerLage.Add(aAnchor)
                Next

                'Ankerpositionen berechnen
                frmMain.DataBox.Calculation.CalculateAnchorPositions_AutoMode()
                frmMain.DataBox.Calculation.Calculate()
            Else
                ' Switching to manual keeps the current positions and only recalculates. The reset
                ' button and the symmetry checkbox become usable.
                btnAutoAnordnung.Enabled = True
                Me.chkAnkerSymmetrisch.Enabled = True

                frmMain.DataBox.Calculation.Calculate()
            End If
        End With

        ' Only the page is rebuilt here; no preview event is raised.
        DoPage()

    End Sub

    Private Sub cboGehaengeTyp_SelectedIndexChanged(sender As System.Object, e As System.EventArgs)
        Dim sdr As ComboBox = CType(sender, ComboBox)
        Dim index As Integer = sdr.SelectedIndex

        With frmMain.DataBox.LocalPosition.InputData
            ' The row is looked up in liAktiveGehaengeTypen, which SetGehaengeOptionen keeps in
            ' step with the box items, so the stored type is the one whose name is shown.
            .GehaengeTyp = Me.liAktiveGehaengeTypen(sdr.SelectedIndex)
            ' A rope chain has no traverse direction. The Ausgleichswippe box is offered only with
            ' more than two anchors; with two or fewer it keeps its previous state.
            If .GehaengeTyp = cInputData.enGehaengeTyp.SeilKette Then
                ' bei Auswahl "Seilkette" Traversenrichtung deaktivieren und Ausgleichswippe freigeben
                Me.lblTraverseRichtung.Enabled = False
                Me.cboTraverseRichtung.Enabled = False
                If .AnkerAnzahl > 2 Then
                    Me.lblAusgleichswippe.Enabled = True
                    Me.cboAusgleichswippe.Enabled = True
                End If

            Else
                ' For traverse types the Ausgleichswippe is unavailable. The traverse direction
                ' stays off for walls, beams, columns and pipes and is on for the other element
                ' types. DoPage at the end runs SetGehaengeOptionen again, which sets these states
                ' anew from the stored data.
                Me.lblAusgleichswippe.Enabled = False
                Me.cboAusgleichswippe.Enabled = False
                If (.ElementTyp = cInputData.enElementTyp.Wand_Standard Or _
                   .ElementTyp = cInputData.enElementTyp.Wand_Sandwich Or _
                   .ElementTyp = cInputData.enElementTyp.Balken_Rechteck Or _
                   .ElementTyp = cInputData.enElementTyp.Balken_Doppel_T_Traeger Or _
                   .ElementTyp = cInputData.enElementTyp.Balken_Binder Or _
                   .ElementTyp = cInputData.enElementTyp.Stuetze Or _
                   .ElementTyp = cInputData.enElementTyp.Rohr) Then
                    ' bei Wand,Balken,Stütze,Rohr Schaltfläche "Traversenrichtung" standardmäßig deaktivieren
                    Me.lblTraverseRichtung.Enabled = False
                    Me.cboTraverseRichtung.Enabled = False
                Else
                    Me.lblTraverseRichtung.Enabled = True
                    Me.cboTraverseRichtung.Enabled = True
                End If
            End If

            ' Bei Wand und Balken rechteckig/T-Träger Auswahl "Traverse" stets gleiche Abstände der Anker
            ' Achtung 14.04.2014 Sandwichwand als Wand leider auch hier enthalten, da Sandwichwand intern auch aus 2 Wänden besteht!!
            Select Case .ElementTyp
                ' With four anchors under a traverse, pairs (0,1) and (2,3) must have the same x
                ' spacing, and the wider pair is narrowed. Example: spacings 2.0 and 1.5 give
                ' dAbst = 1.5. Since the first is wider, anchor 1 moves to anchor 0's x + 1.5. If
                ' the second were wider, anchor 2 would move to anchor 3's x − 1.5. For these four
                ' element types the calculation runs even when nothing moved.
                Case cInputData.enElementTyp.Wand_Standard,
                    cInputData.enElementTyp.Wand_Sandwich,
                    cInputData.enElementTyp.Balken_Rechteck,
                    cInputData.enElementTyp.Balken_Doppel_T_Traeger

                    If .AnkerAnzahl = 4 AndAlso .GehaengeTyp = cInputData.enGehaengeTyp.Traverse Then
                        ' hier sind nur 2x2 Anker möglich
                        Dim dAbst1 As Single = .AnkerLage(1).dX - .AnkerLage(0).dX
                        Dim dAbst2 As Single = .AnkerLage(3).dX - .AnkerLage(2).dX
                        If dAbst1 <> dAbst2 Then
                            ' untere bzw. obere Anker x-symmetrisch näher zusammenschieben
                            Dim dAbst As Single = Math.Min(dAbst1, dAbst2)
                            If dAbst1 > dAbst2 Then
                                .AnkerLage(1)._dX = .AnkerLage(0)._dX + dAbst
                            Else
                                .AnkerLage(2)._dX = .AnkerLage(3)._dX - dAbst

                            End If
                        End If
                    End If

                    ' bei Änderung der Geometrie neu berechnen
                    frmMain.DataBox.Calculation.Calculate()
            End Select
        End With
        ' DoPage then refreshes every control, including the grid with any moved x value.
        DoPage()

    End Sub

    Private Sub cboTraverseRichtung_SelectedIndexChanged(sender As System.Object, e As System.EventArgs)
        Dim sdr As ComboBox = CType(sender, ComboBox)
        Dim index As Integer = sdr.SelectedIndex
        With frmMain.DataBox.LocalPosition.InputData
            ' Stores the direction by parsing the row number as enTraverseRichtung. No
            ' recalculation and no preview event follow, only the page rebuild.
            .TraverseRichtung = CType(System.Enum.Parse(GetType(cInputData.enTraverseRichtung), CStr(sdr.SelectedIndex)), cInputData.enTraverseRichtung)
        End With
        DoPage()
    End Sub

    Private Sub cboAusgleichwippe_SelectedIndexChanged(sender As System.Object, e As System.EventArgs)
        Dim sdr As ComboBox = CType(sender, ComboBox)
        Dim index As Integer = sdr.SelectedIndex
        With frmMain.DataBox.LocalPosition.InputData
            ' Stores the row as enYesNo by its number, so row 0 (Nein) and row 1 (Ja) map to the
            ' enum's values 0 and 1. No recalculation follows.
            .AusgleichsWippe = CType(System.Enum.Parse(GetType(cInputData.enYesNo), CStr(sdr.SelectedIndex)), cInputData.enYesNo)
        End With
        DoPage()
    End Sub

    Private Sub numSeilneigungswinkel_ValueChanged(sender As System.Object, e As System.EventArgs)
        Dim sdr As NumericUpDown = CType(sender, NumericUpDown)
        With frmMain.DataBox.LocalPosition.InputData
            ' Writes the angle straight into the input data as Single, with neither a
            ' recalculation nor a page rebuild. DoPage detaches this handler before writing 0 into
            ' a disabled box, so that 0 never reaches the input data.
            .Seilneigungswinkel = CSng(sdr.Value)
        End With
    End Sub

    ''' <summary>
    ''' Builds the static box contents, fits the form height to the hanger panel and wires the
    ''' handlers. The principle, count and hanger boxes are filled per element type later, by DoPage
    ''' and SetGehaengeOptionen.
    ''' </summary>
    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        sff.X = CSng(Me.Width / 270.0)
        ' Both factors are taken before the height is changed below, so they compare the designer
        ' size with 270 × 450. For example, a designer height of 540 gives sff.Y = 1.2.
        sff.Y = CSng(Me.Height / 450.0)

        ' Read before any scaling, so SetupDataGrid_AnkerLage always scales from the designer
        ' value.
        DGV_BaseRowHeight = dgvAnkerLage.RowTemplate.Height

        Const dHeightDef As Single = 112.0F
        ' The form's height follows the hanger panel. A panel of the default 112 gives an offset
        ' of 28. A panel 132 high gives 28 + 20 × 1.1 = 50, so the form ends 50 pixels below the
        ' panel's bottom edge.
        Dim dHeightOfs As Single = CSng(28.0F + ((panGehaenge.Height - dHeightDef) * 1.1))
        Me.Size = New Size(Me.Size.Width, CInt(panGehaenge.Location.Y + panGehaenge.Size.Height + dHeightOfs))

        ' Plates, walls and beams each have a single standard principle. DoPage uses the plate
        ' list for every element type without its own case.
        liAnordnungsPrinzip_Platte.Add(My.Resources.frmAnkeranordnung_cboAnordnungsPrinzip_Standard)

        liAnordnungsPrinzip_Wand.Add(My.Resources.frmAnkeranordnung_cboAnordnungsPrinzip_Standard)

        liAnordnungsPrinzip_Balken.Add(My.Resources.frmAnkeranordnung_cboAnordnungsPrinzip_Standard)

        liAnordnungsPrinzip_Stuetze.Add(My.Resources.frmAnkeranordnung_cboAnordnungsPrinzip_Stuetze_QuerDurch)
        liAnordnungsPrinzip_Stuetze.Add(My.Resources.frmAnkeranordnung_cboAnordnungsPrinzip_Stuetze_ImKopf)

        liAnordnungsPrinzip_Rohr.Add(My.Resources.frmAnkeranordnung_cboAnordnungsPrinzip_Rohr_ImScheitel)
        liAnordnungsPrinzip_Rohr.Add(My.Resources.frmAnkeranordnung_cboAnordnungsPrinzip_Rohr_ImKaempfer)

        ' Deckel unten
        liAnordnungsPrinzip_Schacht_DeckelUnten.Add(My.Resources.frmAnkeranordnung_cboAnordnungsPrinzip_SchachtKasten_InWaendenStirnseitig)
        liAnordnungsPrinzip_Schacht_DeckelUnten.Add(My.Resources.frmAnkeranordnung_cboAnordnungsPrinzip_SchachtKasten_InWaendenWandseitig)
        liAnordnungsPrinzip_Schacht_DeckelUnten.Add(My.Resources.frmAnkeranordnung_cboAnordnungsPrinzip_SchachtKasten_InSohleInnen)

        ' Deckel oben
        liAnordnungsPrinzip_Schacht_DeckelOben.Add(My.Resources.frmAnkeranordnung_cboAnordnungsPrinzip_SchachtKasten_InWaendenWandseitig)
        liAnordnungsPrinzip_Schacht_DeckelOben.Add(My.Resources.frmAnkeranordnung_cboAnordnungsPrinzip_SchachtKasten_InSohleAussen)

        ' kein Deckel
        liAnordnungsPrinzip_Schacht_KeinDeckel.Add(My.Resources.frmAnkeranordnung_cboAnordnungsPrinzip_SchachtKasten_InWaendenStirnseitig)
        liAnordnungsPrinzip_Schacht_KeinDeckel.Add(My.Resources.frmAnkeranordnung_cboAnordnungsPrinzip_SchachtKasten_InWaendenWandseitig)

        ' The mode box gets both entries here. DoPage later refills it and trims it to automatic
        ' only for some pipe layouts.
        liAnordnungsModus.Add(My.Resources.frmAnkeranordnung_cboAnordnungsModus_Automatisch)
        liAnordnungsModus.Add(My.Resources.frmAnkeranordnung_cboAnordnungsModus_Manuell)
        Me.cboAnordnungsModus.Items.Clear()
        Me.cboAnordnungsModus.Items.AddRange(liAnordnungsModus.ToArray)

        ' All three hanger names are listed at first. liAktiveGehaengeTypen is filled only when
        ' SetGehaengeOptionen runs, which DoPage does before the user can pick a row.
        liAktiveGehaengeTypen_Namen.Add(My.Resources.frmAnkeranordnung_cboGehaengeTyp_SeilKette)
        liAktiveGehaengeTypen_Namen.Add(My.Resources.frmAnkeranordnung_cboGehaengeTyp_Traverse)
        liAktiveGehaengeTypen_Namen.Add(My.Resources.frmAnkeranordnung_cboGehaengeTyp_DoppelTraverse)
        Me.cboGehaengeTyp.Items.Clear()
        Me.cboGehaengeTyp.Items.AddRange(liAktiveGehaengeTypen_Namen.ToArray)

        ' Füllen der Traversenrichtungen-Drop-Down-Liste
        liTraverseRichtung.Add(My.Resources.frmAnkeranordnung_cboTraverseRichtung_X)
        liTraverseRichtung.Add(My.Resources.frmAnkeranordnung_cboTraverseRichtung_Y)
        Me.cboTraverseRichtung.Items.Clear()
        Me.cboTraverseRichtung.Items.AddRange(liTraverseRichtung.ToArray)
        liAusgleichswippe.Add(My.Resources.frmAnkeranordnung_cboAusgleichswippe_Nein)
        liAusgleichswippe.Add(My.Resources.frmAnkeranordnung_cboAusgleichswippe_Ja)
        Me.cboAusgleichswippe.Items.Clear()
        Me.cboAusgleichswippe.Items.AddRange(liAusgleichswippe.ToArray)

        ' Handlers are attached before the count handler is called directly. That call returns at
        ' once if cboAnkerAnzahl has no selection yet.
        AddEventHandlers()
        cboAnkerAnzahl_SelectedIndexChanged(cboAnkerAnzahl, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Returns the anchor counts allowed for the element type, in ascending order. For columns,
    ''' pipes and shafts the list also depends on the arrangement principle. The principle is read
    ''' from the input data rather than passed in, so callers must store a new principle first. An
    ''' element type or principle without a case gives an empty list.
    ''' </summary>
    Private Function CreateAnkerAnzahlItems(elemTyp As cInputData.enElementTyp) As List(Of Integer)
        Dim items_AnkerAnzahl As New List(Of Integer)
        Dim aInputData As cInputData = frmMain.DataBox.LocalPosition.InputData
        Dim AnordnungsPrinzip As cInputData.enAnkerAnordnungsPrinzip = aInputData.AnkerAnordnungsPrinzip
        Select Case elemTyp
            Case cInputData.enElementTyp.Platte_Standard
                items_AnkerAnzahl.Add(3)
                items_AnkerAnzahl.Add(4)
            Case cInputData.enElementTyp.Platte_Pi
                items_AnkerAnzahl.Add(4)
            Case cInputData.enElementTyp.Platte_Kassettendecke
                items_AnkerAnzahl.Add(4)
            Case cInputData.enElementTyp.Wand_Standard
                items_AnkerAnzahl.Add(2)
                items_AnkerAnzahl.Add(4)
            Case cInputData.enElementTyp.Wand_Sandwich
                items_AnkerAnzahl.Add(2)
            Case cInputData.enElementTyp.Balken_Rechteck
                items_AnkerAnzahl.Add(2)
                items_AnkerAnzahl.Add(4)
            Case cInputData.enElementTyp.Balken_Doppel_T_Traeger
                items_AnkerAnzahl.Add(2)
                items_AnkerAnzahl.Add(4)
            Case cInputData.enElementTyp.Balken_Binder
                items_AnkerAnzahl.Add(2)
                items_AnkerAnzahl.Add(4)
            Case cInputData.enElementTyp.Stuetze
                Select Case AnordnungsPrinzip
                    Case cInputData.enAnkerAnordnungsPrinzip.Stuetze_ImKopf
                        items_AnkerAnzahl.Add(1)
                    Case cInputData.enAnkerAnordnungsPrinzip.Stuetze_QuerDurch
                        items_AnkerAnzahl.Add(2)
                End Select
            Case cInputData.enElementTyp.Rohr
                Select Case AnordnungsPrinzip
                    Case cInputData.enAnkerAnordnungsPrinzip.Rohr_ImScheitel
                        items_AnkerAnzahl.Add(1)
                        items_AnkerAnzahl.Add(2)
                    Case cInputData.enAnkerAnordnungsPrinzip.Rohr_ImKaempfer
                        items_AnkerAnzahl.Add(2)
                End Select
            ' Round shafts allow 3 or 4 anchors for every principle. Rectangular shafts allow only
            ' 4 with anchors in the walls, and 3 or 4 with anchors in the base.
            Case cInputData.enElementTyp.SchachtKasten_Rund
                Select Case AnordnungsPrinzip
                    Case cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenStirnseitig
                        items_AnkerAnzahl.Add(3)
                        items_AnkerAnzahl.Add(4)
                    Case cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig
                        items_AnkerAnzahl.Add(3)
                        items_AnkerAnzahl.Add(4)
                    Case cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen
                        items_AnkerAnzahl.Add(3)
                        items_AnkerAnzahl.Add(4)
                    Case cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleAussen
                        items_AnkerAnzahl.Add(3)
                        items_AnkerAnzahl.Add(4)
                End Select
            Case cInputData.enElementTyp.SchachtKasten_Rechteckig
                Select Case AnordnungsPrinzip
                    Case cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenStirnseitig
                        items_AnkerAnzahl.Add(4)
                    Case cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig
                        items_AnkerAnzahl.Add(4)
                    Case cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen
                        items_AnkerAnzahl.Add(3)
                        items_AnkerAnzahl.Add(4)
                    Case cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleAussen
                        items_AnkerAnzahl.Add(3)
                        items_AnkerAnzahl.Add(4)
                End Select
        End Select

        Return items_AnkerAnzahl

    End Function

    ''' <summary>
    '''   Initialisiert die Werte für den Anker(gehänge)anzahl-Comboboxbereich abhängig vom Anordnungsprinzip
    '''   und Elementtyp 
    ''' </summary>
    ''' <param name="elemTyp"></param>
    Public Sub SetAnkerAnzahl(elemTyp As cInputData.enElementTyp)
        Dim liData As cInputData = frmMain.DataBox.LocalPosition.InputData
        Dim AnordnungsPrinzip As cInputData.enAnkerAnordnungsPrinzip = liData.AnkerAnordnungsPrinzip
        Dim items_AnkerAnzahl As List(Of Integer) = CreateAnkerAnzahlItems(elemTyp)
        Dim bMatchAnkerAnzahl As Boolean = False

        Me.cboAnkerAnzahl.Items.Clear()
        For index As Integer = 0 To items_AnkerAnzahl.Count - 1
            Me.cboAnkerAnzahl.Items.Add(items_AnkerAnzahl(index))
            If items_AnkerAnzahl(index) = liData.AnkerAnzahl Then bMatchAnkerAnzahl = True
        Next
        ' If the stored count is not offered, a default is written into the input data. Standard
        ' plates and rectangular shafts with anchors in the base get the second entry (4);
        ' everything else gets the first. Example: a sandwich wall with 4 stored anchors offers
        ' only 2, so the count becomes 2.
        If bMatchAnkerAnzahl = False Then
            Select Case elemTyp
                Case cInputData.enElementTyp.Platte_Standard
                    liData.AnkerAnzahl = CInt(Me.cboAnkerAnzahl.Items.Item(1))
                Case cInputData.enElementTyp.SchachtKasten_Rechteckig
                    Select Case AnordnungsPrinzip
                        Case cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenStirnseitig
                            liData.AnkerAnzahl = CInt(Me.cboAnkerAnzahl.Items.Item(0))
                        Case cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig
                            liData.AnkerAnzahl = CInt(Me.cboAnkerAnzahl.Items.Item(0))
                        Case cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen
                            liData.AnkerAnzahl = CInt(Me.cboAnkerAnzahl.Items.Item(1))
                        Case cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleAussen
                            liData.AnkerAnzahl = CInt(Me.cboAnkerAnzahl.Items.Item(1))
                    End Select

                Case Else
                    liData.AnkerAnzahl = CInt(Me.cboAnkerAnzahl.Items.Item(0))
            End Select

        End If
        ' The handler is detached while selecting, so this selection in code neither stores the
        ' count nor recalculates. Callers that need those effects, like the principle handler,
        ' call cboAnkerAnzahl_SelectedIndexChanged themselves.
        RemoveHandler cboAnkerAnzahl.SelectedIndexChanged, AddressOf Me.cboAnkerAnzahl_SelectedIndexChanged
        Me.cboAnkerAnzahl.SelectedItem = liData.AnkerAnzahl
        AddHandler cboAnkerAnzahl.SelectedIndexChanged, AddressOf Me.cboAnkerAnzahl_SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Rebuilds the hanger type lists and enables or disables the hanger, traverse direction,
    ''' Ausgleichswippe and rope angle controls. The choice depends on anchor count, element type,
    ''' anchor type, principle and symmetry. It also writes to the input data: it may move a rope
    ''' chain to a traverse and force the Ausgleichswippe to No. SetGehaenge is called last for
    ''' every count; counts other than 1 to 4 change nothing else.
    ''' </summary>
    Public Sub SetGehaengeOptionen(inputData As cInputData)
        ' The count is held in an Object, so Select Case compares it late-bound against the
        ' integer cases.
        Dim AnkerAnzahl As Object = inputData.AnkerAnzahl
        Dim elemTyp As cInputData.enElementTyp = inputData.ElementTyp
        Select Case AnkerAnzahl
            Case 1
                ' bei Ankeranzahl 1 Auswahl Seilkette
                Me.cboAnordnungsModus.Enabled = True
                Me.cboGehaengeTyp.Enabled = True

                Me.liAktiveGehaengeTypen_Namen.Clear()
                Me.liAktiveGehaengeTypen.Clear()
                Me.liAktiveGehaengeTypen_Namen.Add(My.Resources.frmAnkeranordnung_cboGehaengeTyp_SeilKette)
                Me.liAktiveGehaengeTypen.Add(cInputData.enGehaengeTyp.SeilKette)
                Me.cboGehaengeTyp.Items.Clear()
                Me.cboGehaengeTyp.Items.AddRange(Me.liAktiveGehaengeTypen_Namen.ToArray)
                Me.cboTraverseRichtung.Items.Clear()
                Me.lblTraverseRichtung.Enabled = False
                Me.cboTraverseRichtung.Enabled = False
                Me.lblAusgleichswippe.Enabled = False
                Me.cboAusgleichswippe.Enabled = False

                ' With a single anchor the angle box is disabled too, and DoPage then shows 0 in
                ' it.
                Me.lblSeilneigungswinkel.Enabled = False
                Me.numSeilneigungswinkel.Enabled = False


            Case 2
                Me.cboAnordnungsModus.Enabled = True

                Me.liAktiveGehaengeTypen_Namen.Clear()
                Me.liAktiveGehaengeTypen.Clear()
                Me.cboGehaengeTyp.Items.Clear()
                Me.cboGehaengeTyp.Enabled = True

                ' For two anchors the offered types depend on the element. A column gets only the
                ' rope chain. A standard wall with one particular anchor type, a sandwich wall
                ' with any of three anchor types, or a pipe with anchors in the Kaempfer gets only
                ' the traverse. Every other case gets the rope chain and the traverse, in that
                ' order.
                If elemTyp = cInputData.enElementTyp.Stuetze Then
                    Me.liAktiveGehaengeTypen_Namen.Add(My.Resources.frmAnkeranordnung_cboGehaengeTyp_SeilKette)
                    Me.liAktiveGehaengeTypen.Add(cInputData.enGehaengeTyp.SeilKette)
                ElseIf elemTyp = cInputData.enElementTyp.Wand_Standard AndAlso _
                        inputData.Ankertyp = cInputData.enAnkertyp.LANLADEX_Aufstellanker_6006_ Then
                    Me.liAktiveGehaengeTypen_Namen.Add(My.Resources.frmAnkeranordnung_cboGehaengeTyp_Traverse)
                    Me.liAktiveGehaengeTypen.Add(cInputData.enGehaengeTyp.Traverse)
                ElseIf elemTyp = cInputData.enElementTyp.Wand_Sandwich AndAlso ( _
                    inputData.Ankertyp = cInputData.enAnkertyp.LANLADEX_Gekropfte_KK_Anker_6002_ Or _
                    inputData.Ankertyp = cInputData.enAnkertyp.Obvotra_Sandwichanker_TPA_FX Or _
                    inputData.Ankertyp = cInputData.enAnkertyp.LANLADEX_Aufstellanker_6006_ _
                    ) Then
                    Me.liAktiveGehaengeTypen_Namen.Add(My.Resources.frmAnkeranordnung_cboGehaengeTyp_Traverse)
                    Me.liAktiveGehaengeTypen.Add(cInputData.enGehaengeTyp.Traverse)
                ElseIf elemTyp = cInputData.enElementTyp.Rohr AndAlso _
                    inputData.AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.Rohr_ImKaempfer Then
                    Me.liAktiveGehaengeTypen_Namen.Add(My.Resources.frmAnkeranordnung_cboGehaengeTyp_Traverse)
                    Me.liAktiveGehaengeTypen.Add(cInputData.enGehaengeTyp.Traverse)
                Else
                    Me.liAktiveGehaengeTypen_Namen.Add(My.Resources.frmAnkeranordnung_cboGehaengeTyp_SeilKette)
                    Me.liAktiveGehaengeTypen_Namen.Add(My.Resources.frmAnkeranordnung_cboGehaengeTyp_Traverse)
                    Me.liAktiveGehaengeTypen.Add(cInputData.enGehaengeTyp.SeilKette)
                    Me.liAktiveGehaengeTypen.Add(cInputData.enGehaengeTyp.Traverse)
                End If
                Me.cboGehaengeTyp.Items.AddRange(Me.liAktiveGehaengeTypen_Namen.ToArray)
                Select Case inputData.GehaengeTyp
                    Case cInputData.enGehaengeTyp.DoppelTraverse
                    Case Else
                        ' kann nicht auftreten
                End Select
                ' The direction list is rebuilt from scratch. Walls, beams and columns offer X
                ' only. A pipe offers X with ImScheitel and Y with ImKaempfer. Plates and shafts
                ' get no entry, so DoPage leaves that box without a selection.
                liTraverseRichtung.Clear()
                Me.cboTraverseRichtung.Items.Clear()
                If inputData.GehaengeTyp = cInputData.enGehaengeTyp.SeilKette Then
                    Me.lblTraverseRichtung.Enabled = False
                    Me.cboTraverseRichtung.Enabled = False
                Else
                    Me.lblTraverseRichtung.Enabled = True
                    Me.cboTraverseRichtung.Enabled = True
                    If inputData.ElementTyp = cInputData.enElementTyp.Wand_Standard Or _
                        inputData.ElementTyp = cInputData.enElementTyp.Wand_Sandwich Or _
                        inputData.ElementTyp = cInputData.enElementTyp.Balken_Rechteck Or _
                        inputData.ElementTyp = cInputData.enElementTyp.Balken_Doppel_T_Traeger Or _
                        inputData.ElementTyp = cInputData.enElementTyp.Balken_Binder Or _
                        inputData.ElementTyp = cInputData.enElementTyp.Stuetze Then
                        liTraverseRichtung.Add(My.Resources.frmAnkeranordnung_cboTraverseRichtung_X)
                        Me.cboTraverseRichtung.Items.AddRange(liTraverseRichtung.ToArray)

                    ElseIf inputData.ElementTyp = cInputData.enElementTyp.Rohr Then
                        If inputData.AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.Rohr_ImScheitel Then
                            liTraverseRichtung.Add(My.Resources.frmAnkeranordnung_cboTraverseRichtung_X)
                            Me.cboTraverseRichtung.Items.AddRange(liTraverseRichtung.ToArray)
                        Else
                            liTraverseRichtung.Add(My.Resources.frmAnkeranordnung_cboTraverseRichtung_Y)
                            Me.cboTraverseRichtung.Items.AddRange(liTraverseRichtung.ToArray)
                        End If
                    End If
                    ' nicht besetzt: Platten, Schächte und Pfähle
                End If
                Me.lblAusgleichswippe.Enabled = False
                Me.cboAusgleichswippe.Enabled = False
                ' The rope angle is editable only for a rope chain on an element other than a
                ' column.
                If inputData.GehaengeTyp = cInputData.enGehaengeTyp.SeilKette Then
                    If inputData.ElementTyp <> cInputData.enElementTyp.Stuetze Then
                        Me.lblSeilneigungswinkel.Enabled = True
                        Me.numSeilneigungswinkel.Enabled = True
                    Else
                        Me.lblSeilneigungswinkel.Enabled = False
                        Me.numSeilneigungswinkel.Enabled = False
                    End If
                Else
                    Me.lblSeilneigungswinkel.Enabled = False
                    Me.numSeilneigungswinkel.Enabled = False
                End If

            ' Three anchors always hang on a rope chain. The traverse direction and the
            ' Ausgleichswippe are off, and the rope angle is on.
            Case 3
                Me.cboAnordnungsModus.Enabled = True
                Me.cboGehaengeTyp.Enabled = True

                Me.liAktiveGehaengeTypen_Namen.Clear()
                Me.liAktiveGehaengeTypen.Clear()
                Me.liAktiveGehaengeTypen_Namen.Add(My.Resources.frmAnkeranordnung_cboGehaengeTyp_SeilKette)
                Me.liAktiveGehaengeTypen.Add(cInputData.enGehaengeTyp.SeilKette)
                Me.cboGehaengeTyp.Items.Clear()
                Me.cboGehaengeTyp.Items.AddRange(Me.liAktiveGehaengeTypen_Namen.ToArray)
                Select Case inputData.GehaengeTyp
                    Case cInputData.enGehaengeTyp.SeilKette
                    Case Else
                End Select

                Me.lblTraverseRichtung.Enabled = False
                Me.cboTraverseRichtung.Enabled = False
                Me.lblAusgleichswippe.Enabled = False
                Me.cboAusgleichswippe.Enabled = False
                Me.lblSeilneigungswinkel.Enabled = True
                Me.numSeilneigungswinkel.Enabled = True

            Case 4

                Me.cboAnordnungsModus.Enabled = True

                Me.liAktiveGehaengeTypen_Namen.Clear()
                Me.liAktiveGehaengeTypen.Clear()
                Me.cboGehaengeTyp.Items.Clear()
                Me.cboGehaengeTyp.Enabled = True

                ' For four anchors, a Kassettendecke with free symmetry gets only the rope chain,
                ' and walls and beams get only the traverse. Shafts with anchors in the walls get
                ' traverse and double traverse. Shafts with anchors in the base and all remaining
                ' element types get all three.
                If elemTyp = cInputData.enElementTyp.Platte_Kassettendecke AndAlso inputData.AnkerSymetrie = cInputData.enAnkerSymetrie.Frei Then
                    Me.liAktiveGehaengeTypen_Namen.Add(My.Resources.frmAnkeranordnung_cboGehaengeTyp_SeilKette)
                    Me.liAktiveGehaengeTypen.Add(cInputData.enGehaengeTyp.SeilKette)
                ElseIf elemTyp = cInputData.enElementTyp.Balken_Rechteck Or _
                    elemTyp = cInputData.enElementTyp.Balken_Doppel_T_Traeger Or _
                    elemTyp = cInputData.enElementTyp.Balken_Binder Or _
                    elemTyp = cInputData.enElementTyp.Wand_Standard Or _
                    elemTyp = cInputData.enElementTyp.Wand_Sandwich Then

                    Me.liAktiveGehaengeTypen_Namen.Add(My.Resources.frmAnkeranordnung_cboGehaengeTyp_Traverse)
                    Me.liAktiveGehaengeTypen.Add(cInputData.enGehaengeTyp.Traverse)
                ElseIf elemTyp = cInputData.enElementTyp.SchachtKasten_Rund Or _
                    elemTyp = cInputData.enElementTyp.SchachtKasten_Rechteckig Then

                    Dim DeckelModus As cInputData.enDeckelModus
                    If elemTyp = cInputData.enElementTyp.SchachtKasten_Rund Then
                        DeckelModus = inputData.Geom_SchachtRund.DeckelModus
                    ElseIf elemTyp = cInputData.enElementTyp.SchachtKasten_Rechteckig Then
                        DeckelModus = inputData.Geom_SchachtRechteckig.DeckelModus
                    End If
                    If inputData.AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenStirnseitig Or _
                        inputData.AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig Then

                        Me.liAktiveGehaengeTypen_Namen.Add(My.Resources.frmAnkeranordnung_cboGehaengeTyp_Traverse)
                        Me.liAktiveGehaengeTypen_Namen.Add(My.Resources.frmAnkeranordnung_cboGehaengeTyp_DoppelTraverse)
                        Me.liAktiveGehaengeTypen.Add(cInputData.enGehaengeTyp.Traverse)
                        Me.liAktiveGehaengeTypen.Add(cInputData.enGehaengeTyp.DoppelTraverse)

                        ' A stored rope chain is moved to the traverse, so the stored type is one
                        ' of the two offered. DoPage maps this two-item list by subtracting one
                        ' from the stored type, which therefore never goes below row 0.
                        If inputData.GehaengeTyp = cInputData.enGehaengeTyp.SeilKette Then
                            inputData.GehaengeTyp = cInputData.enGehaengeTyp.Traverse
                        End If
                    Else
                        Me.liAktiveGehaengeTypen_Namen.Add(My.Resources.frmAnkeranordnung_cboGehaengeTyp_SeilKette)
                        Me.liAktiveGehaengeTypen_Namen.Add(My.Resources.frmAnkeranordnung_cboGehaengeTyp_Traverse)
                        Me.liAktiveGehaengeTypen_Namen.Add(My.Resources.frmAnkeranordnung_cboGehaengeTyp_DoppelTraverse)
                        Me.liAktiveGehaengeTypen.Add(cInputData.enGehaengeTyp.SeilKette)
                        Me.liAktiveGehaengeTypen.Add(cInputData.enGehaengeTyp.Traverse)
                        Me.liAktiveGehaengeTypen.Add(cInputData.enGehaengeTyp.DoppelTraverse)
                    End If
                Else
                    Me.liAktiveGehaengeTypen_Namen.Add(My.Resources.frmAnkeranordnung_cboGehaengeTyp_SeilKette)
                    Me.liAktiveGehaengeTypen_Namen.Add(My.Resources.frmAnkeranordnung_cboGehaengeTyp_Traverse)
                    Me.liAktiveGehaengeTypen_Namen.Add(My.Resources.frmAnkeranordnung_cboGehaengeTyp_DoppelTraverse)
                    Me.liAktiveGehaengeTypen.Add(cInputData.enGehaengeTyp.SeilKette)
                    Me.liAktiveGehaengeTypen.Add(cInputData.enGehaengeTyp.Traverse)
                    Me.liAktiveGehaengeTypen.Add(cInputData.enGehaengeTyp.DoppelTraverse)
                End If
                Me.cboGehaengeTyp.Items.AddRange(Me.liAktiveGehaengeTypen_Namen.ToArray)

                ' Directions for four anchors: walls and beams offer X only. Plates and round
                ' shafts offer both in automatic mode; in manual mode they offer what the symmetry
                ' allows, X for Richtung_X, Y for Richtung_Y, both for Voll and none for Frei.
                liTraverseRichtung.Clear()
                Me.cboTraverseRichtung.Items.Clear()
                If inputData.GehaengeTyp = cInputData.enGehaengeTyp.SeilKette Then
                    Me.lblTraverseRichtung.Enabled = False
                    Me.cboTraverseRichtung.Enabled = False
                Else
                    Me.lblTraverseRichtung.Enabled = True
                    Me.cboTraverseRichtung.Enabled = True
                    If inputData.ElementTyp = cInputData.enElementTyp.Wand_Standard Or _
                        inputData.ElementTyp = cInputData.enElementTyp.Wand_Sandwich Or _
                        inputData.ElementTyp = cInputData.enElementTyp.Balken_Rechteck Or _
                        inputData.ElementTyp = cInputData.enElementTyp.Balken_Doppel_T_Traeger Or _
                        inputData.ElementTyp = cInputData.enElementTyp.Balken_Binder Then
                        liTraverseRichtung.Add(My.Resources.frmAnkeranordnung_cboTraverseRichtung_X)
                        Me.cboTraverseRichtung.Items.AddRange(liTraverseRichtung.ToArray)

                    ElseIf inputData.ElementTyp = cInputData.enElementTyp.Platte_Standard Or _
                        inputData.ElementTyp = cInputData.enElementTyp.Platte_Pi Or _
                        inputData.ElementTyp = cInputData.enElementTyp.Platte_Kassettendecke Or _
                        inputData.ElementTyp = cInputData.enElementTyp.SchachtKasten_Rund Then

                        If inputData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.automatisch Then
                            liTraverseRichtung.Add(My.Resources.frmAnkeranordnung_cboTraverseRichtung_X)
                            liTraverseRichtung.Add(My.Resources.frmAnkeranordnung_cboTraverseRichtung_Y)
                            Me.cboTraverseRichtung.Items.AddRange(liTraverseRichtung.ToArray)
                        Else
                            If inputData.AnkerSymetrie = cInputData.enAnkerSymetrie.Richtung_X Then
                                liTraverseRichtung.Add(My.Resources.frmAnkeranordnung_cboTraverseRichtung_X)
                                Me.cboTraverseRichtung.Items.AddRange(liTraverseRichtung.ToArray)
                            ElseIf inputData.AnkerSymetrie = cInputData.enAnkerSymetrie.Richtung_Y Then
                                liTraverseRichtung.Add(My.Resources.frmAnkeranordnung_cboTraverseRichtung_Y)
                                Me.cboTraverseRichtung.Items.AddRange(liTraverseRichtung.ToArray)
                            ElseIf inputData.AnkerSymetrie = cInputData.enAnkerSymetrie.Voll Then
                                liTraverseRichtung.Add(My.Resources.frmAnkeranordnung_cboTraverseRichtung_X)
                                liTraverseRichtung.Add(My.Resources.frmAnkeranordnung_cboTraverseRichtung_Y)
                                Me.cboTraverseRichtung.Items.AddRange(liTraverseRichtung.ToArray)
                            End If
                        End If
                    ElseIf inputData.ElementTyp = cInputData.enElementTyp.SchachtKasten_Rechteckig Then
                        If inputData.AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenStirnseitig Then
                            ' For a rectangular shaft with a single traverse, the direction is
                            ' read from the first anchor. X is offered if its dX equals half the
                            ' wall thickness (Stirnseitig) or 0 (Wandseitig); otherwise Y is
                            ' offered if dY does. Both are exact Single comparisons: with a wall
                            ' 0.24 thick, dX must be exactly 0.12. Double traverses and anchors in
                            ' the base follow the symmetry, as for plates.
                            If inputData.GehaengeTyp = cInputData.enGehaengeTyp.Traverse Then
                                ' also Ankerabstand ist immer Wandstärke/2 (<- Bug)
                                ' 19.03.2014 fälschlicherweise: Wandstärke
                                If inputData.AnkerLage(0).dX = inputData.Geom_SchachtRechteckig.WandDicke / 2 Then
                                    liTraverseRichtung.Add(My.Resources.frmAnkeranordnung_cboTraverseRichtung_X)
                                    Me.cboTraverseRichtung.Items.AddRange(liTraverseRichtung.ToArray)
                                ElseIf inputData.AnkerLage(0).dY = inputData.Geom_SchachtRechteckig.WandDicke / 2 Then
                                    liTraverseRichtung.Add(My.Resources.frmAnkeranordnung_cboTraverseRichtung_Y)
                                    Me.cboTraverseRichtung.Items.AddRange(liTraverseRichtung.ToArray)

                                End If
                            ElseIf inputData.GehaengeTyp = cInputData.enGehaengeTyp.DoppelTraverse Then
                                If inputData.AnkerSymetrie = cInputData.enAnkerSymetrie.Richtung_X Then
                                    liTraverseRichtung.Add(My.Resources.frmAnkeranordnung_cboTraverseRichtung_X)
                                    Me.cboTraverseRichtung.Items.AddRange(liTraverseRichtung.ToArray)
                                ElseIf inputData.AnkerSymetrie = cInputData.enAnkerSymetrie.Richtung_Y Then
                                    liTraverseRichtung.Add(My.Resources.frmAnkeranordnung_cboTraverseRichtung_Y)
                                    Me.cboTraverseRichtung.Items.AddRange(liTraverseRichtung.ToArray)
                                ElseIf inputData.AnkerSymetrie = cInputData.enAnkerSymetrie.Voll Then
                                    liTraverseRichtung.Add(My.Resources.frmAnkeranordnung_cboTraverseRichtung_X)
                                    liTraverseRichtung.Add(My.Resources.frmAnkeranordnung_cboTraverseRichtung_Y)
                                    Me.cboTraverseRichtung.Items.AddRange(liTraverseRichtung.ToArray)
                                End If
                            End If
                        ElseIf inputData.AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig Then
                            If inputData.GehaengeTyp = cInputData.enGehaengeTyp.Traverse Then
                                ' also Ankerabstand ist immer 0 bei Wandseitigkeit (?)
                                If inputData.AnkerLage(0).dX = 0 Then
                                    liTraverseRichtung.Add(My.Resources.frmAnkeranordnung_cboTraverseRichtung_X)
                                    Me.cboTraverseRichtung.Items.AddRange(liTraverseRichtung.ToArray)
                                ElseIf inputData.AnkerLage(0).dY = 0 Then
                                    liTraverseRichtung.Add(My.Resources.frmAnkeranordnung_cboTraverseRichtung_Y)
                                    Me.cboTraverseRichtung.Items.AddRange(liTraverseRichtung.ToArray)

                                End If
                            ElseIf inputData.GehaengeTyp = cInputData.enGehaengeTyp.DoppelTraverse Then
                                If inputData.AnkerSymetrie = cInputData.enAnkerSymetrie.Richtung_X Then
                                    liTraverseRichtung.Add(My.Resources.frmAnkeranordnung_cboTraverseRichtung_X)
                                    Me.cboTraverseRichtung.Items.AddRange(liTraverseRichtung.ToArray)
                                ElseIf inputData.AnkerSymetrie = cInputData.enAnkerSymetrie.Richtung_Y Then
                                    liTraverseRichtung.Add(My.Resources.frmAnkeranordnung_cboTraverseRichtung_Y)
                                    Me.cboTraverseRichtung.Items.AddRange(liTraverseRichtung.ToArray)
                                ElseIf inputData.AnkerSymetrie = cInputData.enAnkerSymetrie.Voll Then
                                    liTraverseRichtung.Add(My.Resources.frmAnkeranordnung_cboTraverseRichtung_X)
                                    liTraverseRichtung.Add(My.Resources.frmAnkeranordnung_cboTraverseRichtung_Y)
                                    Me.cboTraverseRichtung.Items.AddRange(liTraverseRichtung.ToArray)
                                End If
                            End If
                        Else
                            If inputData.AnkerSymetrie = cInputData.enAnkerSymetrie.Richtung_X Then
                                liTraverseRichtung.Add(My.Resources.frmAnkeranordnung_cboTraverseRichtung_X)
                                Me.cboTraverseRichtung.Items.AddRange(liTraverseRichtung.ToArray)
                            ElseIf inputData.AnkerSymetrie = cInputData.enAnkerSymetrie.Richtung_Y Then
                                liTraverseRichtung.Add(My.Resources.frmAnkeranordnung_cboTraverseRichtung_Y)
                                Me.cboTraverseRichtung.Items.AddRange(liTraverseRichtung.ToArray)
                            ElseIf inputData.AnkerSymetrie = cInputData.enAnkerSymetrie.Voll Then
                                liTraverseRichtung.Add(My.Resources.frmAnkeranordnung_cboTraverseRichtung_X)
                                liTraverseRichtung.Add(My.Resources.frmAnkeranordnung_cboTraverseRichtung_Y)
                                Me.cboTraverseRichtung.Items.AddRange(liTraverseRichtung.ToArray)
                            End If
                        End If
                    End If
                End If
                ' The Ausgleichswippe is available only with a rope chain. For traverse types it
                ' is set to No in the input data, not just disabled.
                If inputData.GehaengeTyp = cInputData.enGehaengeTyp.SeilKette Then
                    Me.lblAusgleichswippe.Enabled = True
                    Me.cboAusgleichswippe.Enabled = True
                Else
                    Me.lblAusgleichswippe.Enabled = False
                    Me.cboAusgleichswippe.Enabled = False
                    inputData.AusgleichsWippe = cInputData.enYesNo.No
                End If
                ' The rope angle is available unless a double traverse is chosen.
                If inputData.GehaengeTyp <> cInputData.enGehaengeTyp.DoppelTraverse Then
                    Me.lblSeilneigungswinkel.Enabled = True
                    Me.numSeilneigungswinkel.Enabled = True
                Else
                    Me.lblSeilneigungswinkel.Enabled = False
                    Me.numSeilneigungswinkel.Enabled = False
                End If
            Case Else
        End Select
        ' Runs after the lists and the stored hanger type have been settled for the count.
        inputData.SetGehaenge()
    End Sub

    ''' <summary>
    ''' Maps the row to a principle for columns, pipes and shafts, using the same list order DoPage
    ''' filled the box with. For shafts the lid mode decides which list applies. Other element types
    ''' keep their principle.
    ''' </summary>
    Private Sub cboAnordnungsPrinzip_SelectedIndexChanged(sender As System.Object, e As System.EventArgs)
        With frmMain.DataBox.LocalPosition.InputData
            Select Case .ElementTyp
                Case cInputData.enElementTyp.Stuetze
                    Select Case cboAnordnungsPrinzip.SelectedIndex
                        Case 0
                            .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.Stuetze_QuerDurch
                        Case 1
                            .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.Stuetze_ImKopf
                    End Select
                Case cInputData.enElementTyp.Rohr
                    Select Case cboAnordnungsPrinzip.SelectedIndex
                        Case 0
                            .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.Rohr_ImScheitel
                        Case 1
                            .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.Rohr_ImKaempfer
                    End Select
                Case cInputData.enElementTyp.SchachtKasten_Rund

                    If .Geom_SchachtRund.DeckelModus = cInputData.enDeckelModus.Unten Then
                        Select Case cboAnordnungsPrinzip.SelectedIndex
                            Case 0
                                .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenStirnseitig
                            Case 1
                                .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig
                            Case 2
                                .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen
                        End Select
                    ElseIf .Geom_SchachtRund.DeckelModus = cInputData.enDeckelModus.Oben Then
                        Select Case cboAnordnungsPrinzip.SelectedIndex
                            Case 0
                                .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig
                            Case 1
                                .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleAussen
                        End Select
                    Else
                        Select Case cboAnordnungsPrinzip.SelectedIndex
                            Case 0
                                .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenStirnseitig
                            Case 1
                                .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig
                        End Select
                    End If
                Case cInputData.enElementTyp.SchachtKasten_Rechteckig

                    If .Geom_SchachtRechteckig.DeckelModus = cInputData.enDeckelModus.Unten Then
                        Select Case cboAnordnungsPrinzip.SelectedIndex
                            Case 0
                                .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenStirnseitig
                            Case 1
                                .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig
                            Case 2
                                .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen
                        End Select
                    ElseIf .Geom_SchachtRechteckig.DeckelModus = cInputData.enDeckelModus.Oben Then
                        Select Case cboAnordnungsPrinzip.SelectedIndex
                            Case 0
                                .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig
                            Case 1
                                .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleAussen
                        End Select
                    Else
                        Select Case cboAnordnungsPrinzip.SelectedIndex
                            Case 0
                                .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenStirnseitig
                            Case 1
                                .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig
                        End Select
                    End If
            End Select


            ' The order matters. SetAnkerAnzahl first makes the stored count one the new principle
            ' allows. The count handler then places anchors, recalculates and rebuilds the page.
            ' Only after that are the active concrete classes and Matausführungen re-read and
            ' UpdateCurrentAnchorType raised.
            SetAnkerAnzahl(.ElementTyp)
            Me.cboAnkerAnzahl_SelectedIndexChanged(Me.cboAnkerAnzahl, EventArgs.Empty)
            'Verfahrensbeschreibung: Anpassung der Betonklassen und Matausführungen an aktuelle Tragstruktur/Belastung!!!
            .AktiveBetonklassen = .Get_Betonklassen()
            .AktiveMatAusfuehrungen = .Get_MatAusfuehrungen()
            RaiseEvent UpdateCurrentAnchorType()
        End With

    End Sub

    ''' <summary>
    ''' Not on the enum flips every bit of its integer value, so each click alternates between the
    ''' stored value and its complement. The button image shows horizontal for the horizontal member
    ''' and vertical for anything else. Neither a recalculation nor DoPage follows.
    ''' </summary>
    Private Sub btnAnordnung_HorVer_Click(sender As System.Object, e As System.EventArgs) Handles btnAnordnungsRichtung.Click
        With frmMain.DataBox.LocalPosition.InputData
            .AnkerAnordnungsRichtung = CType(Not .AnkerAnordnungsRichtung, cInputData.enAnkerAnordnungsRichtung)
            If .AnkerAnordnungsRichtung = cInputData.enAnkerAnordnungsRichtung.horizontal Then
                btnAnordnungsRichtung.Image = My.Resources.Anordnung_Horizontal
            Else
                btnAnordnungsRichtung.Image = My.Resources.Anordnung_Vertikal
            End If
        End With

    End Sub

    ''' <summary>
    ''' Asks before overwriting, with No as the default button. On Yes the anchors are placed
    ''' automatically for the current position and recalculated, previews and results are
    ''' invalidated, and the page is rebuilt. The mode stays manual, so the positions remain
    ''' editable.
    ''' </summary>
    Private Sub btnAutoAnordnung_Click(sender As System.Object, e As System.EventArgs) Handles btnAutoAnordnung.Click

        Dim msg As String = My.Resources.frmAnkeranordnung_Message_AnordnungZuruecksetzen_Line1
        If MessageBox.Show(msg, "TPA 3", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
            With frmMain.DataBox.LocalPosition.InputData

                ' Ankeranordnung an aktuelle Schwerpunktslage anpassen
                With frmMain.DataBox.Calculation
                    .CalculateAnchorPositions_AutoMode(frmMain.DataBox.LocalPosition)
                    .Calculate(frmMain.DataBox.LocalPosition)
                End With

                RaiseEvent InvalidatePreview()
                RaiseEvent InvalidateResults()
                DoPage()

            End With
        End If

    End Sub

    ''' <summary>
    ''' Entering a row makes it the selected anchor. The early exit avoids repainting the top
    ''' preview when the row has not changed. DoPage detaches this handler while
    ''' SetupDataGrid_AnkerLage selects a row, so rebuilding does not raise the event.
    ''' </summary>
    Private Sub dgvAnkerLage_RowEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        With frmMain.DataBox.LocalPosition.InputData.AnkerLage
            If .SelectedIndex = e.RowIndex Then Exit Sub
            .SelectedIndex = e.RowIndex
            RaiseEvent InvalidatePreview_TOP()
        End With
    End Sub

    ''' <summary>
    ''' After an edit in manual mode, the dX, dY and dZ cells of every row are reread from the bound
    ''' anchors, not only the edited cell. No recalculation or preview event follows.
    ''' </summary>
    Private Sub dgvAnkerLage_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        ' aktuell angeklickte editierte Ankergrid-Zeile
        With frmMain.DataBox.LocalPosition.InputData
            ' nur bei manueller Anordnung
            If .AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.manuell Then
                For r As Integer = 0 To dgvAnkerLage.RowCount - 1
                    ' DGV updaten
                    dgvAnkerLage.UpdateCellValue(dgvAnkerLage.Columns.IndexOf(dgvAnkerLage.Columns("dX")), r)
                    dgvAnkerLage.UpdateCellValue(dgvAnkerLage.Columns.IndexOf(dgvAnkerLage.Columns("dY")), r)
                    dgvAnkerLage.UpdateCellValue(dgvAnkerLage.Columns.IndexOf(dgvAnkerLage.Columns("dZ")), r)
                Next
            End If
        End With

    End Sub

    Private Sub chkAnkerSymmetrisch_Click(sender As System.Object, e As System.EventArgs) Handles chkAnkerSymmetrisch.Click

    End Sub
    ''' <summary>
    ''' Sets full symmetry provisionally and keeps it only if the current anchors are already
    ''' symmetric, within 0.01, about the centre of gravity in Results. Otherwise the previous
    ''' symmetry is restored. DoPage then checks the radio of whatever symmetry is stored, so a
    ''' rejected click visibly snaps back.
    ''' </summary>
    Private Sub radAnkerSymetrie_Voll_Click(sender As System.Object, e As System.EventArgs) Handles radAnkerSymetrie_Voll.Click
        ' Symmetrisch in x-und y- Richtung, also die Anker dürfen auch andere Koordinatenpositionen aufweisen.
        ' Dann auch bei der Symmertie hier auf Richtung_Voll setzen (und Koord unverändert übernehmen)

        With frmMain.DataBox.LocalPosition.InputData
            ' alten Wert merken
            Dim alteSymetrie As cInputData.enAnkerSymetrie = .AnkerSymetrie
            ' neuen Wert setzen
            .AnkerSymetrie = cInputData.enAnkerSymetrie.Voll

            .AnkerLage(.AnkerLage.SelectedIndex).dX = .AnkerLage(.AnkerLage.SelectedIndex).dX
            .AnkerLage(.AnkerLage.SelectedIndex).dY = .AnkerLage(.AnkerLage.SelectedIndex).dY

            If .ElementTyp = cInputData.enElementTyp.Platte_Standard Or _
                      .ElementTyp = cInputData.enElementTyp.Platte_Pi Or _
                      .ElementTyp = cInputData.enElementTyp.Platte_Kassettendecke Or _
                      .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rechteckig Or _
                      .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rund Then
                ' Prüfen ob Verschiebung Anker-Bauteilrand möglich
                ' Datenrückführung, wenn nicht möglich
                Dim blnSuccess As Boolean = False
                ' Plates and shafts need a rectangular grid: anchors 0 and 2 share x, 1 and 3
                ' share x, 0 and 1 share y, and 2 and 3 share y. Both x columns and both y rows
                ' must then be equally far from the centre of gravity.
                If .AnkerLage(0).dX = .AnkerLage(2).dX AndAlso _
                   .AnkerLage(1).dX = .AnkerLage(3).dX AndAlso _
                   .AnkerLage(0).dY = .AnkerLage(1).dY AndAlso _
                   .AnkerLage(2).dY = .AnkerLage(3).dY Then
                    ' Inside this With the leading dot binds to Results (.Schwerpunkt); the
                    ' anchors are read from InputData.
                    With frmMain.DataBox.LocalPosition.Results
                        Dim adXrel(1) As Single
                        Dim adYrel(1) As Single
                        Dim dTolerance = 0.01F
                        adXrel(0) = Math.Abs(frmMain.DataBox.LocalPosition.InputData.AnkerLage(0).dX - .Schwerpunkt.X)
                        adXrel(1) = Math.Abs(frmMain.DataBox.LocalPosition.InputData.AnkerLage(1).dX - .Schwerpunkt.X)
                        adYrel(0) = Math.Abs(frmMain.DataBox.LocalPosition.InputData.AnkerLage(0).dY - .Schwerpunkt.Y)
                        adYrel(1) = Math.Abs(frmMain.DataBox.LocalPosition.InputData.AnkerLage(2).dY - .Schwerpunkt.Y)
                        ' Example: a centre at x 3.0 with anchors at x 1.0 and 5.0 gives distances
                        ' 2.0 and 2.0, which passes. With 5.2 instead, the distances are 2.0 and
                        ' 2.2, differ by 0.2 and fail.
                        If Math.Abs(adXrel(0) - adXrel(1)) < dTolerance AndAlso _
                            Math.Abs(adYrel(0) - adYrel(1)) < dTolerance Then
                            blnSuccess = True
                        End If
                    End With
                End If
                If blnSuccess = False Then
                    ' alten Wert zurücksetzen
                    .AnkerSymetrie = alteSymetrie
                End If
            ElseIf .ElementTyp = cInputData.enElementTyp.Wand_Standard Or _
                        .ElementTyp = cInputData.enElementTyp.Wand_Sandwich Or _
                        .ElementTyp = cInputData.enElementTyp.Balken_Rechteck Or _
                        .ElementTyp = cInputData.enElementTyp.Balken_Doppel_T_Traeger Or _
                        .ElementTyp = cInputData.enElementTyp.Balken_Binder Or _
                        .ElementTyp = cInputData.enElementTyp.Rohr Then

                ' Prüfen ob Verschiebung Anker-Bauteilrand möglich
                ' Datenrückführung, wenn nicht möglich
                Dim blnSuccess As Boolean = False
                ' Walls, beams and pipes check only x. Two anchors pass if the centre lies midway
                ' between them. Four anchors pass if the outer pair (0, 3) and the inner pair (1,
                ' 2) are each mirrored about it, with anchors 0 and 1 taken on the left and 2 and
                ' 3 on the right. Any other count fails.
                Select Case .AnkerAnzahl
                    Case 2
                        Dim adX(1) As Single
                        Dim dSP_X As Single = frmMain.DataBox.LocalPosition.Results.Schwerpunkt.X
                        adX(0) = dSP_X - .AnkerLage(0).dX
                        adX(1) = .AnkerLage(1).dX - dSP_X
                        ' Example: a centre at 4.0 with anchors at 1.5 and 6.5 gives 2.5 on each
                        ' side and a difference of 0, so full symmetry is kept.
                        Dim dDelta As Single = Math.Abs(adX(0) - adX(1))
                        If dDelta < 0.01 Then blnSuccess = True
                    Case 4
                        Dim adX(3) As Single
                        Dim adXrel(1) As Single
                        Dim dSP_X As Single = frmMain.DataBox.LocalPosition.Results.Schwerpunkt.X
                        adX(0) = dSP_X - .AnkerLage(0).dX
                        adX(1) = dSP_X - .AnkerLage(1).dX
                        adX(2) = .AnkerLage(2).dX - dSP_X
                        adX(3) = .AnkerLage(3).dX - dSP_X

                        adXrel(0) = Math.Abs(adX(0) - adX(3))
                        adXrel(1) = Math.Abs(adX(1) - adX(2))
                        If adXrel(0) < 0.01 AndAlso adXrel(1) < 0.01 Then blnSuccess = True
                End Select
                If blnSuccess = False Then
                    ' alten Wert zurücksetzen
                    .AnkerSymetrie = alteSymetrie
                End If
            Else

            End If

        End With
        ' Element types in neither branch, such as columns, keep full symmetry without a check.
        ' The rebuild then shows the resulting state.
        Me.DoPage()
    End Sub

    ''' <summary>
    ''' Switching straight from Y to X needs confirmation, with Yes as the default. Yes places the
    ''' anchors automatically again, recalculates, repaints the top preview and stores X; No keeps
    ''' Y. From any other symmetry, X is stored at once without moving anchors.
    ''' </summary>
    Private Sub radAnkerSymetrie_X_Click(sender As System.Object, e As System.EventArgs) Handles radAnkerSymetrie_X.Click
        ' Symmetrisch in x-Richtung.
        ' Dann auch bei der Symmertie hier auf Richtung_X setzen (und Koord-y unverändert übernehmen und bei Klick einer anderen Richtung "Dialog: Symmetrie zurücksetzen?" aufrufen)
        With frmMain.DataBox.LocalPosition.InputData
            ' alten Wert merken
            Dim alteSymetrie As cInputData.enAnkerSymetrie = .AnkerSymetrie
            ' alte bzw. neue Wert analysieren
            If alteSymetrie = cInputData.enAnkerSymetrie.Richtung_Y Then
                Dim msg As String = ""
                msg &= My.Resources.frmAnkeranordnung_Message_VollSymetrieZuruecksetzen_Line1 & Chr(13) & Chr(10)
                msg &= My.Resources.frmAnkeranordnung_Message_VollSymetrieZuruecksetzen_Line2
                If MessageBox.Show(msg, "TPA 3", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.Yes Then
                    With frmMain.DataBox.LocalPosition.InputData
                        With frmMain.DataBox.Calculation
                            .CalculateAnchorPositions_AutoMode(frmMain.DataBox.LocalPosition)
                            .Calculate(frmMain.DataBox.LocalPosition)
                        End With
                        RaiseEvent InvalidatePreview_TOP()

                    End With
                    .AnkerSymetrie = cInputData.enAnkerSymetrie.Richtung_X
                End If
            Else
                .AnkerSymetrie = cInputData.enAnkerSymetrie.Richtung_X
            End If

        End With
        Me.DoPage()
    End Sub

    ''' <summary>
    ''' Mirror of radAnkerSymetrie_X_Click with X and Y swapped: only a switch from Richtung_X asks
    ''' and replaces the positions.
    ''' </summary>
    Private Sub radAnkerSymetrie_Y_Click(sender As System.Object, e As System.EventArgs) Handles radAnkerSymetrie_Y.Click
        ' Symmetrisch in y-Richtung.
        ' Dann auch bei der Symmertie hier auf Richtung_Y setzen (und Koord-x unverändert übernehmen und bei Klick einer anderen Richtung "Dialog: Symmetrie zurücksetzen?" aufrufen)
        With frmMain.DataBox.LocalPosition.InputData
            ' alten Wert merken
            Dim alteSymetrie As cInputData.enAnkerSymetrie = .AnkerSymetrie
            ' alte bzw. neue Wert analysieren
            If alteSymetrie = cInputData.enAnkerSymetrie.Richtung_X Then
                Dim msg As String = ""
                msg &= My.Resources.frmAnkeranordnung_Message_VollSymetrieZuruecksetzen_Line1 & Chr(13) & Chr(10)
                msg &= My.Resources.frmAnkeranordnung_Message_VollSymetrieZuruecksetzen_Line2
                If MessageBox.Show(msg, "TPA 3", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.Yes Then
                    With frmMain.DataBox.LocalPosition.InputData
                        With frmMain.DataBox.Calculation
                            .CalculateAnchorPositions_AutoMode(frmMain.DataBox.LocalPosition)
                            .Calculate(frmMain.DataBox.LocalPosition)
                        End With
                        RaiseEvent InvalidatePreview_TOP()
                    End With
                    .AnkerSymetrie = cInputData.enAnkerSymetrie.Richtung_Y
                End If
            Else
                .AnkerSymetrie = cInputData.enAnkerSymetrie.Richtung_Y
            End If

        End With
        Me.DoPage()
    End Sub

    ''' <summary>
    ''' Stores free symmetry without a check and without DoPage, so the other controls keep their
    ''' current state until the next rebuild.
    ''' </summary>
    Private Sub radAnkerSymetrie_Frei_Click(sender As System.Object, e As System.EventArgs) Handles radAnkerSymetrie_Frei.Click
        ' Frei in x und y Richtung.
        With frmMain.DataBox.LocalPosition.InputData
            .AnkerSymetrie = cInputData.enAnkerSymetrie.Frei
        End With
    End Sub

    ''' <summary>
    ''' Rebuilds the whole page from the input data in a fixed order: principle, count, mode,
    ''' symmetry radios, hanger options, traverse direction, Ausgleichswippe, rope angle, and the
    ''' grid last. Where a stored choice no longer fits, it also writes to the input data, for
    ''' example forcing automatic mode or a symmetry.
    ''' </summary>
    Public Sub DoPage()
        ' Handlers are detached for the whole rebuild, so setting SelectedIndex or Value below
        ' does not write back into the input data. They are reattached at the end.
        RemoveEventHandlers()
        ' Automatische Anordnung bei verändertem Anordnungsprinzip soll vorerst wieder
        ' so bleiben.
        ' Aus diesem Grund diese Sub bitte an den
        ' Programmanfang setzen
        With frmMain.DataBox.LocalPosition.InputData

            ' BeginUpdate and EndUpdate suppress redraws while the box is cleared and refilled.
            Me.cboAnordnungsPrinzip.BeginUpdate()

            Me.cboAnordnungsPrinzip.Items.Clear()
            ' index stays 0 when the stored principle is not in the chosen list, so the first
            ' entry is shown.
            Dim index As Integer = 0
            Select Case .ElementTyp
                Case cInputData.enElementTyp.Stuetze
                    Me.cboAnordnungsPrinzip.Items.AddRange(liAnordnungsPrinzip_Stuetze.ToArray)
                    If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.Stuetze_QuerDurch Then
                        index = 0
                    ElseIf .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.Stuetze_ImKopf Then
                        index = 1
                    End If
                Case cInputData.enElementTyp.Rohr
                    Me.cboAnordnungsPrinzip.Items.AddRange(liAnordnungsPrinzip_Rohr.ToArray)
                    If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.Rohr_ImScheitel Then
                        index = 0
                    ElseIf .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.Rohr_ImKaempfer Then
                        index = 1
                    End If

                Case cInputData.enElementTyp.SchachtKasten_Rund

                    If .Geom_SchachtRund.DeckelModus = cInputData.enDeckelModus.Unten Then

                        Me.cboAnordnungsPrinzip.Items.AddRange(liAnordnungsPrinzip_Schacht_DeckelUnten.ToArray)
                        If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenStirnseitig Then
                            index = 0
                        ElseIf .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig Then
                            index = 1
                        ElseIf .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
                            index = 2
                        End If
                    ElseIf .Geom_SchachtRund.DeckelModus = cInputData.enDeckelModus.Oben Then
                        Me.cboAnordnungsPrinzip.Items.AddRange(liAnordnungsPrinzip_Schacht_DeckelOben.ToArray)
                        If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig Then
                            index = 0
                        ElseIf .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleAussen Then
                            index = 1
                        End If
                    Else
                        Me.cboAnordnungsPrinzip.Items.AddRange(liAnordnungsPrinzip_Schacht_KeinDeckel.ToArray)
                        If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenStirnseitig Then
                            index = 0
                        ElseIf .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig Then
                            index = 1
                        End If
                    End If

                Case cInputData.enElementTyp.SchachtKasten_Rechteckig

                    If .Geom_SchachtRechteckig.DeckelModus = cInputData.enDeckelModus.Unten Then

                        Me.cboAnordnungsPrinzip.Items.AddRange(liAnordnungsPrinzip_Schacht_DeckelUnten.ToArray)
                        If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenStirnseitig Then
                            index = 0
                        ElseIf .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig Then
                            index = 1
                        ElseIf .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
                            index = 2
                        End If
                    ElseIf .Geom_SchachtRechteckig.DeckelModus = cInputData.enDeckelModus.Oben Then
                        Me.cboAnordnungsPrinzip.Items.AddRange(liAnordnungsPrinzip_Schacht_DeckelOben.ToArray)
                        If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig Then
                            index = 0
                        ElseIf .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleAussen Then
                            index = 1
                        End If
                    Else
                        Me.cboAnordnungsPrinzip.Items.AddRange(liAnordnungsPrinzip_Schacht_KeinDeckel.ToArray)
                        If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenStirnseitig Then
                            index = 0
                        ElseIf .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig Then
                            index = 1
                        End If
                    End If
                Case Else
                    Me.cboAnordnungsPrinzip.Items.AddRange(liAnordnungsPrinzip_Platte.ToArray)
                    index = 0
            End Select

            ' The row is set only while the box is enabled; a disabled box has no selection after
            ' the Clear above.
            If Me.cboAnordnungsPrinzip.Enabled Then
                Me.cboAnordnungsPrinzip.SelectedIndex = index
            End If

            Me.cboAnordnungsPrinzip.EndUpdate()

            ' The count box is refilled as in SetAnkerAnzahl, but the stored count is not
            ' corrected here. If that count is not among the items, the box shows no selection.
            Dim items_AnkerAnzahl As List(Of Integer) = CreateAnkerAnzahlItems(.ElementTyp)

            Me.cboAnkerAnzahl.Items.Clear()
            For index = 0 To items_AnkerAnzahl.Count - 1
                Me.cboAnkerAnzahl.Items.Add(items_AnkerAnzahl(index))
            Next

            ' For a column with QuerDurch placement and one particular anchor type, the label
            ' names fastening points instead of the anchor count.
            If .ElementTyp = cInputData.enElementTyp.Stuetze AndAlso .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.Stuetze_QuerDurch AndAlso .Ankertyp = cInputData.enAnkertyp.Obvotra_Doppelkopfanker_TPA_FD Then
                Me.lblAnkeranzahl.Text = My.Resources.frmAnkeranordnung_lblBefestigungspunkte & ":"
            Else
                Me.lblAnkeranzahl.Text = My.Resources.frmAnkeranordnung_lblAnkeranzahl & ":"
            End If

            Me.cboAnkerAnzahl.SelectedItem = .AnkerAnzahl

            ' ComboBox: Anordnungsmodus
            liAnordnungsModus.Clear()
            ' A pipe with anchors in the Kaempfer, or with ImScheitel and one anchor, offers only
            ' automatic mode and has its mode forced to automatic, so the row selected below is 0.
            If .ElementTyp = cInputData.enElementTyp.Rohr Then
                If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.Rohr_ImKaempfer Then
                    liAnordnungsModus.Add(My.Resources.frmAnkeranordnung_cboAnordnungsModus_Automatisch)
                    If Not .AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.automatisch Then .AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.automatisch
                ElseIf .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.Rohr_ImScheitel AndAlso _
                    .AnkerAnzahl = 1 Then
                    liAnordnungsModus.Add(My.Resources.frmAnkeranordnung_cboAnordnungsModus_Automatisch)
                    If Not .AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.automatisch Then .AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.automatisch
                Else
                    liAnordnungsModus.Add(My.Resources.frmAnkeranordnung_cboAnordnungsModus_Automatisch)
                    liAnordnungsModus.Add(My.Resources.frmAnkeranordnung_cboAnordnungsModus_Manuell)
                End If
            Else
                liAnordnungsModus.Add(My.Resources.frmAnkeranordnung_cboAnordnungsModus_Automatisch)
                liAnordnungsModus.Add(My.Resources.frmAnkeranordnung_cboAnordnungsModus_Manuell)
            End If
            Me.cboAnordnungsModus.Items.Clear()
            Me.cboAnordnungsModus.Items.AddRange(liAnordnungsModus.ToArray)
            ' The mode's numeric value is the row: 0 is automatic and 1 manual, matching the entry
            ' order above.
            Me.cboAnordnungsModus.SelectedIndex = CInt(.AnkerAnordnungsModus)

            ' Steuerelementschaltflächen deaktivieren, wenn automatische Anordnung eingestellt ist
            For Each rad As RadioButton In panAnkerSymetrie.Controls
                ' Every symmetry radio starts disabled. In automatic mode they stay that way; in
                ' manual mode only those allowed for the element type and count are enabled.
                rad.Enabled = False
            Next
            If .AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.automatisch Then
                btnAutoAnordnung.Enabled = False


            Else
                btnAutoAnordnung.Enabled = True

                ' AnkerSymmetrieanordnung der Anker updaten
                .UpdateAnkerSymetrie()

                ' neue Symmetrie und Wert checken
                Dim local As cResults = frmMain.DataBox.LocalPosition.Results
                Select Case .ElementTyp
                    Case cInputData.enElementTyp.Platte_Standard
                        ' A standard plate with 3 anchors allows only free symmetry; with 4 it
                        ' allows every symmetry except free.
                        If .AnkerAnzahl = 3 Then
                            radAnkerSymetrie_Frei.Enabled = True
                        ElseIf .AnkerAnzahl = 4 Then
                            ' mindestens 4 Anker
                            For Each rad As RadioButton In panAnkerSymetrie.Controls
                                If rad IsNot radAnkerSymetrie_Frei Then rad.Enabled = True
                            Next
                        End If
                    Case cInputData.enElementTyp.Platte_Pi
                        If .AnkerAnzahl = 4 Then
                            ' Example: a width of 2.4 puts the middle at 1.2. A centre of gravity
                            ' at y 1.205 is 0.005 off, so Voll and X are offered, and the symmetry
                            ' becomes Voll unless it already is Voll or X. If the centre is
                            ' farther off, only Y is offered and stored.
                            Dim imitte As Single = Math.Abs(((.Geom_PlattePi.BauteilBreite / 2.0F)) - local.Schwerpunkt.Y)
                            If imitte < 0.01 Then
                                radAnkerSymetrie_Voll.Enabled = True
                                radAnkerSymetrie_X.Enabled = True
                                If .AnkerSymetrie <> cInputData.enAnkerSymetrie.Voll And Not .AnkerSymetrie = cInputData.enAnkerSymetrie.Richtung_X Then .AnkerSymetrie = cInputData.enAnkerSymetrie.Voll
                            Else
                                radAnkerSymetrie_Y.Enabled = True
                                .AnkerSymetrie = cInputData.enAnkerSymetrie.Richtung_Y
                            End If
                        End If
                    Case cInputData.enElementTyp.Platte_Kassettendecke
                        If .AnkerAnzahl = 4 Then
                            ' If centred in both directions, Voll, X and Y are enabled and Frei
                            ' turns into Voll. If centred only along the length, Y is enabled;
                            ' only across the width, X; neither, Frei. Each of these three cases
                            ' also stores that symmetry.
                            Dim ix As Single = Math.Abs(((.Geom_PlatteKasettendecke.BauteilLaenge / 2.0F)) - local.Schwerpunkt.X)
                            Dim iy As Single = Math.Abs(((.Geom_PlatteKasettendecke.BauteilBreite / 2.0F)) - local.Schwerpunkt.Y)
                            If ix < 0.01 AndAlso iy < 0.01 Then
                                radAnkerSymetrie_Voll.Enabled = True
                                radAnkerSymetrie_X.Enabled = True
                                radAnkerSymetrie_Y.Enabled = True

                                If .AnkerSymetrie = cInputData.enAnkerSymetrie.Frei Then .AnkerSymetrie = cInputData.enAnkerSymetrie.Voll
                            Else
                                If ix < 0.01 Then
                                    radAnkerSymetrie_Y.Enabled = True
                                    .AnkerSymetrie = cInputData.enAnkerSymetrie.Richtung_Y
                                ElseIf iy < 0.01 Then
                                    radAnkerSymetrie_X.Enabled = True
                                    .AnkerSymetrie = cInputData.enAnkerSymetrie.Richtung_X
                                Else
                                    radAnkerSymetrie_Frei.Enabled = True
                                    .AnkerSymetrie = cInputData.enAnkerSymetrie.Frei
                                End If
                            End If
                        End If
                    Case cInputData.enElementTyp.Wand_Standard
                        ' Hier erfolgte bisher die Prüfung auf x-oder y- symmetrie. Diese Prüfung
                        ' fehlt ebenso bei den folgenden Elementtypen!

                        'Hier ist die Prüfung auf Symmetrie entbehrlich, weil lediglich Wand rechteckig Diese Anordnung zulässt. Wand Sandwich wird als Gesamtheit betrachtet, deshalb auch stets symmetrische Anordnung der Anker in x-und y-Richtung.
                        If .AnkerAnzahl = 2 Or .AnkerAnzahl = 4 Then
                            radAnkerSymetrie_Voll.Enabled = True
                            radAnkerSymetrie_Frei.Enabled = True
                        End If
                    Case cInputData.enElementTyp.Wand_Sandwich
                        If .AnkerAnzahl = 2 Then
                            radAnkerSymetrie_Voll.Enabled = True
                            radAnkerSymetrie_Frei.Enabled = True
                        End If
                    Case cInputData.enElementTyp.Balken_Rechteck, cInputData.enElementTyp.Balken_Doppel_T_Traeger, cInputData.enElementTyp.Balken_Binder
                        'Hier ist die Prüfung auf Symmetrie entbehrlich, weil lediglich Wandrechteck Diese Anordnung symmetrisch zulässt.
                        If .AnkerAnzahl = 2 Or .AnkerAnzahl = 4 Then
                            radAnkerSymetrie_Voll.Enabled = True
                            radAnkerSymetrie_Frei.Enabled = True
                        End If
                    Case cInputData.enElementTyp.Stuetze
                        If .AnkerAnzahl = 1 Then
                        ElseIf .AnkerAnzahl = 2 Then
                        End If
                    Case cInputData.enElementTyp.Rohr
                        Select Case .AnkerAnordnungsPrinzip
                            Case cInputData.enAnkerAnordnungsPrinzip.Rohr_ImKaempfer
                            Case cInputData.enAnkerAnordnungsPrinzip.Rohr_ImScheitel
                                ' Pipes offer Voll and Frei only with ImScheitel and two anchors.
                                ' Columns and the other pipe layouts keep every radio disabled.
                                If .AnkerAnzahl = 1 Then
                                ElseIf .AnkerAnzahl = 2 Then
                                    radAnkerSymetrie_Voll.Enabled = True
                                    radAnkerSymetrie_Frei.Enabled = True
                                End If
                        End Select
                    Case cInputData.enElementTyp.SchachtKasten_Rechteckig
                        'Bei symmetrischer Anordnung Punkt-Symmetrischer Mittelpunkt als SP herbeiführen.

                        Dim dX As Single = Math.Abs(((.Geom_SchachtRechteckig.BauteilLaenge / 2.0F)) - local.Schwerpunkt.X)
                        Dim dY As Single = Math.Abs(((.Geom_SchachtRechteckig.BauteilBreite / 2.0F)) - local.Schwerpunkt.Y)
                        Select Case .AnkerAnordnungsPrinzip
                            Case cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenStirnseitig, cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig
                                If dX < 0.01 AndAlso dY < 0.01 Then
                                    For Each rad As RadioButton In panAnkerSymetrie.Controls
                                        If .GehaengeTyp = cInputData.enGehaengeTyp.Traverse Then
                                            If rad Is radAnkerSymetrie_Voll Then
                                                rad.Enabled = True
                                            End If
                                        Else
                                            If rad IsNot radAnkerSymetrie_Frei Then rad.Enabled = True
                                        End If
                                    Next

                                End If
                            Case cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen, cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleAussen
                                If .AnkerAnzahl = 3 Then
                                    radAnkerSymetrie_Frei.Enabled = True
                                ElseIf .AnkerAnzahl = 4 Then
                                    For Each rad As RadioButton In panAnkerSymetrie.Controls
                                        If rad IsNot radAnkerSymetrie_Frei Then rad.Enabled = True
                                    Next
                                End If
                            Case Else
                        End Select
                    Case cInputData.enElementTyp.SchachtKasten_Rund
                        ' The middle of a round shaft is taken as half the outer diameter on both
                        ' axes. With anchors in the walls and a centred centre of gravity, 3
                        ' anchors allow Frei and 4 allow Voll.
                        Dim dX As Single = Math.Abs(((.Geom_SchachtRund.DurchmesserAussen / 2.0F)) - local.Schwerpunkt.X)
                        Dim dY As Single = Math.Abs(((.Geom_SchachtRund.DurchmesserAussen / 2.0F)) - local.Schwerpunkt.Y)
                        Select Case .AnkerAnordnungsPrinzip
                            Case cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenStirnseitig, cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig
                                If dX < 0.01 AndAlso dY < 0.01 Then
                                    If .AnkerAnzahl = 3 Then
                                        radAnkerSymetrie_Frei.Enabled = True
                                    ElseIf .AnkerAnzahl = 4 Then
                                        radAnkerSymetrie_Voll.Enabled = True
                                    End If
                                End If
                            Case cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen, cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleAussen
                                If .AnkerAnzahl = 3 Then
                                    radAnkerSymetrie_Frei.Enabled = True
                                ElseIf .AnkerAnzahl = 4 Then
                                    For Each rad As RadioButton In panAnkerSymetrie.Controls
                                        If rad IsNot radAnkerSymetrie_Frei Then rad.Enabled = True
                                    Next
                                End If
                        End Select

                End Select  'bei elementtyp
            End If

            ' Alle Radios wieder löschen
            For Each rad As RadioButton In panAnkerSymetrie.Controls
                ' All radios are cleared, and then only the one for the stored symmetry is
                ' checked, and only if it is enabled. For example, a stored Richtung_X with the X
                ' radio disabled leaves none checked.
                rad.Checked = False
            Next
            ' Aktive Symmetrie-Schaltfläche checken
            If .AnkerSymetrie = cInputData.enAnkerSymetrie.Voll Then
                If radAnkerSymetrie_Voll.Enabled Then radAnkerSymetrie_Voll.Checked = True
            ElseIf .AnkerSymetrie = cInputData.enAnkerSymetrie.Richtung_X Then
                If radAnkerSymetrie_X.Enabled Then radAnkerSymetrie_X.Checked = True
            ElseIf .AnkerSymetrie = cInputData.enAnkerSymetrie.Richtung_Y Then
                If radAnkerSymetrie_Y.Enabled Then radAnkerSymetrie_Y.Checked = True
            Else
                If radAnkerSymetrie_Frei.Enabled Then radAnkerSymetrie_Frei.Checked = True
            End If

            ' Runs after the symmetry is settled, because the four-anchor hanger and direction
            ' lists depend on AnkerSymetrie and on the mode set above.
            SetGehaengeOptionen(frmMain.DataBox.LocalPosition.InputData)

            ' One name selects row 0. With two names starting with the rope chain, the stored
            ' type's value is the row, so a traverse lands on row 1. With traverse and double
            ' traverse, one is subtracted, putting the double traverse on row 1. With three names
            ' the value is the row. This holds only while the enum counts SeilKette, Traverse and
            ' DoppelTraverse in that list order.
            If Me.cboGehaengeTyp.Items.Count = 1 Then
                Me.cboGehaengeTyp.SelectedIndex = 0
            ElseIf Me.cboGehaengeTyp.Items.Count = 2 Then
                If Me.liAktiveGehaengeTypen(0) = cInputData.enGehaengeTyp.SeilKette Then
                    Me.cboGehaengeTyp.SelectedIndex = CInt(.GehaengeTyp)
                Else
                    Me.cboGehaengeTyp.SelectedIndex = .GehaengeTyp - 1
                End If
            ElseIf Me.cboGehaengeTyp.Items.Count = 3 Then
                Me.cboGehaengeTyp.SelectedIndex = CInt(.GehaengeTyp)
            Else
                Me.cboGehaengeTyp.SelectedIndex = -1
            End If

            If .GehaengeTyp = cInputData.enGehaengeTyp.Traverse Or _
                .GehaengeTyp = cInputData.enGehaengeTyp.DoppelTraverse Then
                ' With one direction it is selected. With two, the stored TraverseRichtung is the
                ' row, X first. With no entries, or with a rope chain, the box has no selection.
                If Me.cboTraverseRichtung.Items.Count = 1 Then
                    Me.cboTraverseRichtung.SelectedIndex = 0
                ElseIf Me.cboTraverseRichtung.Items.Count = 2 Then
                    Me.cboTraverseRichtung.SelectedIndex = CInt(.TraverseRichtung)
                Else
                    Me.cboTraverseRichtung.SelectedIndex = -1
                End If
            Else
                Me.cboTraverseRichtung.SelectedIndex = -1
            End If

            ' The row is the numeric value of AusgleichsWippe, in the Nein/Ja order filled in the
            ' constructor.
            Me.cboAusgleichswippe.SelectedIndex = CInt(.AusgleichsWippe)

            ' A disabled angle box shows 0. The stored angle is untouched because its handler is
            ' detached here.
            If Me.numSeilneigungswinkel.Enabled Then
                Me.numSeilneigungswinkel.Value = CDec(.Seilneigungswinkel)
            Else
                Me.numSeilneigungswinkel.Value = CDec(0.0F)
            End If


            ' The grid comes last because its column layout and Enabled state depend on the count,
            ' principle and mode settled above.
            SetupDataGrid_AnkerLage()

        End With

        ' Reattached only after every selection made in code above. From here on, user changes
        ' write to the input data again.
        AddEventHandlers()
    End Sub

#End Region

End Class
