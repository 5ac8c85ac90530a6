Imports System.Globalization

''' <summary>
''' Evaluates the arithmetic typed into a numeric field: numbers in the current culture, + - * /,
''' signs and parentheses. One shared instance serves every control; setting Formular evaluates it.
''' </summary>
Public Class ADFormularParser
    ''' <summary>
    ''' All callers share this instance and its fields, so Result and IsError describe the last
    ''' Formular set on it.
    ''' </summary>
    Public Shared ReadOnly Obj As New ADFormularParser

    Private _text As String
    Private _pos As Integer
    Private _operations As Integer
    Private _result As Double
    Private _isError As Boolean

    Public WriteOnly Property Formular() As String
        Set(ByVal value As String)
            ' Spaces are removed before parsing, so "1 2" is read as 12 and "2 + 3" as 5.
            _text = value.Replace(" ", "")
            _pos = 0
            _operations = 0
            Try
                _result = ParseSum()
                ' Text left over also counts as an error: in "2)" the parse stops at ")" with _pos
                ' 1 of 2. Division by zero gives Infinity or NaN, which is caught here.
                _isError = _pos < _text.Length OrElse Double.IsNaN(_result) OrElse Double.IsInfinity(_result)
            Catch ex As FormatException
                _isError = True
            End Try
            ' A failed evaluation always reports Result 0.
            If _isError Then _result = 0
        End Set
    End Property

    Public ReadOnly Property Result() As Double
        Get
            Return _result
        End Get
    End Property

    Public ReadOnly Property IsError() As Boolean
        Get
            Return _isError
        End Get
    End Property

    ''' <summary>
    ''' True when the text was one plain number, False when it was an expression.
    ''' </summary>
    Public ReadOnly Property IsOneValue() As Boolean
        Get
            ' Every binary operator, sign and opening parenthesis counts as an operation: "5"
            ' gives 0, while "-5", "(5)" and "2+3" do not.
            Return Not _isError AndAlso _operations = 0
        End Get
    End Property

    ''' <summary>
    ''' Recursive descent: a sum of products of factors, so * and / bind tighter and operators of
    ''' one level apply left to right. For "2+3*4", ParseProduct returns 2, then + adds
    ''' ParseProduct's 3*4 = 12, giving 14.
    ''' </summary>
    Private Function ParseSum() As Double
        Dim value As Double = ParseProduct()
        While _pos < _text.Length AndAlso (_text(_pos) = "+"c OrElse _text(_pos) = "-"c)
            _operations += 1
            _pos += 1
            If _text(_pos - 1) = "+"c Then value += ParseProduct() Else value -= ParseProduct()
        End While
        Return value
    End Function

    Private Function ParseProduct() As Double
        Dim value As Double = ParseFactor()
        While _pos < _text.Length AndAlso (_text(_pos) = "*"c OrElse _text(_pos) = "/"c)
            _operations += 1
            _pos += 1
            If _text(_pos - 1) = "*"c Then value *= ParseFactor() Else value /= ParseFactor()
        End While
        Return value
    End Function

    Private Function ParseFactor() As Double
        ' Empty text or a trailing operator such as "3+" ends here, and the setter turns the
        ' exception into IsError.
        If _pos >= _text.Length Then Throw New FormatException()
        Select Case _text(_pos)
            Case "+"c, "-"c
                _operations += 1
                _pos += 1
                ' Signs recurse, so "--2" gives 2 and "-(1+2)" gives -3.
                Return If(_text(_pos - 1) = "-"c, -ParseFactor(), ParseFactor())
            Case "("c
                _operations += 1
                _pos += 1
                Dim value As Double = ParseSum()
                If _pos >= _text.Length OrElse _text(_pos) <> ")"c Then Throw New FormatException()
                _pos += 1
                Return value
        End Select
        Dim separator As String = NumberFormatInfo.CurrentInfo.NumberDecimalSeparator
        Dim start As Integer = _pos
        ' Scans digits and the culture's decimal separator. Text such as "1,2,3" in a comma
        ' culture, or a letter that leaves the slice empty, makes Double.Parse throw
        ' FormatException.
        While _pos < _text.Length AndAlso (Char.IsDigit(_text(_pos)) OrElse _text.Substring(_pos).StartsWith(separator))
            _pos += If(Char.IsDigit(_text(_pos)), 1, separator.Length)
        End While
        ' AllowDecimalPoint alone admits no sign, exponent or group separator; signs are already
        ' handled above.
        Return Double.Parse(_text.Substring(start, _pos - start), NumberStyles.AllowDecimalPoint, CultureInfo.CurrentCulture)
    End Function
End Class
