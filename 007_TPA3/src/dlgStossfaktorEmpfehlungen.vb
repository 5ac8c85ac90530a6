''' <summary>
''' Offers a fixed set of three recommended factor values, each paired with a resource text, and
''' passes the one the user picks to subscribers of the AdoptValue event. On load, SetAppStrings
''' rebuilds the list of cStossfaktorEmpfehlung pairs and the list view is refilled from it in the
''' same order, so a row's index also indexes the list. Each row shows the value with two decimals
''' and the text as a subitem. The adopt button raises AdoptValue for the first selected row and
''' leaves the dialog open, while a double-click does the same and then closes it, even when no row
''' is selected.
''' </summary>
Public Class dlgStossfaktorEmpfehlungen

    Public Event AdoptValue(ByVal value As Single)

    Private liEmpfehlungen As New List(Of cStossfaktorEmpfehlung)


    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()

    End Sub

    Private Sub btnUebernehmen_Click(sender As Object, e As EventArgs) Handles btnUebernehmen.Click

        If lvEmpfehlungen.SelectedItems.Count > 0 Then
            Dim iIndex = lvEmpfehlungen.SelectedIndices(0)

            RaiseEvent AdoptValue(liEmpfehlungen(iIndex).Value)
        End If

    End Sub

    Private Sub lvEmpfehlungen_DoubleClick(sender As Object, e As EventArgs) Handles lvEmpfehlungen.DoubleClick
        btnUebernehmen_Click(Me, EventArgs.Empty)

        Me.Close()

    End Sub

    Private Sub SetAppStrings()
        liEmpfehlungen.Clear()

        liEmpfehlungen.Add(New cStossfaktorEmpfehlung(1.3F, My.Resources.dlgStossfaktorEmpfehlungen_Kran))
        liEmpfehlungen.Add(New cStossfaktorEmpfehlung(2.5F, My.Resources.dlgStossfaktorEmpfehlungen_Heben_EbenesGelaende))
        liEmpfehlungen.Add(New cStossfaktorEmpfehlung(4, My.Resources.dlgStossfaktorEmpfehlungen_Heben_UnebenesGelaende))

    End Sub

    Private Sub dlgEmpfehlungen_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SetAppStrings()

        Me.lvEmpfehlungen.Items.Clear()

        For i = 0 To liEmpfehlungen.Count - 1
            Dim lvItem As New ListViewItem(String.Format("{0:F2}", liEmpfehlungen.Item(i).Value))
            lvItem.SubItems.Add(liEmpfehlungen.Item(i).Text)
            lvEmpfehlungen.Items.Add(lvItem)

        Next


    End Sub
End Class


Public Class cStossfaktorEmpfehlung
    Public ReadOnly Property Value As Single
    Public ReadOnly Property Text As String


    Public Sub New(ByVal value As Single, ByVal text As String)
        Me._Value = value
        Me._Text = text
    End Sub
End Class
