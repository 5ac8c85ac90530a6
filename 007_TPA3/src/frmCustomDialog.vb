''' <summary>
''' Shows a message dialog with a caption, an icon picked from a small built-in image list, and
''' either one OK button or a pair of Yes/No buttons. Each constructor builds the image list, sets
''' the icon, stores the message and caption in fields, and sets button visibility and form size.
''' The Load handler then copies the stored text into the label and title bar. Yes and No set
''' DialogResult before closing. The checkbox state is kept in IsChecked so callers can read it
''' after the form closes.
''' </summary>
Public Class frmCustomDialog
    Private _IsChecked As Boolean = False
    Private _Message As String = String.Empty
    Private _Caption As String = String.Empty
    Private _FontStyle As Drawing.FontStyle = Drawing.FontStyle.Regular

    Private _ImageList As New System.Windows.Forms.ImageList
    '
    Sub New(ByVal Message As String, ByVal Caption As String, ByVal IconIndex As Integer, ByVal BigSize As Boolean)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _ImageList = BuildImageListFromResources()
        ' IconIndex must be 0 to 2, the range of the three images added; any other value makes the
        ' Images indexer throw.
        picIcon.Image = _ImageList.Images(IconIndex)
        _Caption = Caption
        _Message = Message
        btnOK.Visible = True
        btnYes.Visible = False
        btnNo.Visible = False

        ' Only BigSize changes the width, to 500 by 280; otherwise only the height becomes 220 and
        ' the designer width stays.
        If BigSize = True Then
            Me.Height = 280
            Me.Width = 500
        Else
            Me.Height = 220
        End If


    End Sub

    Sub New(ByVal Message As String,
            Optional ByVal Caption As String = "TPA",
            Optional ByVal IconIndex As Integer = 2,
            Optional loc_FontStyle As Drawing.FontStyle = Drawing.FontStyle.Regular)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _ImageList = BuildImageListFromResources()
        picIcon.Image = _ImageList.Images(IconIndex)
        _Caption = Caption
        _Message = Message

        ' Replaces the label font with a 10-point font in the requested style, so bold or italic
        ' text needs this overload.
        lblInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, loc_FontStyle)

        btnOK.Visible = True
        btnYes.Visible = False
        btnNo.Visible = False

    End Sub

    Sub New(ByVal Message As String, ByVal Caption As String, ByVal Button_Left As String, Button_Right As String, ByVal ImageIndex As Integer)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _ImageList = BuildImageListFromResources()
        picIcon.Image = _ImageList.Images(ImageIndex)
        ' This width is provisional; it is recomputed from the button widths below.
        Me.Width = 400
        Me.Height = 240
        _Caption = Caption
        _Message = Message
        chkBox.Visible = False
        btnOK.Visible = False
        btnYes.Visible = True
        btnNo.Visible = True

        btnYes.Text = Button_Left
        btnNo.Text = Button_Right

        ' Turning on AutoSize before reading Width lets the layout follow caption length: a button
        ' 80 wide puts btnNo at 50+80+50=180, and if btnNo is also 80 wide the form becomes
        ' 260+50=310 wide.
        btnYes.AutoSize = True
        btnYes.Left = 50


        btnNo.AutoSize = True
        btnNo.Left = btnYes.Left + btnYes.Width + 50

        Me.Width = btnNo.Right + 50

    End Sub
    Sub New(ByVal Answer_Y_N As Boolean, ByVal Message As String, ByVal Caption As String, Optional ByVal IconIndex As Integer = 2, Optional ByVal BigSize As Boolean = False)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _ImageList = BuildImageListFromResources()
        picIcon.Image = _ImageList.Images(IconIndex)
        _Caption = Caption
        _Message = Message

        ' Yes and No keep their designer captions here, and the width is not changed.
        btnOK.Visible = False
        btnYes.Visible = True
        btnNo.Visible = True

        If BigSize = True Then
            Me.Height = 280
        Else
            Me.Height = 220
        End If


    End Sub

    Private Sub frmCustomDialog_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        lblInfotext.Text = _Message
        ' The caption gets a leading space, so "TPA" shows as " TPA".
        Me.Text = String.Format(" {0}", _Caption)
    End Sub

    Public ReadOnly Property IsChecked As Boolean
        Get
            Return _IsChecked
        End Get
    End Property

    Private Function BuildImageListFromResources() As System.Windows.Forms.ImageList
        Dim res_ImageList As New System.Windows.Forms.ImageList()

        With res_ImageList.Images
            ' The order of these Add calls fixes the indices callers pass, so the default
            ' IconIndex of 2 selects the third image.
            .Add(My.Resources.Anotation32)      ' 0
            .Add(My.Resources.Attention)   ' 1
            .Add(My.Resources.Information32)

        End With

        Return res_ImageList
    End Function

    Private Sub chkBox_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkBox.CheckedChanged
        _IsChecked = chkBox.Checked
    End Sub
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click

        ' OK leaves DialogResult unset, so a modal caller sees Cancel rather than Yes or No.
        Me.Close()
    End Sub

    Private Sub btnYes_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnYes.Click
        Me.DialogResult = Windows.Forms.DialogResult.Yes
        Me.Close()

    End Sub

    Private Sub btnNo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnNo.Click
        Me.DialogResult = Windows.Forms.DialogResult.No
        Me.Close()
    End Sub

End Class
