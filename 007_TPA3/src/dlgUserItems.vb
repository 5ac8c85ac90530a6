' A dialog edits a list of user entries, each a number with a description, for one of three data
' types. Setting DataType relabels the form and fixes how many decimals numWert shows. Each item's
' text is built from numWert, the unit label and, for Schalungshaftung, a "Faktor " prefix.
' Selecting an item parses that text back into numWert. Edits in either input box write straight
' into the selected item. Both inputs are disabled while the list is empty.
#Region "Option"
#End Region
Public Class dlgUserItems
    Enum enDataType
        Betonfestigkeit
        Stossfaktor
        Schalungshaftung
    End Enum
    ''' <summary>
    ''' The setter does not run for this default, so the labels keep their designer text until
    ''' DataType is assigned.
    ''' </summary>
    Private _DataType As enDataType = enDataType.Betonfestigkeit

    Property DataType As enDataType
        Get
            Return _DataType
        End Get
        Set(ByVal value As enDataType)
            ' Assign this before items are added or edited: existing item texts are not
            ' reformatted here, but new and edited ones use the decimals and unit chosen below.
            _DataType = value

            Select Case _DataType
                Case enDataType.Betonfestigkeit
                    Me.Text = "Benutzereinträge für Betonfestigkeit"
                    lvUserItems.Columns(0).Text = "Wert"
                    lblWert.Text = "Wert:"
                    lblMassEinheit.Text = "N/mm²"
                    numWert.DecimalPlaces = 0

                Case enDataType.Stossfaktor
                    Me.Text = "Benutzereinträge für Stossfaktor"
                    lvUserItems.Columns(0).Text = "Faktor"
                    lblWert.Text = "Faktor:"
                    lblMassEinheit.Text = ""
                    numWert.DecimalPlaces = 1

                Case enDataType.Schalungshaftung
                    Me.Text = "Benutzereinträge für Schalungshaftung"
                    lvUserItems.Columns(0).Text = "Faktor"
                    lblWert.Text = "Faktor:"
                    lblMassEinheit.Text = ""
                    numWert.DecimalPlaces = 0

            End Select
        End Set
    End Property

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub
    Private Sub lvUserItems_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvUserItems.SelectedIndexChanged

        If lvUserItems.SelectedItems.Count <> 0 Then
            Dim Pos As Integer
            ' The first space separates the number from the unit, so "25 N/mm²" yields 25.
            ' Schalungshaftung text reads "Faktor 3", so the part after the space is taken
            ' instead, and with no space nothing is loaded. CDec parses with the current culture.
            Pos = lvUserItems.SelectedItems(0).Text.IndexOf(" ")
            If DataType = enDataType.Schalungshaftung Then
                If Pos = -1 Then
                Else
                    numWert.Value = CDec(lvUserItems.SelectedItems(0).Text.Substring(Pos + 1))
                End If
            Else
                If Pos = -1 Then
                    numWert.Value = CDec(lvUserItems.SelectedItems(0).Text)
                Else
                    numWert.Value = CDec(lvUserItems.SelectedItems(0).Text.Substring(0, Pos))
                End If
            End If
            ' Every item carries a second column, because btnNew adds it.
            txtBeschreibung.Text = lvUserItems.SelectedItems(0).SubItems(1).Text

        End If
    End Sub

    Private Sub txtBeschreibung_TextChanged(sender As Object, e As EventArgs) Handles txtBeschreibung.TextChanged
        If lvUserItems.SelectedItems.Count <> 0 Then
            ' This also fires when a selection loads the description, rewriting the same text.
            lvUserItems.SelectedItems(0).SubItems(1).Text = txtBeschreibung.Text
        End If
    End Sub


    Private Sub btnNew_Click(sender As Object, e As EventArgs) Handles btnNew.Click
        If numWert.Enabled = False Then
            numWert.Enabled = True
            txtBeschreibung.Enabled = True
        End If

        ' Clearing the selection first leaves the new item as the only one selected. Selecting it
        ' below loads its 0 into numWert.
        For Each Item As ListViewItem In lvUserItems.SelectedItems
            Item.Selected = False
        Next

        Dim NewItem As New ListViewItem
        ' DecimalPlaces 1 gives "{0:F1}", so 0 becomes "0.0", or "0,0" under a German culture.
        Dim Format As String = "{0:F" & numWert.DecimalPlaces.ToString & "}"
        If lblMassEinheit.Text <> "" Then
            NewItem.Text = String.Format(Format, 0) & " " & lblMassEinheit.Text
        Else
            NewItem.Text = String.Format(Format, 0)
        End If

        If DataType = enDataType.Schalungshaftung Then
            NewItem.Text = "Faktor " & NewItem.Text
        End If

        NewItem.SubItems.Add("Ein neuer Infotext")
        lvUserItems.Items.Add(NewItem)

        lvUserItems.Items(lvUserItems.Items.Count - 1).Selected = True
        lvUserItems.Focus()
    End Sub

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        If lvUserItems.SelectedItems.Count <> 0 Then
            ' The index is kept so the neighbour that moves into the freed slot gets selected.
            ' Removing index 4 of 5 leaves 4 items, so index 3 is chosen.
            Dim iSelectedItem As Integer = lvUserItems.SelectedItems(0).Index
            lvUserItems.SelectedItems(0).Remove()
            If lvUserItems.Items.Count <> 0 Then
                For Each Item As ListViewItem In lvUserItems.SelectedItems
                    Item.Selected = False
                Next

                If iSelectedItem > lvUserItems.Items.Count - 1 Then
                    lvUserItems.Items(lvUserItems.Items.Count - 1).Selected = True
                Else
                    lvUserItems.Items(iSelectedItem).Selected = True
                End If
            Else
                ' With no items left, the inputs are reset and disabled because there is nothing
                ' for them to write into.
                numWert.Value = 0
                numWert.Enabled = False
                txtBeschreibung.Text = ""
                txtBeschreibung.Enabled = False
            End If
            lvUserItems.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The format matches btnNew, so the parsing in SelectedIndexChanged round-trips. This also
    ''' runs when a selection loads a value.
    ''' </summary>
    Private Sub numWert_ValueChanged(sender As Object, e As EventArgs) Handles numWert.ValueChanged
        If lvUserItems.SelectedItems.Count <> 0 Then
            Dim Format As String = "{0:F" & numWert.DecimalPlaces.ToString & "}"
            If lblMassEinheit.Text <> "" Then
                lvUserItems.SelectedItems(0).Text = String.Format(Format, numWert.Value) & " " & lblMassEinheit.Text
            Else
                lvUserItems.SelectedItems(0).Text = String.Format(Format, numWert.Value)
            End If

            If DataType = enDataType.Schalungshaftung Then
                lvUserItems.SelectedItems(0).Text = "Faktor " & lvUserItems.SelectedItems(0).Text
            End If

        End If
    End Sub

    Private Sub dlgListViewUserItems_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If lvUserItems.Items.Count = 0 Then
            numWert.Enabled = False
            txtBeschreibung.Enabled = False
        Else
            ' Selecting the first preloaded item fills the inputs through SelectedIndexChanged.
            lvUserItems.Items(0).Selected = True
        End If
        lvUserItems.Focus()
    End Sub
End Class
