''' <summary>
''' Shows the same titled info as a word-wrapped label and sizes the form to fit the text. Load
''' splits each input line into pieces that fit the label's width in its font and joins them with
''' CRLF. It then derives the label height and the client height from the number of pieces.
''' </summary>
Public Class frmHelp_v2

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

    Private Sub frmHelp_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Without lines, Load returns before the title, text or size are changed.
        If _InfoTextLines Is Nothing Then Exit Sub
        lblTitle.Text = My.Resources.frmHelp_Info & ": " & _InfoTitle

        Dim oCSplitter As New SellaVia.StringSplitter.cStringSplitter
        Dim oGraphics As Graphics = CreateGraphics()
        ' One parameter object, measured with this form's Graphics at the label's width, is reused
        ' for every input line; only TextLine changes on each pass.
        Dim oSplitParams As New SellaVia.StringSplitter.cStringSplitterParams(oGraphics, "", lblInfoText.Width, lblInfoText.Font, SellaVia.StringSplitter.cStringSplitterParams.enSplitMode.spWord)
        Dim lstNewLines As New List(Of String)
        Dim lstSplittedLine As New List(Of String)
        For Each sLine As String In _InfoTextLines
            oSplitParams.TextLine = sLine
            lstSplittedLine = oCSplitter.SplitLine(oSplitParams)
            For Each item In lstSplittedLine
                lstNewLines.Add(item)
            Next
        Next
        oGraphics.Dispose()

        lblInfoText.Text = ""
        For Each sLine In lstNewLines
            lblInfoText.Text &= sLine & vbCrLf
        Next

        Dim iAdditionalLines As Integer = 3
        ' The height allows three spare lines. For example, 5 pieces with a 13-pixel font give a
        ' 104-pixel label, and adding 104 more gives a client height of 208.
        lblInfoText.Size = New Size(lblInfoText.Width, lblInfoText.Font.Height * (lstNewLines.Count + iAdditionalLines))
        Dim iHeightDifferences As Integer = 104
        Me.ClientSize = New Size(Me.ClientSize.Width, lblInfoText.Height + iHeightDifferences)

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
