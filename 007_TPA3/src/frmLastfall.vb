' Edits the load-case settings of the current position: whether the Werk and Baustelle groups are
' active, their concrete class, their Stossfaktor and the Schalungshaftung choice. All of these
' are read from and written to frmMain.DataBox.LocalPosition.InputData. DoPage is the single
' refresh path: it detaches the control handlers, rebuilds the controls from InputData, raises
' LastfallChanged and reattaches the handlers. Each handler writes the changed control back into
' InputData, applies the rules between the two groups and then calls DoPage, so the controls show
' the stored state. Stossfaktor values reach the controls through
' StossfaktorempfehlungSicherZuweisen, and the recommendation dialog returns its value through
' AdoptValue to the group whose button opened it.
Option Explicit On
Partial Public Class frmLastfall


#Region "Declarations"

    Private liLastfall As New List(Of String)
    ''' <summary>
    ''' Holds the seven built-in Schalungshaftung texts from the resources. New copies them into
    ''' cboSchalungshaftung, and the user-items handler treats these seven entries as fixed
    ''' (iUserStartIndex = 7).
    ''' </summary>
    Private liSchalungshaftung As New List(Of String)


    Private iCurrIndex_cboLastfall As Integer = -1
    Private iCurrIndex_cboBetonfestigkeit As Integer = -1
    Private iCurrIndex_cboSchalungshaftung As Integer = -1
    Private snCurrValue_Stossfaktor As Single = 1.0

    ''' <summary>
    ''' Set by btnStossfaktorEmpfehlungen_Click just before the recommendation dialog opens.
    ''' AdoptValue compares its Name to choose which NumericUpDown receives the adopted value.
    ''' </summary>
    Private AktivStossfaktorButton As Button = btnStossfaktorEmpfWerk
    ''' <summary>
    ''' Das Empfehlungs-Fenster für den Stossfaktor
    ''' </summary>
    ''' <remarks></remarks>
    Private WithEvents wEmpfehlungen As New dlgStossfaktorEmpfehlungen

    'Der Seitenfaktor als PointF, um die Controls an die Form anzupassen
    Public sff As New PointF(1.0, 1.0)
    'Boolean ob das Rohrlayout aktiv ist...
    Public RohrLayoutActive As Boolean = False

    'Hilfsvariable damit die Nachricht aktualisierung Stossfaktor nur einmal angezeigt wird
    Private messageAlreadyShown As Boolean = False

#End Region

#Region "Bilderzuweisung"


    ''' <summary>
    ''' Returns a new ImageList with Plus at index 0 and Minus at index 1. Images in an ImageList
    ''' are addressed by position, so the Add order matters.
    ''' </summary>
    Private Function BuildImageListFromResources_ImageList1() As ImageList

        Dim imageList1 = New ImageList

        With imageList1.Images
            .Add(My.Resources.Resources.Plus)
            .Add(My.Resources.Resources.Minus)
        End With

        Return imageList1

    End Function

    ''' <summary>
    ''' Same pattern with four images, at indices 0 to 3 in the order Plus2, Minus2, Extend,
    ''' Collapse.
    ''' </summary>
    Private Function BuildImageListFromResources_ImageList2() As ImageList

        Dim imageList2 = New ImageList

        With imageList2.Images
            .Add(My.Resources.Resources.Plus2)
            .Add(My.Resources.Resources.Minus2)
            .Add(My.Resources.Resources.Extend)
            .Add(My.Resources.Resources.Collapse)
        End With

        Return imageList2

    End Function
#End Region


#Region "Eventdeklarationen"
    ''' <summary>
    ''' Raised at the end of every DoPage, while the form's own control handlers are still detached.
    ''' </summary>
    Public Event LastfallChanged()
#End Region

#Region "Dialog-Events"
    ''' <summary>
    ''' The control handlers are attached at this point. If the assigned value differs from the
    ''' current one, ValueChanged fires, and numStossfaktor_ValueChanged stores the value in
    ''' InputData and refreshes the page.
    ''' </summary>
    Private Sub dlgEmpfehlungen_AdoptValue(ByVal value As Single) Handles wEmpfehlungen.AdoptValue
        Dim zValue As Single

        zValue = value
        Select Case AktivStossfaktorButton.Name

            Case btnStossfaktorEmpfWerk.Name
                StossfaktorempfehlungSicherZuweisen(numStossfaktorWerk, zValue)

            Case btnStossfaktorEmpfBaustelle.Name
                StossfaktorempfehlungSicherZuweisen(numStossfaktorBaustelle, zValue)

        End Select
    End Sub
#End Region

#Region "Control-Events"
    ''' <summary>
    ''' The first refresh happens on Load. The handlers attached in New are detached again at the
    ''' start of DoPage.
    ''' </summary>
    Private Sub frmLastfall_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DoPage()
    End Sub

    ''' <summary>
    ''' Rebuilds every control from InputData. The handlers must be detached first, because setting
    ''' SelectedItem, SelectedIndex and Value below raises change events, and those handlers call
    ''' DoPage again.
    ''' </summary>
    Public Sub DoPage()
        Dim bSaveEnable As Boolean


        RemoveEventHandlers()

        With frmMain.DataBox.LocalPosition.InputData

            'Aktive Betonklassen laden
            cboBeton_Werk.BeginUpdate()
            cboBeton_Baustelle.BeginUpdate()
            ' The lists are cleared each time because DoPage runs after every edit. Both lists get
            ' the same entries, built from AktiveBetonklassen.
            cboBeton_Werk.Items.Clear()
            cboBeton_Baustelle.Items.Clear()
            For i As Integer = 0 To .AktiveBetonklassen.GetLength(0) - 1
                ' Item text is the class number plus " N/mm²", e.g. 35 gives "35 N/mm²". The
                ' SelectedItem assignments below and the parse in
                ' cboBetonfestigkeit_SelectedValueChanged depend on this exact format.
                cboBeton_Werk.Items.Add(.AktiveBetonklassen(i).ToString & " N/mm²")
                cboBeton_Baustelle.Items.Add(.AktiveBetonklassen(i).ToString & " N/mm²")
            Next i


            'Werk
            chkWerk.Checked = .LastfallGruppe_Werk

            ' Selected by matching the same text built above.
            cboBeton_Werk.SelectedItem = .Betonklasse_Werk.ToString & " N/mm²"
            Select Case .ElementTyp
                ' For Rohr, Wand_Standard and Wand_Sandwich the combo is pinned to index 0,
                ' whatever is stored. For other types the stored enum value is used directly as
                ' the list index, the reverse of the Enum.Parse in
                ' cboSchalungshaftung_SelectedIndexChanged.
                Case cInputData.enElementTyp.Rohr, _
                     cInputData.enElementTyp.Wand_Standard, _
                     cInputData.enElementTyp.Wand_Sandwich
                    'Sandwichelement + WS: Standardwert 1kN, Einstellung nicht möglich 
                    cboSchalungshaftung.SelectedIndex = 0
                Case Else
                    cboSchalungshaftung.SelectedIndex = .Schalungshaftung
            End Select
            ' The label repeats the plant concrete class selected above.
            lblBeton_WerkTransport_Value.Text = cboBeton_Werk.SelectedItem.ToString

            ' Goes through the range-adjusting assignment, so a stored value outside the control's
            ' Minimum or Maximum is handled there instead of being assigned directly.
            StossfaktorempfehlungSicherZuweisen(numStossfaktorWerk, .Stossfaktor_Werk)

            ' bSaveEnable is reused: here the Werk flag enables the Werk controls, and later the
            ' Baustelle flag enables the Baustelle controls.
            bSaveEnable = .LastfallGruppe_Werk
            cboBeton_Werk.Enabled = bSaveEnable
            cboSchalungshaftung.Enabled = bSaveEnable
            lblBeton_WerkTransport_Value.Enabled = bSaveEnable

            ' The value label follows the enabled state with its background colour: Window when
            ' enabled, Control when disabled.
            If bSaveEnable Then
                lblBeton_WerkTransport_Value.BackColor = System.Drawing.SystemColors.Window
            Else
                lblBeton_WerkTransport_Value.BackColor = System.Drawing.SystemColors.Control
            End If

            numStossfaktorWerk.Enabled = bSaveEnable
            btnStossfaktorEmpfWerk.Enabled = bSaveEnable

            lblAufhebenAusSchalung.Enabled = bSaveEnable
            lblBetonWerkSchalung.Enabled = bSaveEnable
            lblSchalungshaftung.Enabled = bSaveEnable
            lblTransportImFertigteilwerk.Enabled = bSaveEnable
            lblBetonWerkTransport.Enabled = bSaveEnable
            lblStossfaktorWerkTransport.Enabled = bSaveEnable


            'Baustelle
            chkBaustelle.Checked = .LastfallGruppe_Baustelle

            ' The Baustelle block mirrors the Werk block, without Schalungshaftung.
            cboBeton_Baustelle.SelectedItem = .Betonklasse_Baustelle.ToString & " N/mm²"
            StossfaktorempfehlungSicherZuweisen(numStossfaktorBaustelle, .Stossfaktor_Baustelle)

            bSaveEnable = .LastfallGruppe_Baustelle
            cboBeton_Baustelle.Enabled = bSaveEnable
            numStossfaktorBaustelle.Enabled = bSaveEnable
            btnStossfaktorEmpfBaustelle.Enabled = bSaveEnable

            lblTransportMontageAufBaustelle.Enabled = bSaveEnable
            lblBetonBaustelleTransport.Enabled = bSaveEnable
            lblStossfaktorBaustelleTransport.Enabled = bSaveEnable

            cboBeton_Werk.EndUpdate()
            cboBeton_Baustelle.EndUpdate()

        End With

        ' Raised before AddEventHandlers, so a listener that changes these controls does not
        ' re-enter this form's handlers.
        RaiseEvent LastfallChanged()
        AddEventHandlers()

    End Sub

    ''' <summary>
    ''' Attaches one handler per control event. DoPage always calls RemoveEventHandlers before this,
    ''' so each event keeps at most one subscription.
    ''' </summary>
    Private Sub AddEventHandlers()
        AddHandler chkWerk.Click, AddressOf chkLastfallGruppe_Click
        AddHandler chkBaustelle.Click, AddressOf chkLastfallGruppe_Click

        AddHandler cboBeton_Werk.SelectedValueChanged, AddressOf cboBetonfestigkeit_SelectedValueChanged
        AddHandler cboBeton_Baustelle.SelectedValueChanged, AddressOf cboBetonfestigkeit_SelectedValueChanged

        AddHandler numStossfaktorWerk.ValueChanged, AddressOf numStossfaktor_ValueChanged
        AddHandler numStossfaktorBaustelle.ValueChanged, AddressOf numStossfaktor_ValueChanged

        AddHandler cboSchalungshaftung.SelectedIndexChanged, AddressOf cboSchalungshaftung_SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Removing a handler that is not attached does nothing, so this can run at the start of every
    ''' DoPage.
    ''' </summary>
    Private Sub RemoveEventHandlers()
        RemoveHandler chkWerk.Click, AddressOf chkLastfallGruppe_Click
        RemoveHandler chkBaustelle.Click, AddressOf chkLastfallGruppe_Click

        RemoveHandler cboBeton_Werk.SelectedValueChanged, AddressOf cboBetonfestigkeit_SelectedValueChanged
        RemoveHandler cboBeton_Baustelle.SelectedValueChanged, AddressOf cboBetonfestigkeit_SelectedValueChanged

        RemoveHandler numStossfaktorWerk.ValueChanged, AddressOf numStossfaktor_ValueChanged
        RemoveHandler numStossfaktorBaustelle.ValueChanged, AddressOf numStossfaktor_ValueChanged

        RemoveHandler cboSchalungshaftung.SelectedIndexChanged, AddressOf cboSchalungshaftung_SelectedIndexChanged

    End Sub
    ''' <summary>
    ''' Lets the user edit the Schalungshaftung entries that follow the seven built-in ones. The
    ''' dialog shows each entry as text plus description. The combo stores it as "text -
    ''' description", or as the bare text when the description is empty.
    ''' </summary>
    Private Sub btnListViewUserItems_Betonfestigkeit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUserItems_Schalungshaftung.Click
        Dim wUserItems As New dlgUserItems
        Dim iDelimPos As Integer
        Dim iCurSelIndex, iUserStartIndex, iLastItemCount As Integer
        Dim zValue As String
        Dim item As ListViewItem

        Select Case CType(sender, Button).Name
            Case btnUserItems_Schalungshaftung.Name
                wUserItems.DataType = dlgUserItems.enDataType.Schalungshaftung
                ' Index 7 is the first user entry, right after the seven built-in texts added in
                ' New.
                iUserStartIndex = 7
                ' Remembered so the selection can be restored after the list is rebuilt.
                iCurSelIndex = cboSchalungshaftung.SelectedIndex

                If cboSchalungshaftung.Items.Count > iUserStartIndex Then
                    For i As Integer = iUserStartIndex To cboSchalungshaftung.Items.Count - 1
                        item = New ListViewItem
                        zValue = cboSchalungshaftung.Items(i)
                        ' Splits at the first dash and drops the character before it and the one
                        ' after it, matching the " - " separator written below. For "5 kN - Holz"
                        ' the dash is at 5, giving the text "5 kN" and the description "Holz".
                        iDelimPos = zValue.IndexOf("-")
                        If iDelimPos = -1 Then
                            item.Text = zValue
                            item.SubItems.Add("")
                        Else
                            item.Text = zValue.Substring(0, iDelimPos - 1)
                            item.SubItems.Add(zValue.Substring(iDelimPos + 2))
                        End If
                        wUserItems.lvUserItems.Items.Add(item)
                    Next i
                End If


                ' Only OK changes the list; any other result leaves the combo as it was.
                If wUserItems.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    If cboSchalungshaftung.Items.Count > iUserStartIndex Then
                        iLastItemCount = cboSchalungshaftung.Items.Count - 1
                        ' Removes from the end until only the seven built-in items remain, so
                        ' those are never touched.
                        Do While cboSchalungshaftung.Items.Count > iUserStartIndex
                            cboSchalungshaftung.Items.RemoveAt(iLastItemCount)
                            iLastItemCount -= 1
                        Loop
                    End If

                    For Each item In wUserItems.lvUserItems.Items
                        ' An empty description stores the bare text, which matches the no-dash
                        ' case in the split above.
                        If item.SubItems(1).Text = "" Then
                            cboSchalungshaftung.Items.Add(item.Text)
                        Else
                            cboSchalungshaftung.Items.Add(item.Text & " - " & item.SubItems(1).Text)
                        End If
                    Next item

                    ' Restores the old selection, clamped to the new last index. For example,
                    ' index 9 with a rebuilt list of 8 items selects index 7. If the index
                    ' changes, SelectedIndexChanged stores the choice in InputData.
                    If iCurSelIndex > cboSchalungshaftung.Items.Count - 1 Then
                        cboSchalungshaftung.SelectedIndex = cboSchalungshaftung.Items.Count - 1
                    Else
                        cboSchalungshaftung.SelectedIndex = iCurSelIndex
                    End If
                End If
        End Select
    End Sub


    ''' <summary>
    ''' Records which group's button was pressed, then opens the shared recommendation dialog
    ''' modally. The result comes back through AdoptValue.
    ''' </summary>
    Private Sub btnStossfaktorEmpfehlungen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStossfaktorEmpfWerk.Click, btnStossfaktorEmpfBaustelle.Click
        Dim Button As Button
        Button = DirectCast(sender, Button)

        Select Case Button.Name
            Case btnStossfaktorEmpfWerk.Name
                AktivStossfaktorButton = btnStossfaktorEmpfWerk
            Case btnStossfaktorEmpfBaustelle.Name
                AktivStossfaktorButton = btnStossfaktorEmpfBaustelle
        End Select

        wEmpfehlungen.ShowDialog()
    End Sub

    ''' <summary>
    ''' Stores the chosen concrete class for Werk or Baustelle and keeps Betonklasse_Werk no higher
    ''' than Betonklasse_Baustelle. It then refreshes so both combos show the corrected values.
    ''' </summary>
    Private Sub cboBetonfestigkeit_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim rb As ComboBox

        rb = DirectCast(sender, ComboBox)
        With frmMain.DataBox.LocalPosition.InputData
            Select Case rb.Name
                Case cboBeton_Werk.Name
                    ' Reads the first two characters of the item text, so "35 N/mm²" gives 35.
                    .Betonklasse_Werk = Convert.ToInt32(rb.SelectedItem.ToString.Substring(0, 2))

                    ' Raising the Werk class above Baustelle pulls Baustelle up with it: Werk 45
                    ' with Baustelle 35 sets both to 45.
                    If .Betonklasse_Werk > .Betonklasse_Baustelle Then
                        .Betonklasse_Baustelle = .Betonklasse_Werk
                    End If

                Case cboBeton_Baustelle.Name
                    .Betonklasse_Baustelle = Convert.ToInt32(rb.SelectedItem.ToString.Substring(0, 2))

                    ' When Werk is inactive, a lower Baustelle class drags Werk down. When Werk is
                    ' active, the Baustelle choice is pushed back up to the Werk class, e.g. Werk
                    ' 40 and a chosen 30 restores Baustelle to 40.
                    If Not .LastfallGruppe_Werk Then
                        'Die Betonklasse im Fertigteilwerk muss der Betonklasse auf der Baustelle entsprechen
                        If .Betonklasse_Werk > .Betonklasse_Baustelle Then
                            .Betonklasse_Werk = .Betonklasse_Baustelle
                        End If
                    Else
                        If .Betonklasse_Werk > .Betonklasse_Baustelle Then
                            .Betonklasse_Baustelle = .Betonklasse_Werk
                        End If
                    End If
            End Select
        End With

        DoPage()
    End Sub


    ''' <summary>
    ''' Stores the edited Stossfaktor as a Single for the control that raised the event. DoPage then
    ''' writes it back through StossfaktorempfehlungSicherZuweisen.
    ''' </summary>
    Private Sub numStossfaktor_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim rb As NumericUpDown

        rb = DirectCast(sender, NumericUpDown)
        With frmMain.DataBox.LocalPosition.InputData
            Select Case rb.Name
                Case numStossfaktorWerk.Name
                    .Stossfaktor_Werk = Convert.ToSingle(rb.Value)

                Case numStossfaktorBaustelle.Name
                    .Stossfaktor_Baustelle = Convert.ToSingle(rb.Value)
            End Select
        End With

        DoPage()
    End Sub

    ''' <summary>
    ''' Stores the Schalungshaftung choice as an enum value equal to the list index.
    ''' </summary>
    Private Sub cboSchalungshaftung_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim cb As ComboBox


        cb = DirectCast(sender, ComboBox)
        With frmMain.DataBox.LocalPosition.InputData

            Select Case .ElementTyp
                ' These three element types always store Keine, and DoPage then puts the combo
                ' back to index 0, so a user selection does not stick.
                Case cInputData.enElementTyp.Rohr, _
                     cInputData.enElementTyp.Wand_Standard, _
                     cInputData.enElementTyp.Wand_Sandwich
                    'Sandwichelement + WS: Standardwert 1kN, Einstellung nicht möglich 
                    .Schalungshaftung = cInputData.enSchalungshaftung.Keine
                Case Else
                    ' Enum.Parse accepts a numeric string and returns that value even when no
                    ' named member has it, so user entries from index 7 on are stored as their
                    ' index.
                    .Schalungshaftung = [Enum].Parse(GetType(cInputData.enSchalungshaftung), CStr(cb.SelectedIndex))
            End Select

        End With

        DoPage()
    End Sub

#End Region


    ''' <summary>
    ''' Builds the controls and derives sff from the designed size; a 540-pixel-wide form gives
    ''' sff.X = 2.0 against the 270 reference. It then fills the fixed Schalungshaftung list and
    ''' attaches the handlers.
    ''' </summary>
    Public Sub New()
        Me.InitializeComponent()

        sff.X = Me.Width / 270.0
        sff.Y = Me.Height / 450.0

        liSchalungshaftung.Add(My.Resources.Resources.frmLastfall_cboSchalungshaftung_1kN)
        liSchalungshaftung.Add(My.Resources.Resources.frmLastfall_cboSchalungshaftung_2kN)
        liSchalungshaftung.Add(My.Resources.Resources.frmLastfall_cboSchalungshaftung_3kN)
        liSchalungshaftung.Add(My.Resources.Resources.frmLastfall_cboSchalungshaftung_Faktor2)
        liSchalungshaftung.Add(My.Resources.Resources.frmLastfall_cboSchalungshaftung_Faktor3)
        liSchalungshaftung.Add(My.Resources.Resources.frmLastfall_cboSchalungshaftung_Faktor4)
        liSchalungshaftung.Add(My.Resources.Resources.frmLastfall_cboSchalungshaftung_KeineHaftung)

        cboSchalungshaftung.Items.Clear()
        ' These seven items are the fixed part of the list that the user-items handler keeps.
        cboSchalungshaftung.Items.AddRange(liSchalungshaftung.ToArray)
        AddEventHandlers()
    End Sub

    ''' <summary>
    ''' Draws a one-pixel frame around the label. Subtracting one from the width and height keeps
    ''' the right and bottom edges inside the drawable area.
    ''' </summary>
    Private Sub lblBetonWerkTransportValue_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles lblBeton_WerkTransport_Value.Paint
        Dim g As Graphics = e.Graphics
        Dim myPen As New Pen(SystemColors.ActiveBorder)

        g.DrawRectangle(myPen, 0.0F, 0.0F, CSng(Me.lblBeton_WerkTransport_Value.Width - 1), CSng(Me.lblBeton_WerkTransport_Value.Height - 1))
    End Sub

    ''' <summary>
    ''' Toggles a Lastfall group while keeping at least one of Werk and Baustelle active.
    ''' </summary>
    Private Sub chkLastfallGruppe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim rb As CheckBox

        rb = DirectCast(sender, CheckBox)
        With frmMain.DataBox.LocalPosition.InputData

            Select Case rb.Name
                Case chkWerk.Name
                    ' The other group is active, so this one may be switched. Checked is set from
                    ' the stored flag rather than left to the control's own toggle.
                    If .LastfallGruppe_Baustelle Then
                        'Werk kann nur aktiv sein, wenn Baustelle aktive ist
                        .LastfallGruppe_Werk = Not .LastfallGruppe_Werk
                        If .LastfallGruppe_Werk Then
                            chkWerk.Checked = True
                        Else
                            chkWerk.Checked = False
                        End If
                    Else
                        ' This is the only active group, so the box is forced back to checked. The
                        ' method returns without a refresh because nothing was stored.
                        chkWerk.Checked = True
                        Exit Sub
                    End If
                Case chkBaustelle.Name
                    ' Same rule for Baustelle: with both groups active, a click turns Baustelle
                    ' off; with Werk already off, the click is undone.
                    If .LastfallGruppe_Werk Then
                        'Baustelle kann nur aktiv sein, wenn Werk aktive ist
                        .LastfallGruppe_Baustelle = Not .LastfallGruppe_Baustelle
                        If .LastfallGruppe_Baustelle Then
                            chkBaustelle.Checked = True
                        Else
                            chkBaustelle.Checked = False
                        End If
                    Else
                        chkBaustelle.Checked = True
                        Exit Sub
                    End If
            End Select
        End With

        DoPage()
    End Sub

    ''' <summary>
    ''' Aktualisiert den Stossfaktornumericupdown. Ist der Wert in der Empfehlung kleiner 1.1 
    ''' oder kleiner als der Mindestwert des Stossfaktors, dann wird die Mindestempfehlung angepasst.
    ''' </summary>
    ''' <param name="numUpDown"></param>
    ''' <param name="value"></param>
    ''' <remarks></remarks>
    Private Sub StossfaktorempfehlungSicherZuweisen(ByRef numUpDown As NumericUpDown, ByVal value As Single)
        ' Values under 1.1 are raised to 1.1, and Minimum is set to 1.1 as well, even if it was
        ' higher before. Decimal(11, 0, 0, False, 1) is 11 with scale 1, i.e. 1.1.
        If value < 1.1F Then
            numUpDown.Minimum = New Decimal(11, 0, 0, False, 1)
            numUpDown.Value = New Decimal(11, 0, 0, False, 1)

        ElseIf value < Convert.ToSingle(numUpDown.Minimum) Then
            ' A value of at least 1.1 but below the current Minimum lowers Minimum to that value.
            ' For example, Minimum 1.5 and value 1.3 gives Minimum 1.3. The notice below is shown
            ' only once per form instance.
            numUpDown.Minimum = New Decimal(value)
            numUpDown.Value = New Decimal(value)

            If Not messageAlreadyShown Then
                MessageBox.Show(My.Resources.Resources.frmLastfall_StossfaktorAnpassungNachricht1 & Environment.NewLine & My.Resources.Resources.frmLastfall_StossfaktorAnpassungNachricht2, "TPA", MessageBoxButtons.OK, MessageBoxIcon.Information)
                messageAlreadyShown = True
            End If

        ElseIf value > Convert.ToSingle(numUpDown.Maximum) Then
            ' Above Maximum the range is widened rather than the value clamped, e.g. Maximum 3 and
            ' value 4 gives Maximum 4.
            numUpDown.Maximum = New Decimal(value)
            numUpDown.Value = New Decimal(value)
        Else
            numUpDown.Value = New Decimal(value)
        End If
    End Sub
End Class
