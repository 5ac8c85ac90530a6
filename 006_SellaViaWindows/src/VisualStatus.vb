''' <summary>
''' Draws one 16x16 icon chosen by Status, and setting Status invalidates the control so Paint
''' redraws it.
''' </summary>
Public Class VisualStatus
    Enum eVisualStatus
        OK
        IsError
        IsWarnung
        IsInformation
        Tip
    End Enum
    Private _VisualStatus As eVisualStatus = eVisualStatus.OK
    Public Property Status() As eVisualStatus
        Get
            Return _VisualStatus
        End Get
        Set(ByVal value As eVisualStatus)
            _VisualStatus = value
            Me.Invalidate()
        End Set
    End Property
    Private Sub VisualStatus_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Any resize snaps the control back to 16x16.
        Me.Width = 16
        Me.Height = 16
    End Sub

    Private Sub VisualStatus_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' The enum value is used as the image index, so ImageList1 must hold the icons in order
        ' from OK=0 to Tip=4.
        e.Graphics.DrawImage(ImageList1.Images(_VisualStatus), 0, 0)
    End Sub
End Class
