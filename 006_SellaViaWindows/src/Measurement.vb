Imports System.Globalization
Imports System.Reflection

Namespace Global.SellaVia.Measurement

    ''' <summary>
    ''' A unit of one physical quantity: its symbol and how many base units one of it holds.
    ''' </summary>
    Public MustInherit Class MeasurementUnit
        Private ReadOnly _symbol As String
        ''' <summary>
        ''' The number of base units in one of this unit. Each quantity below has a base unit with
        ''' factor 1, such as Meter or KilonewtonPerMeter.
        ''' </summary>
        Private ReadOnly _factor As Double

        ''' <summary>
        ''' Only MeasurementUnit(Of T) derives from this class, and its constructor is Friend, so
        ''' units come from this assembly's quantity fields.
        ''' </summary>
        Protected Sub New(ByVal symbol As String, ByVal factor As Double)
            _symbol = symbol
            _factor = factor
        End Sub

        Public ReadOnly Property Symbol() As String
            Get
                Return _symbol
            End Get
        End Property

        Public ReadOnly Property Factor() As Double
            Get
                Return _factor
            End Get
        End Property

        ''' <summary>
        ''' The unit of the same quantity that ends the text after a number, or Nothing.
        ''' </summary>
        Friend MustOverride Function FindSibling(ByVal text As String, ByRef number As Double) As MeasurementUnit

        Public Overrides Function ToString() As String
            Return _symbol
        End Function
    End Class

    ''' <summary>
    ''' A unit of the quantity T. The units of T are the public Shared fields of T of this type.
    ''' </summary>
    Public NotInheritable Class MeasurementUnit(Of T As {Quantity, New})
        Inherits MeasurementUnit

        ''' <summary>
        ''' Friend, so the unit lists of the quantities below cannot be extended from outside the
        ''' assembly.
        ''' </summary>
        Friend Sub New(ByVal symbol As String, ByVal factor As Double)
            MyBase.New(symbol, factor)
        End Sub

        ''' <summary>
        ''' Splits text such as "2,5 cm" or "250mm" (number in the current culture) into the number
        ''' and its unit; the longest symbol is tried first, so "mm" wins over "m".
        ''' </summary>
        Friend Shared Function Find(ByVal text As String, ByRef number As Double) As MeasurementUnit(Of T)
            ' The query is deferred, so the reflection over T's public Shared fields runs again on
            ' each call. It is sorted with the longest symbol first.
            Dim units = From f In GetType(T).GetFields(BindingFlags.Public Or BindingFlags.Static)
                        Where f.FieldType Is GetType(MeasurementUnit(Of T))
                        Select u = CType(f.GetValue(Nothing), MeasurementUnit(Of T))
                        Order By u.Symbol.Length Descending
            ' Outer spaces are dropped; a space between the number and the symbol is left to
            ' NumberStyles.Float, which allows trailing white space.
            text = text.Trim()
            For Each u As MeasurementUnit(Of T) In units
                ' The match is ordinal and case-sensitive. For "5kN", kN is tried before N; N
                ' would leave "5k", which does not parse, and the loop would go on to the next
                ' unit.
                If text.EndsWith(u.Symbol, StringComparison.Ordinal) AndAlso _
                   Double.TryParse(text.Substring(0, text.Length - u.Symbol.Length), NumberStyles.Float, CultureInfo.CurrentCulture, number) Then
                    Return u
                End If
            Next
            ' Reached when no symbol ends the text or no remaining number parses; number then
            ' carries no usable value.
            Return Nothing
        End Function

        ''' <summary>
        ''' Lets code that holds only the non-generic unit search the units of that unit's own
        ''' quantity.
        ''' </summary>
        Friend Overrides Function FindSibling(ByVal text As String, ByRef number As Double) As MeasurementUnit
            Return Find(text, number)
        End Function
    End Class

    ''' <summary>
    ''' A value with its unit; base class of the quantity types.
    ''' </summary>
    Public MustInherit Class Quantity
        Public Property Value As Double
        Public Property Unit As MeasurementUnit

        ''' <summary>
        ''' Converts a value between two units of the same quantity.
        ''' </summary>
        Public Shared Function Convert(ByVal value As Double, ByVal fromUnit As MeasurementUnit, ByVal toUnit As MeasurementUnit) As Double
            ' Units of different quantities have different closed generic types, so mixing Linear
            ' and Surface throws, with a message such as "cm -> m²".
            If fromUnit.GetType() IsNot toUnit.GetType() Then
                Throw New ArgumentException(fromUnit.Symbol & " -> " & toUnit.Symbol)
            End If
            ' Converts through the base unit. For 250 mm to m: 250 * 0.001 / 1 = 0.25; for 2.5 cm
            ' to mm: 2.5 * 0.01 / 0.001 = 25.
            Return value * fromUnit.Factor / toUnit.Factor
        End Function

        ''' <summary>
        ''' The New constraint lets it build the quantity. Text without one of T's symbols, such as
        ''' a plain "250", returns False.
        ''' </summary>
        Protected Shared Function TryParseAs(Of T As {Quantity, New})(ByVal text As String, ByRef result As T) As Boolean
            Dim number As Double
            Dim u As MeasurementUnit(Of T) = MeasurementUnit(Of T).Find(text, number)
            If u Is Nothing Then Return False
            ' Value stays in the unit that was found and is not converted to the base unit.
            result = New T With {.Value = number, .Unit = u}
            Return True
        End Function
    End Class

    Public Class Linear
        Inherits Quantity
        Public Shared ReadOnly Millimeter As New MeasurementUnit(Of Linear)("mm", 0.001)
        Public Shared ReadOnly Centimeter As New MeasurementUnit(Of Linear)("cm", 0.01)
        Public Shared ReadOnly Meter As New MeasurementUnit(Of Linear)("m", 1)

        Public Overloads Shared Function TryParse(ByVal text As String, ByRef result As Linear) As Boolean
            Return TryParseAs(Of Linear)(text, result)
        End Function
    End Class

    Public Class Surface
        Inherits Quantity
        ''' <summary>
        ''' The square of the linear factor: 0.01² = 0.0001.
        ''' </summary>
        Public Shared ReadOnly SquareCentimeter As New MeasurementUnit(Of Surface)("cm²", 0.0001)
        Public Shared ReadOnly SquareMeter As New MeasurementUnit(Of Surface)("m²", 1)

        Public Overloads Shared Function TryParse(ByVal text As String, ByRef result As Surface) As Boolean
            Return TryParseAs(Of Surface)(text, result)
        End Function
    End Class

    Public Class Lineload
        Inherits Quantity
        ''' <summary>
        ''' Based on kN/m, so N/m is 0.001 of the base. The other load and moment types follow the
        ''' same N-to-kN ratio.
        ''' </summary>
        Public Shared ReadOnly NewtonPerMeter As New MeasurementUnit(Of Lineload)("N/m", 0.001)
        Public Shared ReadOnly KilonewtonPerMeter As New MeasurementUnit(Of Lineload)("kN/m", 1)

        Public Overloads Shared Function TryParse(ByVal text As String, ByRef result As Lineload) As Boolean
            Return TryParseAs(Of Lineload)(text, result)
        End Function
    End Class

    Public Class Pointload
        Inherits Quantity
        Public Shared ReadOnly Newton As New MeasurementUnit(Of Pointload)("N", 0.001)
        Public Shared ReadOnly Kilonewton As New MeasurementUnit(Of Pointload)("kN", 1)

        Public Overloads Shared Function TryParse(ByVal text As String, ByRef result As Pointload) As Boolean
            Return TryParseAs(Of Pointload)(text, result)
        End Function
    End Class

    Public Class Distributedload
        Inherits Quantity
        Public Shared ReadOnly NewtonPerSquareMeter As New MeasurementUnit(Of Distributedload)("N/m²", 0.001)
        Public Shared ReadOnly KilonewtonPerSquareMeter As New MeasurementUnit(Of Distributedload)("kN/m²", 1)

        Public Overloads Shared Function TryParse(ByVal text As String, ByRef result As Distributedload) As Boolean
            Return TryParseAs(Of Distributedload)(text, result)
        End Function
    End Class

    Public Class LineMoment
        Inherits Quantity
        Public Shared ReadOnly NewtonMeterPerMeter As New MeasurementUnit(Of LineMoment)("Nm/m", 0.001)
        Public Shared ReadOnly KilonewtonMeterPerMeter As New MeasurementUnit(Of LineMoment)("kNm/m", 1)

        Public Overloads Shared Function TryParse(ByVal text As String, ByRef result As LineMoment) As Boolean
            Return TryParseAs(Of LineMoment)(text, result)
        End Function
    End Class

    Public Class PointMoment
        Inherits Quantity
        Public Shared ReadOnly NewtonMeter As New MeasurementUnit(Of PointMoment)("Nm", 0.001)
        Public Shared ReadOnly KilonewtonMeter As New MeasurementUnit(Of PointMoment)("kNm", 1)

        Public Overloads Shared Function TryParse(ByVal text As String, ByRef result As PointMoment) As Boolean
            Return TryParseAs(Of PointMoment)(text, result)
        End Function
    End Class

    ''' <summary>
    ''' Reads text as a value in a given unit: a plain number is taken to be in that unit, a number
    ''' followed by another unit of the same quantity is converted.
    ''' </summary>
    Public NotInheritable Class MeasurementConverter
        ''' <summary>
        ''' Private, because the class only has Shared members.
        ''' </summary>
        Private Sub New()
        End Sub

        Public Shared Function TryParse(ByVal text As String, ByVal unit As MeasurementUnit, ByRef value As Double) As Boolean
            ' A plain number is taken as already being in unit, with no conversion.
            If Double.TryParse(text, NumberStyles.Float, CultureInfo.CurrentCulture, value) Then Return True
            Dim number As Double
            ' For example, "2,5 cm" with unit Millimeter in a comma culture finds Centimeter and
            ' 2.5, which Convert turns into 25.
            Dim fromUnit As MeasurementUnit = unit.FindSibling(text, number)
            ' Text with a unit of another quantity, such as "3 kN" for a Linear unit, finds no
            ' sibling and gives False.
            If fromUnit Is Nothing Then Return False
            value = Quantity.Convert(number, fromUnit, unit)
            Return True
        End Function

        Public Shared Function Parse(ByVal text As String, ByVal unit As MeasurementUnit) As Double
            Dim value As Double
            If Not TryParse(text, unit, value) Then
                ' The message quotes the text and the expected unit's symbol.
                Throw New FormatException("'" & text & "' ist kein Wert in " & unit.Symbol & ".")
            End If
            Return value
        End Function
    End Class

End Namespace
