''' <summary>
''' Paints a two-tone horizontal rule, with a one-pixel Color1 line on row 1 and a Color2 line
''' directly beneath it on row 2, redrawn from the current colors on every Paint event.
''' </summary>
Public Class Line3D
    Private _Color1 As Color = Color.Gray
    Private _Color2 As Color = Color.White

    Public Sub New()
        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()
    End Sub

    Public Property Color1() As Color
        Get
            Return _Color1
        End Get
        Set(ByVal value As Color)
            ' Assigning a color does not invalidate the control, so the new color appears only at
            ' the next repaint.
            _Color1 = value
        End Set
    End Property
    Public Property Color2() As Color
        Get
            Return _Color2
        End Get
        Set(ByVal value As Color)
            _Color2 = value
        End Set
    End Property
    Private Sub Line3D_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Using p1 As New Pen(Color1, 1)
            ' The line runs from x=1 to the full width, which leaves column 0 and row 0 unpainted.
            e.Graphics.DrawLine(p1, 1, 1, Me.Size.Width, 1)
        End Using
        Using p2 As New Pen(Color2, 1)
            e.Graphics.DrawLine(p2, 1, 2, Me.Size.Width, 2)
        End Using
    End Sub

    Private Sub Line3D_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Height is pinned to 5 pixels whatever size is assigned; width stays free.
        Me.Height = 5
    End Sub
End Class
