''' <summary>
''' Shows a titled info text in a text box and remembers the window's size and position across
''' sessions. Callers set InfoTitle and InfoTextLines before showing the form, and Load reads them.
''' FormClosing writes the size and location back to the settings that Load restores.
''' </summary>
Public Class frmHelp

#Region "Declarations"
    Private _InfoTitle As String
    Private _InfoTextLines As List(Of String)
#End Region

#Region "Properties"
    Public Property InfoTitle() As String
        Get
            Return _InfoTitle
        End Get
        Set(ByVal value As String)
            _InfoTitle = value
        End Set
    End Property
    Public Property InfoTextLines() As List(Of String)
        Get
            Return _InfoTextLines
        End Get
        Set(ByVal value As List(Of String))
            _InfoTextLines = value
        End Set
    End Property
#End Region

#Region "Events"
    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub

    Private Sub frmHelp2_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        My.Settings.frmHelp2_Size = Me.Size
        My.Settings.frmHelp2_Location = Me.Location
    End Sub

    Private Sub frmHelp_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Without lines, the title is cleared and the saved size and location are not applied,
        ' though closing still stores them.
        If _InfoTextLines Is Nothing Then
            lblTitle.Text = ""
            Exit Sub
        End If

        lblTitle.Text = My.Resources.frmHelp_Info & ": " & _InfoTitle
        txtInfoText.Lines = _InfoTextLines.ToArray
        Me.Size = My.Settings.frmHelp2_Size
        ' A saved position is applied only when both coordinates differ from 10; otherwise the
        ' designer position stays.
        If My.Settings.frmHelp2_Location.X <> 10 AndAlso My.Settings.frmHelp2_Location.Y <> 10 Then
            Me.Location = My.Settings.frmHelp2_Location
        End If
    End Sub

#End Region

#Region "Sub-, Functions, etc..."
    Public Sub New()
        'This call is required by the designer.

        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
#End Region

End Class
