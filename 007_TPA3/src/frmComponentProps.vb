' Shows and edits the name and description of frmMain.DataBox.CurrentComponent, and blanks both
' fields when that component is named "root" in any letter case. DoPage fills the boxes while the
' handlers are detached. A name edit is passed to ValidateAndApplyName only on Enter or when the
' box loses focus, and only if the text changed since the last apply. InvalidateDataViewers is
' then raised. Description edits are written on every keystroke.
Imports System.ComponentModel.Design
Imports System.Drawing.Design
Imports System.Windows.Forms.Design

Public Class frmComponentProps


    Public Event InvalidateDataViewers()


    Public Sub New()
        InitializeComponent()
        AddEventHandlers()
    End Sub

    Public Sub DoPage()
        ' Detach first so the assignments below don't fire TextChanged, which would clear
        ' bIsNameValid and copy the text into Beschreibung.
        RemoveEventHandlers()
        If frmMain.DataBox.CurrentComponent.Name.ToLower <> "root" Then
            txtName.Text = frmMain.DataBox.CurrentComponent.Name
            txtBeschreibung.Text = frmMain.DataBox.CurrentComponent.Beschreibung
        Else
            txtName.Text = ""
            txtBeschreibung.Text = ""
        End If
        AddEventHandlers()
    End Sub

    Private Sub AddEventHandlers()
        AddHandler txtName.KeyDown, AddressOf txtName_KeyDown
        AddHandler txtName.TextChanged, AddressOf txtName_TextChanged
        AddHandler txtName.Leave, AddressOf txtName_Leave
        AddHandler txtBeschreibung.TextChanged, AddressOf Properties_Leave

    End Sub


    Private Sub RemoveEventHandlers()
        RemoveHandler txtName.KeyDown, AddressOf txtName_KeyDown
        RemoveHandler txtName.TextChanged, AddressOf txtName_TextChanged
        RemoveHandler txtName.Leave, AddressOf txtName_Leave
        RemoveHandler txtBeschreibung.TextChanged, AddressOf Properties_Leave
    End Sub

    Private Sub txtName_KeyDown(sender As Object, e As KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Return
                'applay changes
                ApplyNameChanges(sender)
            Case Else

        End Select
    End Sub

    Private Sub txtName_Leave(sender As Object, e As EventArgs)
        ApplyNameChanges(sender)
    End Sub

    ''' <summary>
    ''' Shared, so all instances of this form use one flag; True means there is no unapplied name
    ''' edit.
    ''' </summary>
    Private Shared bIsNameValid As Boolean = True

    Private Sub txtName_TextChanged(sender As Object, e As EventArgs)
        bIsNameValid = False
    End Sub

    Private Sub Properties_Leave(sender As Object, e As EventArgs)
        ApplyChanges(sender)
    End Sub


    Private Sub ApplyNameChanges(sender As Object)
        Dim T As TextBox = DirectCast(sender, TextBox)
        ' Returns when nothing was typed, so pressing Enter and then leaving the box applies the
        ' name only once.
        If bIsNameValid Then Exit Sub
        With frmMain.DataBox
            .ValidateAndApplyName(T.Text)
            bIsNameValid = True 'mark valid
            RaiseEvent InvalidateDataViewers()
        End With

    End Sub

    Private Sub ApplyChanges(sender As Object)
        Dim T As TextBox = DirectCast(sender, TextBox)
        With frmMain.DataBox
            ' Picks the target by the control's Name, so only txtBeschreibung writes to the
            ' component.
            Select Case T.Name
                Case txtBeschreibung.Name
                    .CurrentComponent.Beschreibung = T.Text
                Case Else
                    'Ignore
            End Select
        End With

    End Sub

End Class
