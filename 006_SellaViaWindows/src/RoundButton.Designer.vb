Partial Class RoundButton
    Inherits System.Windows.Forms.Control

    Private components As System.ComponentModel.Container = Nothing

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private Sub InitializeComponent()
        Me.Name = "RoundButton"
        Me.Size = New System.Drawing.Size(160, 112)
        AddHandler Me.Resize, AddressOf Me.RoundButton_Resize
        AddHandler Me.Enter, AddressOf Me.RoundButton_Enter
        AddHandler Me.MouseUp, AddressOf Me.RoundButton_MouseUp
        AddHandler Me.MouseEnter, AddressOf Me.RoundButton_MouseEnter
        AddHandler Me.KeyUp, AddressOf Me.RoundButton_KeyUp
        AddHandler Me.KeyDown, AddressOf Me.RoundButton_KeyDown
        AddHandler Me.Leave, AddressOf Me.RoundButton_Leave
        AddHandler Me.MouseLeave, AddressOf Me.RoundButton_MouseLeave
        AddHandler Me.MouseDown, AddressOf Me.RoundButton_MouseDown
    End Sub

End Class
