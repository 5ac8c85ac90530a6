''' <summary>
''' Numeric combo box that filters keystrokes while typing, checks the result against Min and Max on
''' validation, and raises AfterChanged only when a valid entry differs from the text it had on
''' entry. On validation, the text is passed to ADFormularParser.Obj, and a computed result replaces
''' the text. _PreText, saved on Enter or Click, drives both change detection and the Escape undo.
''' _Error, reset in those same handlers, holds the outcome that NotError reports.
''' </summary>
Public Class NumComboBox
    Inherits ComboBox
    Public Event AfterChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event Cancel(ByVal sender As Object, ByVal e As System.EventArgs)
    ''' <summary>
    ''' Shared by every instance, so a keypress in any NumComboBox sets it. Nothing in this class
    ''' clears it again.
    ''' </summary>
    Public Shared Changed As Boolean

    Private _RangeOfValue As NumEdit.RangeValue
    Private _Min As Double = 0
    Private _Max As Double = 100
    ''' <summary>
    ''' 0 means valid, 110 below Min, 120 above Max, and 130 a parser error.
    ''' </summary>
    Private _Error As Integer
    Private _PreText As String
    ''' <summary>
    ''' Read once from the current culture when the control is created.
    ''' </summary>
    Private _NumberDecimalSeparator As Char = Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator()
    ''' <summary>
    ''' Enter and Escape are swallowed before the base raises KeyPress, so NumComboBox_KeyPress
    ''' never sees them. KeyDown still acts on them.
    ''' </summary>
    Protected Overrides Sub OnKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Select Case AscW(e.KeyChar)
            Case Keys.Enter, Keys.Escape
                e.Handled = True
            Case Else
                MyBase.OnKeyPress(e)
        End Select
    End Sub
    Private Sub NumComboBox_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Enter
        Me.Select(0, Me.Text.Length)
        _Error = 0
        _PreText = Me.Text
    End Sub

    Private Sub NumComboBox_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
        _Error = 0
        _PreText = Me.Text
    End Sub

    ''' <summary>
    ''' Text ranges skip all checking. Other ranges fill empty text with "0", or with Min when Min
    ''' is above zero, before parsing.
    ''' </summary>
    Private Sub NumComboBox_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Validated
        If Me.Visible = False Then Exit Sub
        Try
            If _RangeOfValue <> NumEdit.RangeValue.Text Then
                If Me.Text = "" Then
                    If _Min <= 0 Then Me.Text = "0"
                    If _Min > 0 Then Me.Text = _Min.ToString()
                End If
            Else
                Exit Sub
            End If
            ADFormularParser.Obj.Formular = Me.Text
            Dim Result As Double = ADFormularParser.Obj.Result
            If ADFormularParser.Obj.IsError = True Then
                ' Keeping focus here holds the user in the box until the expression parses.
                Me.Focus() : _Error = 130 : Exit Sub
            Else
                ' When the input was a formula, the computed value replaces it. Integer ranges use
                ' Math.Round, which rounds halves to even, so "5/2" gives 2.5 and becomes "2".
                If ADFormularParser.Obj.IsOneValue = False Then
                    Select Case _RangeOfValue
                        Case NumEdit.RangeValue.Num_Integer, NumEdit.RangeValue.Num_IntegerPlus
                            Me.Text = (Math.Round(Result)).ToString("0")
                        Case NumEdit.RangeValue.Num_Real, NumEdit.RangeValue.Num_RealPlus
                            Me.Text = Result.ToString()
                    End Select
                End If
            End If
            ' CDbl follows the current culture. If it fails, the Catch shows the message and
            ' returns focus.
            If CDbl(Me.Text) < _Min Then
                MsgBox(Me.Text + " < " + _Min.ToString() + " !", MsgBoxStyle.Critical, "Eingabefehler")
                _Error = 110
            End If
            If CDbl(Me.Text) > _Max Then
                MsgBox(Me.Text + " > " + _Max.ToString() + " !", MsgBoxStyle.Critical, "Eingabefehler")
                _Error = 120
            End If
            ' _Error is cleared only by Enter or Click, so an earlier failure still keeps focus
            ' here.
            If _Error <> 0 Then
                Me.Focus()
            Else
                If Me.Text <> _PreText Then RaiseEvent AfterChanged(Me, System.EventArgs.Empty)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Focus()
        End Try
    End Sub

    ''' <summary>
    ''' Backspace, minus and digits fall through unhandled and reach the text, as do keys in Case
    ''' Else.
    ''' </summary>
    Private Sub NumComboBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Changed = True
        If Me.RangeOfValue = NumEdit.RangeValue.Text Then Exit Sub
        Select Case Asc(e.KeyChar)
            Case 8
            Case 44, 46 'komma, punkt
                If Me.RangeOfValue = NumEdit.RangeValue.Num_Integer Or Me.RangeOfValue = NumEdit.RangeValue.Num_IntegerPlus Then e.Handled = True : Exit Select
                ' Under a culture whose separator is a comma, pressing "." on "3" is swallowed and
                ' "3," is produced instead. If the text already holds a separator, nothing is
                ' added.
                If e.KeyChar <> _NumberDecimalSeparator Then
                    e.Handled = True
                    If Me.Text.IndexOf(_NumberDecimalSeparator) >= 0 And Me.Text.IndexOf(_NumberDecimalSeparator) < Me.Text.Length Then Exit Select
                    Me.Text += _NumberDecimalSeparator
                    Me.SelectionStart = Me.Text.Length
                Else
                End If
            Case 45 '-
            Case 48 To 57     '0 - 9
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Up and Down send Shift+Tab and Tab, so moving between fields also runs validation. Escape
    ''' restores the entry text before Cancel is raised.
    ''' </summary>
    Private Sub NumComboBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                SendKeys.Send("+{TAB}")
            Case Keys.Down
                SendKeys.Send("{TAB}")
            Case Keys.Enter
                SendKeys.Send("{TAB}")
            Case Keys.Escape
                Me.Text = _PreText
                RaiseEvent Cancel(Me, System.EventArgs.Empty)
        End Select
    End Sub

    <ComponentModel.Category("Wertebereich")> <ComponentModel.DescriptionAttribute("zulässiger Zahlenbereich")> _
    Public Property RangeOfValue() As NumEdit.RangeValue
        Get
            Return _RangeOfValue
        End Get
        Set(ByVal value As NumEdit.RangeValue)
            _RangeOfValue = value
        End Set
    End Property

    <ComponentModel.Category("Wertebereich")> <ComponentModel.DescriptionAttribute("untere Grenze für den Wertebereich")> _
    Public Property Min() As Double
        Get
            Return _Min
        End Get
        Set(ByVal value As Double)
            _Min = value
        End Set
    End Property

    <ComponentModel.Category("Wertebereich")> <ComponentModel.DescriptionAttribute("obere Grenze für den Wertebereich")> _
    Public Property Max() As Double
        Get
            Return _Max
        End Get
        Set(ByVal value As Double)
            _Max = value
        End Set
    End Property

    <ComponentModel.Category("Wertebereich")> <ComponentModel.DescriptionAttribute("aktueller Wert")> _
    Public Property Value() As String
        Get
            ' The text is normalized through CInt or CDbl, so "007" reads as "7". Any conversion
            ' failure yields "0", or "" for Text ranges.
            Dim RetValue As String
            Try
                If Me.Text <> "" Then
                    Select Case _RangeOfValue
                        Case NumEdit.RangeValue.Num_Integer, NumEdit.RangeValue.Num_IntegerPlus
                            Dim iRet As Integer = CInt(Me.Text)
                            RetValue = iRet.ToString()
                        Case NumEdit.RangeValue.Num_Real, NumEdit.RangeValue.Num_RealPlus
                            Dim iRet As Double = CDbl(Me.Text)
                            RetValue = iRet.ToString()
                        Case Else
                            RetValue = Me.Text
                    End Select
                Else
                    If _RangeOfValue = NumEdit.RangeValue.Text Then
                        RetValue = ""
                    Else
                        RetValue = "0"
                    End If
                End If
            Catch
                If _RangeOfValue = NumEdit.RangeValue.Text Then
                    RetValue = ""
                Else
                    RetValue = "0"
                End If
            End Try
            Return RetValue
        End Get
        Set(ByVal value As String)
            Me.Text = value
            Me.SelectionStart = 0
            Me.SelectionLength = 0
            ' Clears any list selection so the assigned text stays as the displayed value.
            Me.SelectedValue = Nothing
        End Set
    End Property
    Public ReadOnly Property NotError() As Boolean
        Get
            Return _Error = 0
        End Get
    End Property

    ''' <summary>
    ''' Empty overrides stop the base from refreshing or replacing items at this level.
    ''' </summary>
    Protected Overrides Sub RefreshItem(ByVal index As Integer)

    End Sub

    Protected Overrides Sub SetItemsCore(ByVal items As System.Collections.IList)

    End Sub

End Class
