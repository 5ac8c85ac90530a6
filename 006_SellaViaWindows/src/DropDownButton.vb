''' <summary>
''' A click toggles the button between the Down and Drop styles and swaps its image between two
''' bitmaps loaded from embedded resources. The click handler goes through the Style property, so
''' the image swap and the DropDownChanged event happen in one place. Assigning the current style
''' again does neither. The constructor shows the image for the initial Down style.
''' </summary>
Public Class DropDownButton
    Inherits RoundButton

    Enum ButtonStyle
        Drop = 0
        Down = 1
    End Enum

    Private _Style As ButtonStyle = ButtonStyle.Down
    Public Property Style() As ButtonStyle
        Get
            Return _Style
        End Get
        Set(ByVal value As ButtonStyle)
            ' The early return keeps DropDownChanged from firing when the style does not actually
            ' change.
            If _Style = value Then
                Return
            End If

            _Style = value
            Select Case _Style
                Case ButtonStyle.Down : Me.Image = _DownImage
                Case ButtonStyle.Drop : Me.Image = _DropImage
            End Select

            OnDropDownChanged()
        End Set
    End Property

    Private _DropImage As System.Drawing.Image = New System.Drawing.Bitmap( _
    System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream( _
     "SellaVia.Windows.Drop.png"))
    Private _DownImage As System.Drawing.Image = New System.Drawing.Bitmap( _
       System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream( _
        "SellaVia.Windows.Down.png"))

    Public Event DropDownChanged(ByVal sender As Object, ByVal e As EventArgs)

    Protected Sub OnDropDownChanged()
        RaiseEvent DropDownChanged(Me, EventArgs.Empty)
    End Sub

    Public Sub New()
        Me.Text = String.Empty
        ' Field initializers run before this body, so both images are already loaded here.
        Me.Image = If(_Style = ButtonStyle.Drop, _DropImage, _DownImage)

        AddHandler Me.Click, AddressOf DropDownButton_Click
    End Sub

    Private Sub DropDownButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Select Case _Style

            Case ButtonStyle.Down : Style = ButtonStyle.Drop

            Case ButtonStyle.Drop : Style = ButtonStyle.Down

        End Select
    End Sub
End Class
