' A text box for numeric, plain-text or unit-bearing input. Keystrokes are filtered by the
' RangeValue mode. On Validating the text is evaluated as a formula through the shared
' ADFormularParser.Obj, rewritten with the result, and checked against Min and Max; a failure
' records an error code and cancels the focus change. Enter and Click take a snapshot of the text:
' Escape restores it, and AfterChanged fires only when a validated value differs from it. Setting
' Unit converts Min and Max from the previous unit into the new one.
Imports System.Globalization
Imports System.ComponentModel
Imports System.Windows.Forms
Imports SellaVia.Measurement

''' <summary>
''' Text Box for the numerical input.
''' </summary>
Public Class NumEdit
    Inherits System.Windows.Forms.TextBox
    ''' <summary>
    ''' Raised after a successful validation, and only when the text differs from the snapshot taken
    ''' on Enter or Click.
    ''' </summary>
    Public Event AfterChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    ''' <summary>
    ''' Raised when Escape restores the snapshot text.
    ''' </summary>
    Public Event Cancel(ByVal sender As Object, ByVal e As System.EventArgs)
    ''' <summary>
    ''' Shared by every instance: any key that reaches KeyPress in any box sets it, and nothing in
    ''' this class resets it.
    ''' </summary>
    Public Shared Changed As Boolean

    Enum RangeValue
        Num_Real = 0
        Num_Integer
        Num_RealPlus
        Num_IntegerPlus
        Text
        Varia
    End Enum

    ''' <summary>
    ''' Text and Varia accept any keystroke; the other modes filter keys and are parsed as numbers.
    ''' </summary>
    Private _RangeOfValue As RangeValue
    Private _Min As Double = 0
    Private _Max As Double = 100
    ''' <summary>
    ''' 0 means no error, 110 below Min, 120 above Max, 130 formula error; it is cleared only in
    ''' Enter and Click, so a code set in Validating stays until the next of those.
    ''' </summary>
    Private _Error As Integer
    ''' <summary>
    ''' Snapshot of the text when the box was entered or clicked; used by Escape and by the change
    ''' check before AfterChanged.
    ''' </summary>
    Private _PreText As String
    ''' <summary>
    ''' Only the first character of the current culture's separator is kept.
    ''' </summary>
    Private _NumberDecimalSeparator As Char = NumberFormatInfo.CurrentInfo.NumberDecimalSeparator
    Private _unit As MeasurementUnit = Nothing
    ''' <summary>
    ''' Unit in which Min and Max are currently expressed; SetMinMax converts from it and then
    ''' updates it.
    ''' </summary>
    Private _oldUnit As MeasurementUnit = Nothing

    <Category("Wertebereich"), Description("zulässiger Zahlenbereich")> _
    Public Property RangeOfValue() As RangeValue
        Get
            Return _RangeOfValue
        End Get
        Set(ByVal Value As RangeValue)
            _RangeOfValue = Value
        End Set
    End Property

    <Category("Wertebereich"), Description("untere Grenze für den Wertebereich")> _
    Public Property Min() As Double
        Get
            Return _Min
        End Get
        Set(ByVal value As Double)
            _Min = value
        End Set
    End Property

    <Category("Wertebereich"), Description("obere Grenze für den Wertebereich")> _
    Public Property Max() As Double
        Get
            Return _Max
        End Get
        Set(ByVal value As Double)
            _Max = value
        End Set
    End Property

    <Category("Wertebereich"), Description("aktueller Wert")> _
    Public Overloads Property Value() As String
        Get
            ' Normalises the text to the mode, e.g. "2.6" in an integer mode becomes "3"; empty or
            ' unparsable text yields "" in Text mode and "0" otherwise.
            Try
                If Me.Text <> "" Then
                    Select Case _RangeOfValue
                        Case RangeValue.Num_Integer, RangeValue.Num_IntegerPlus
                            Dim val As Integer = CInt(Me.Text)
                            Return val.ToString
                        Case RangeValue.Num_Real, RangeValue.Num_RealPlus
                            Dim val As Double = CDbl(Me.Text)
                            Return val.ToString
                        Case RangeValue.Varia
                            If Not _unit Is Nothing Then
                                Dim val As Double
                                ' In Varia mode text with unit notation is converted to a plain
                                ' number in _unit; text that fails is returned unchanged.
                                If MeasurementConverter.TryParse(Me.Text, _unit, val) Then
                                    Return val.ToString
                                Else
                                    Return Me.Text
                                End If
                            Else
                                Return Me.Text
                            End If
                        Case Else
                            Return Me.Text
                    End Select
                Else
                    If _RangeOfValue = RangeValue.Text Then
                        Return ""
                    Else
                        Return "0"
                    End If
                End If
            Catch
                If _RangeOfValue = RangeValue.Text Then
                    Return ""
                Else
                    Return "0"
                End If
            End Try
        End Get
        Set(ByVal Value As String)
            Me.Text = Value
        End Set
    End Property

    Public ReadOnly Property NotError() As Boolean
        Get
            Return _Error = 0
        End Get
    End Property

    Public Property Unit() As MeasurementUnit
        Get
            Return _unit
        End Get
        Set(ByVal value As MeasurementUnit)
            ' Only a real change triggers conversion, so assigning the same unit twice leaves Min
            ' and Max as they are.
            If _unit Is Nothing OrElse Not _unit.Equals(value) Then
                _unit = value
                Me.SetMinMax()
            End If
        End Set
    End Property

    Private Sub SetMinMax()
        ' The first unit ever assigned is only recorded, because there is nothing to convert from
        ' yet.
        If Not _oldUnit Is Nothing And Not _unit Is Nothing Then
            ' The unit's type must be generic; a static Convert(value, fromUnit, toUnit) is looked
            ' up on its first type argument, which must have a parameterless constructor.
            Dim gType As System.Type = _unit.[GetType].GetGenericArguments(0)
            Dim o As Object = System.Activator.CreateInstance(gType)
            Dim m As System.Reflection.MethodInfo = o.[GetType].GetMethod("Convert", System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.FlattenHierarchy Or System.Reflection.BindingFlags.InvokeMethod)
            Dim args As Object() = New Object(2) {}
            args(0) = _Min
            args(1) = _oldUnit
            args(2) = _unit
            _Min = CDbl(m.Invoke(o, args))
            args(0) = _Max
            _Max = CDbl(m.Invoke(o, args))
        End If

        _oldUnit = _unit
    End Sub

    ''' <summary>
    ''' Enter and Escape never reach the base handler, so no KeyPress event fires for them; KeyDown
    ''' still handles both.
    ''' </summary>
    Protected Overrides Sub OnKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Select Case Convert.ToInt32(e.KeyChar)
            Case 13, 27 'handle enter and ESC  
                e.Handled = True
            Case Else
                MyBase.OnKeyPress(e)
        End Select

    End Sub

    Private Sub NumEdit_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Enter
        ' Selecting everything lets the first keystroke replace the old value.
        Me.Select(0, Text.Length)
        _Error = 0
        _PreText = Text
    End Sub

    Private Sub NumEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
        _Error = 0
        _PreText = Text
    End Sub

    Private Sub NumEdit_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Validating
        ' Hidden boxes and Text mode are never checked, so they cannot block a focus change.
        If Not Me.Visible Then Exit Sub
        Try
            If _RangeOfValue = RangeValue.Text Then
                Exit Sub
            End If
            ' Empty input becomes 0, or Min when Min is positive, e.g. Min 5 gives "5", which then
            ' passes the range check.
            If Me.Text = "" Then
                If _Min <= 0 Then
                    Me.Text = "0"
                End If
                If _Min > 0 Then
                    Me.Text = _Min.ToString
                End If
            End If
            Dim unitOK As Boolean = False
            ' In Varia mode text that already parses as a measurement skips formula evaluation.
            If _RangeOfValue = RangeValue.Varia Then
                unitOK = IsMeasurementUnit()
            End If
            If Not unitOK Then
                ADFormularParser.Obj.Formular = Text
                Dim value As Double = ADFormularParser.Obj.Result
                If ADFormularParser.Obj.IsError Then
                    e.Cancel = True
                    _Error = 130
                    Exit Sub
                Else
                    ' Only a computed expression is written back, e.g. "2*3" becomes "6"; integer
                    ' modes round it, so "7/2" becomes "4".
                    If ADFormularParser.Obj.IsOneValue = False Then
                        Select Case (_RangeOfValue)
                            Case RangeValue.Num_Integer, RangeValue.Num_IntegerPlus
                                Text = Math.Round(value).ToString("0")
                            Case RangeValue.Num_Real, RangeValue.Num_RealPlus, RangeValue.Varia
                                Text = value.ToString
                        End Select
                    End If
                End If
            End If

            Dim dblValue As Double
            If _RangeOfValue = RangeValue.Varia Then
                ' Varia without a unit stops here: no range check and no AfterChanged.
                If _unit Is Nothing Then
                    Exit Sub
                End If
                dblValue = MeasurementConverter.Parse(Text, _unit)
            Else
                dblValue = CDbl(Text)
            End If

            If dblValue < _Min Then
                MsgBox(Text & " < " & _Min.ToString & " !", MsgBoxStyle.Critical, "Eingabefehler")
                _Error = 110
            End If

            ' When both limits fail, this check runs second, so code 120 replaces 110.
            If dblValue > _Max Then
                MsgBox(Text & " > " & _Max.ToString & " !", MsgBoxStyle.Critical, "Eingabefehler")
                _Error = 120
            End If

            If _Error <> 0 Then
                e.Cancel = True
            Else
                If Me.Text <> _PreText Then
                    RaiseEvent AfterChanged(Me, System.EventArgs.Empty)
                End If
            End If
        Catch ex As System.Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True
        End Try

    End Sub

    Private Sub NumEdit_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        'zulässige Eingabewerte
        Changed = True
        If RangeOfValue = RangeValue.Text Or RangeOfValue = RangeValue.Varia Then
            'Im Textmodus alle Charakterwerte zulassen
        Else
            Select Case Asc(e.KeyChar) 'bestimmt Tastencode
            'Character zurücksetzen
                Case Keys.Back

                ' Decimal keys: integer modes reject them; a comma or period that is not the
                ' culture separator is replaced by the separator appended at the end of the text,
                ' and only when none is present yet.
                Case 44, 46 'Komma für Dezimalstelle darf vorkommen
                    If RangeOfValue = RangeValue.Num_Integer Or RangeOfValue = RangeValue.Num_IntegerPlus Then
                        e.Handled = True
                    Else
                        If e.KeyChar = _NumberDecimalSeparator = False Then
                            e.Handled = True
                            If (Text.IndexOf(_NumberDecimalSeparator) >= 0 And Text.IndexOf(_NumberDecimalSeparator) < Text.Length) = False Then
                                Me.AppendText(_NumberDecimalSeparator)
                            End If
                        End If
                    End If

                ' Apart from the decimal keys, nothing is suppressed here, so other characters
                ' pass and are left to Validating.
                Case 45 '"-" zulaessig nach * und/oder /
                Case 48 To 57 'Ziffern 0-9
            End Select
        End If
    End Sub

    Private Sub NumEdit_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                ' Up and Down move focus to the previous or next control, as Shift+Tab and Tab
                ' would.
                SendKeys.Send("+{TAB}")
            Case Keys.Down
                SendKeys.Send("{TAB}")
            Case Keys.Enter 'Autom. Tabulator nach Return
                SendKeys.Send("{TAB}")
            Case Keys.Escape
                ' Restores the snapshot taken on Enter or Click.
                Me.Text = _PreText
                RaiseEvent Cancel(Me, System.EventArgs.Empty)
        End Select

    End Sub

    ''' <summary>
    ''' Tries seven measurement types in fixed order and stops at the first that parses the text.
    ''' </summary>
    Private Function IsMeasurementUnit() As Boolean
        Dim linearValue As Linear = Nothing
        If Linear.TryParse(Me.Text, linearValue) Then
            Return True
        End If
        Dim surfaceValue As Surface = Nothing
        If Surface.TryParse(Me.Text, surfaceValue) Then
            Return True
        End If
        Dim lineLoadValue As Lineload = Nothing
        If Lineload.TryParse(Me.Text, lineLoadValue) Then
            Return True
        End If
        Dim pointLoadValue As Pointload = Nothing
        If Pointload.TryParse(Me.Text, pointLoadValue) Then
            Return True
        End If
        Dim distLoad As Distributedload = Nothing
        If Distributedload.TryParse(Me.Text, distLoad) Then
            Return True
        End If
        Dim linieMoment As LineMoment = Nothing
        If LineMoment.TryParse(Me.Text, linieMoment) Then
            Return True
        End If
        Dim pointMomentValue As PointMoment = Nothing
        If PointMoment.TryParse(Me.Text, pointMomentValue) Then
            Return True
        End If
        Return False
    End Function
End Class
