' A text box that filters each keystroke by EditType, so float and int input stays parsable while
' the user types. Value reads the text as a number, falling back to 0, and writes it with at most
' five decimals. GetValue converts the raw text to any requested type.
Imports System.Globalization
''' <summary>
''' Text Box for the numerical input.
''' </summary>
Public Class NumEditNL
    Inherits System.Windows.Forms.TextBox

    Enum EditType
        [float] = 0
        [int]
        text
        varia
    End Enum

    Private _ValueType As EditType = EditType.float
    Private _NumberDecimalSeparator As Char = NumberFormatInfo.CurrentInfo.NumberDecimalSeparator

    Public Property ValueType() As EditType
        Get
            Return _ValueType
        End Get
        Set(ByVal Value As EditType)
            _ValueType = Value
        End Set
    End Property

    Public Property Value() As Double
        Get
            Dim result As Double
            ' Unparsable or empty text reads as 0.
            If Decimal.TryParse(Me.Text, result) Then
                Return result
            Else
                Return 0
            End If
        End Get
        Set(ByVal Value As Double)
            ' At most five decimals, trailing zeros dropped, e.g. 3.14159265 gives "3.14159" and
            ' 2.0 gives "2".
            Me.Text = Value.ToString("0.#####")
        End Set
    End Property

    Private Sub NumEdit2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Dim aDouble As Decimal
        Dim anInt As Integer
        ' Control characters such as Backspace always pass.
        If Not Char.IsControl(e.KeyChar) Then
            If _ValueType <> EditType.text And e.KeyChar = " " Then
                e.Handled = True
                Exit Sub
            End If


            Select Case _ValueType
                Case EditType.float
                    Select Case Asc(e.KeyChar) 'bestimmt Tastencode
                        Case 44, 46 'Komma für Dezimalstelle darf vorkommen
                            If e.KeyChar.Equals(_NumberDecimalSeparator) = False Then
                                ' Comma or period is rewritten to the culture's separator before
                                ' the parse check.
                                e.KeyChar = _NumberDecimalSeparator
                            End If
                    End Select

                    ' The check appends the key to the end of the whole text, not at the caret;
                    ' when all text is selected, or the box is empty, the key replaces it and is
                    ' checked alone.
                    If Me.SelectedText <> Me.Text Then
                        e.Handled = Not Decimal.TryParse(Me.Text & e.KeyChar, aDouble)
                    Else
                        If e.KeyChar <> "-" And e.KeyChar = _NumberDecimalSeparator = False Then
                            e.Handled = Not Decimal.TryParse(e.KeyChar, aDouble)
                        End If
                    End If

                Case EditType.int
                    If Me.SelectedText <> Me.Text Then
                        ' Trailing signs are allowed, so typing "-" after "12" is accepted because
                        ' "12-" parses as -12.
                        e.Handled = Not Integer.TryParse(Me.Text & e.KeyChar, NumberStyles.Integer Or NumberStyles.AllowTrailingSign, NumberFormatInfo.CurrentInfo, anInt)
                    Else
                        ' A lone "-" does not parse as Integer, so a minus is let through
                        ' as a first character.
                        If e.KeyChar <> "-" Then
                            e.Handled = Not Integer.TryParse(e.KeyChar, anInt)
                        End If
                    End If

            End Select
        End If
    End Sub

    Public Function GetValue(Of T)() As T
        ' Uses Convert.ChangeType, which throws when the text cannot be converted to T.
        Return CType(System.Convert.ChangeType(Me.Text, GetType(T)), T)
    End Function

    Private Sub NumEdit_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                SendKeys.Send("+{TAB}")
            Case Keys.Down
                SendKeys.Send("{TAB}")
            Case Keys.Enter 'Autom. Tabulator nach Return
                SendKeys.Send("{TAB}")
            ' Escape is caught but does nothing.
            Case Keys.Escape

        End Select

    End Sub

End Class
