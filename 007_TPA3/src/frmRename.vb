''' <summary>
''' Form that runs its component setup when constructed and leaves its load handler empty.
''' </summary>
Public Class frmRename

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub frmListSelect_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
End Class
