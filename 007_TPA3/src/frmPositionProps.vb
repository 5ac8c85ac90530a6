''' <summary>
''' Shows the name, description and count of the current position from frmMain.DataBox and writes
''' edits back. DoPage detaches the handlers while it fills the controls, so loading values neither
''' marks the name as changed nor stores the count again. Typing in the name clears the shared
''' bIsNameValid flag. Enter or leaving the box then passes the text once to ValidateAndApplyName,
''' sets the flag again and raises InvalidateDataViewers, while an unchanged name is skipped. The
''' description is copied to both CurrentPosition and LocalPosition on the same triggers, whereas a
''' count change goes only to LocalPosition and raises InvalidateProperties.
''' </summary>
Public Class frmPositionProps
    Private Shared bIsNameValid As Boolean = True

    Public Event InvalidateDataViewers()
    Public Event InvalidateProperties()

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        AddEventHandlers()

    End Sub

    Public Sub DoPage()
        RemoveEventHandlers()

        If frmMain.DataBox.CurrentPosition IsNot Nothing Then
            txtName.Text = frmMain.DataBox.CurrentPosition.InputData.Allgemein.Name
            txtBeschreibung.Text = frmMain.DataBox.CurrentPosition.InputData.Allgemein.Beschreibung
            numAnzahl.Value = frmMain.DataBox.LocalPosition.InputData.Allgemein.Anzahl
        Else
            txtName.Text = ""
            txtBeschreibung.Text = ""
            numAnzahl.Value = 0
        End If

        AddEventHandlers()
    End Sub

    Private Sub AddEventHandlers()
        AddHandler txtName.KeyDown, AddressOf txtName_KeyDown
        AddHandler txtName.TextChanged, AddressOf txtName_TextChanged
        AddHandler txtName.Leave, AddressOf txtName_Leave

        AddHandler txtBeschreibung.KeyDown, AddressOf Properties_KeyDown
        AddHandler txtBeschreibung.Leave, AddressOf Properties_Leave

        AddHandler numAnzahl.ValueChanged, AddressOf numAnzahl_ValueChanged

    End Sub

    Private Sub RemoveEventHandlers()
        RemoveHandler txtName.KeyDown, AddressOf txtName_KeyDown
        RemoveHandler txtName.TextChanged, AddressOf txtName_TextChanged
        RemoveHandler txtName.Leave, AddressOf txtName_Leave

        RemoveHandler txtBeschreibung.KeyDown, AddressOf Properties_KeyDown
        RemoveHandler txtBeschreibung.Leave, AddressOf Properties_Leave

        RemoveHandler numAnzahl.ValueChanged, AddressOf numAnzahl_ValueChanged


    End Sub

    Private Sub txtName_KeyDown(sender As Object, e As KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
            ApplyNameChanges(sender)

        End If

    End Sub

    Private Sub txtName_Leave(sender As Object, e As EventArgs)
        ApplyNameChanges(sender)

    End Sub

    Private Sub Properties_KeyDown(sender As Object, e As KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
            ApplyChanges(sender)

        End If

    End Sub

    Private Sub Properties_Leave(sender As Object, e As EventArgs)
        ApplyChanges(sender)

    End Sub

    Private Sub ApplyNameChanges(sender As Object)
        Dim tx As TextBox = DirectCast(sender, TextBox)

        If bIsNameValid = True Then
            Exit Sub

        End If

        If frmMain.DataBox.CurrentPosition IsNot Nothing Then
            With frmMain.DataBox
                .ValidateAndApplyName(tx.Text)

                'Diese Eigenschaft muss immer zurückgesetzt werden
                bIsNameValid = True

                RaiseEvent InvalidateDataViewers()

            End With

        End If

    End Sub

    Private Sub ApplyChanges(sender As Object)
        Dim tx As TextBox = DirectCast(sender, TextBox)

        If frmMain.DataBox.CurrentPosition IsNot Nothing Then
            With frmMain.DataBox
                Select Case tx.Name
                    Case txtBeschreibung.Name
                        .CurrentPosition.InputData.Allgemein.Beschreibung = tx.Text
                        .LocalPosition.InputData.Allgemein.Beschreibung = tx.Text

                    Case Else

                End Select

            End With

        End If

    End Sub

    Private Sub numAnzahl_ValueChanged(sender As Object, e As EventArgs)
        With frmMain.DataBox.LocalPosition.InputData.Allgemein
            .Anzahl = CType(sender, NumericUpDown).Value

            RaiseEvent InvalidateProperties()

        End With

    End Sub

    Private Sub txtName_TextChanged(sender As Object, e As EventArgs)
        bIsNameValid = False

    End Sub
End Class
