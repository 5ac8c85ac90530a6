''' <summary>
''' A collapsible frame whose height follows its ExpandButton. Expanding sets the height to Max,
''' while collapsing stores the current height in Max and shrinks the frame to the header panel's
''' height. Setting Expand goes through the button, whose event comes back to the handler here,
''' which then resizes the frame and re-raises ExpandChanged.
''' </summary>
Public Class ExpandFrame

    ''' <summary>
    ''' Height restored on expand. It is overwritten with the current height at every collapse of an open frame.
    ''' </summary>
    Private _max As Integer = 200
    Private _expand As Boolean = True

#Region "Event"
    Public Event ExpandChanged(ByVal sender As Object, ByVal e As ExpandChangedEventArgs)
#End Region

#Region "Property"
    Public Property Expand() As Boolean
        Get
            Return _expand
        End Get
        Set(ByVal Value As Boolean)
            _expand = Value
            ExpandButton1.Expand = Value
        End Set
    End Property

    Public Property Max() As Integer
        Get
            Return _max
        End Get
        Set(ByVal Value As Integer)
            _max = Value
        End Set
    End Property

    Public Property HeaderText() As String
        Get
            Return Label1.Text
        End Get
        Set(ByVal Value As String)
            Label1.Text = Value
        End Set
    End Property

    Public Property HeaderColor() As Color
        Get
            Return HeaderPanel.BackColor
        End Get
        Set(ByVal Value As Color)
            HeaderPanel.BackColor = Value
        End Set
    End Property
#End Region

#Region "Method"
    Sub New()
        ' 이 호출은 디자이너에 필요합니다.
        MyInitializeComponent()

    End Sub
#End Region

#Region "Event Method"

    Private Sub ExpandButton1_ExpandChanged(ByVal sender As Object, ByVal e As ExpandChangedEventArgs) Handles ExpandButton1.ExpandChanged
        If e.Expand = True Then
            Me.Height = _max
        Else
            ' Saved only when the frame is taller than the header, so collapsing an already
            ' collapsed frame keeps the old height; for example, height 150 with a 24-pixel header
            ' stores 150 and shrinks the frame to 24.
            If Me.Height > HeaderPanel.Height Then _max = Me.Height
            Me.Height = HeaderPanel.Height
        End If
        _expand = e.Expand
        OnExpandChanged()
    End Sub

#End Region

    Protected Sub OnExpandChanged()
        RaiseEvent ExpandChanged(Me, New ExpandChangedEventArgs(_expand))
    End Sub
End Class
