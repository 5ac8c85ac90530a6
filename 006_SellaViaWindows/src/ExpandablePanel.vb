' A panel that switches between the heights Min and Max when DropDownButton1 is clicked or
' Expanded is set. A change can shift sibling controls below it in the parent, then resizes the
' panel, hides children that fall outside the new height and raises ExpandedChanged. The resize
' handler keeps the button in the top-right corner, inset by ButtonOffset, and sets its style from
' the state. While Expandable is True, the paint handler draws a gray line with a small circle
' below the button.
Partial Public Class ExpandablePanel

    Private _Min As Integer
    Private _Max As Integer
    Private _Expanded As Boolean

#Region "Event"
    Public Event ExpandedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
#End Region

#Region "Property"
    Private _Expandable As Boolean
    Private _AutoControlArrange As Boolean
    Private _ButtonOffset As Integer

    ''' <summary>
    ''' Min and Max both start at the same Height, so toggling Expanded changes nothing until one of
    ''' them is set.
    ''' </summary>
    Sub New()
        _Min = Me.Height
        _Max = Me.Height
        _Expanded = True
        _Expandable = True
        _AutoControlArrange = False
        _ButtonOffset = 3

        ' 이 호출은 디자이너에 필요합니다.
        InitializeComponent()
    End Sub

    Public Property Max() As Integer
        Get
            Return _Max
        End Get
        Set(ByVal Value As Integer)
            _Max = Value
        End Set
    End Property

    Public Property Min() As Integer
        Get
            Return _Min
        End Get
        Set(ByVal Value As Integer)
            _Min = Value
        End Set
    End Property

    Public Property Expanded() As Boolean
        Get
            Return _Expanded
        End Get
        Set(ByVal Value As Boolean)
            If _Expanded <> Value Then
                _Expanded = Value

                ' Runs before the height changes, so siblings are tested against the old bottom
                ' edge; with Top 10, Min 30 and Max 130, expanding moves a sibling at Top 40 or
                ' lower down by 100, and collapsing moves one at Top 140 or lower up by 100.
                RefreshDownControls()

                If _Expanded = True Then
                    Me.Height = _Max
                Else
                    Me.Height = _Min
                End If

                Dim control As System.Windows.Forms.Control
                ' Children whose Top is at or below the new height are hidden, and shown again on
                ' expand. The drop button sits at Top = ButtonOffset, so it stays visible while
                ' Height is larger than that and Expandable is True.
                For Each control In Me.Controls
                    control.Visible = (control.Top < Me.Height) And (control IsNot DropDownButton1 Or _Expandable)
                Next

                Invalidate()

                OnExpandedChanged()
            End If
        End Set
    End Property

    Public Property Expandable() As Boolean
        Get
            Return _Expandable
        End Get
        Set(ByVal Value As Boolean)
            _Expandable = Value
            DropDownButton1.Visible = _Expandable
            Invalidate()
        End Set
    End Property

    Public Property AutoControlArrange() As Boolean
        Get
            Return _AutoControlArrange
        End Get
        Set(ByVal Value As Boolean)
            _AutoControlArrange = Value
        End Set
    End Property

    Public Property ButtonOffset() As Integer
        Get
            Return _ButtonOffset
        End Get
        Set(ByVal Value As Integer)
            If _ButtonOffset <> Value Then
                _ButtonOffset = Value
                ' OnResize raises Resize, which the handler below uses to move the button to the
                ' new offset.
                OnResize(EventArgs.Empty)
            End If
        End Set
    End Property
#End Region

#Region "Method"
    Protected Sub OnExpandedChanged()
        RaiseEvent ExpandedChanged(Me, EventArgs.Empty)
    End Sub

    Private Sub RefreshDownControls()
        If _AutoControlArrange = False Or Me.Parent Is Nothing Then
            Exit Sub
        End If

        Dim heightDiffer As Integer = _Max - _Min


        Dim control As System.Windows.Forms.Control
        For Each control In Me.Parent.Controls
            ' A sibling counts as below only if its left edge lies within the panel's horizontal
            ' span, inclusive at both ends.
            If control.Left >= Me.Left And control.Left <= Me.Left + Me.Width Then
                If control.Top >= Me.Top + Me.Height Then
                    If _Expanded Then
                        control.Top += heightDiffer
                    Else
                        control.Top -= heightDiffer
                    End If
                End If
            End If
        Next

    End Sub

#End Region

#Region "Event Method"
    Private Sub DropDownButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DropDownButton1.Click
        Expanded = Not _Expanded
    End Sub

    Private Sub ExpandablePanel_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If _Expanded Then
            ' Both branches place the button at the same spot and differ only in style; with Width
            ' 200, ButtonOffset 3 and a 16-pixel button, it sits at (181, 3).
            DropDownButton1.Location = New Point((Me.Width - _ButtonOffset) - DropDownButton1.Width, _ButtonOffset)
            DropDownButton1.Style = DropDownButton.ButtonStyle.Drop
        Else
            DropDownButton1.Location = New Point((Me.Width - _ButtonOffset) - DropDownButton1.Width, _ButtonOffset)
            DropDownButton1.Style = DropDownButton.ButtonStyle.Down
        End If
    End Sub

    Private Sub ExpandablePanel_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        If _Expandable Then
            Dim centerX As Single = DropDownButton1.Location.X + (DropDownButton1.Width / 2) - 1
            Dim bottomMargin As Single = 6
            Dim topMargin As Single = DropDownButton1.Location.Y + DropDownButton1.Height + _ButtonOffset
            Dim bottomY As Single = Me.Size.Height - _ButtonOffset - bottomMargin
            ' The line runs from ButtonOffset below the button down to a 6-pixel margin plus
            ' ButtonOffset above the bottom, where the circle is drawn; with the button at Y 3,
            ' height 16, offset 3 and panel height 100, it spans 22 to 91. Nothing is drawn when
            ' the panel is too short.
            If bottomY > topMargin Then
                e.Graphics.DrawLine(Pens.Gray, centerX, topMargin, centerX, bottomY)
                e.Graphics.DrawEllipse(Pens.Gray, centerX - (bottomMargin / 2.0!), bottomY, bottomMargin, bottomMargin)
            End If
        End If
    End Sub
#End Region


End Class
