Imports System.ComponentModel
Imports SellaVia.Measurement
Imports SellaVia.Windows
Imports Xunit

Public Class WindowsTests

    ''' <summary>
    ''' Runs NumEdit's Validating check; a message box that it opens is closed by a timer.
    ''' </summary>
    Private Class CheckedEdit
        Inherits NumEdit
        ''' <summary>
        ''' Raises Validating through OnValidating with a new CancelEventArgs and returns True when
        ''' validation did not cancel. A Forms timer ticks every 300 ms while the message box's
        ''' modal loop runs and closes every open form, which dismisses the box.
        ''' </summary>
        Public Function Check() As Boolean
            Dim e As New CancelEventArgs()
            Using t As New System.Windows.Forms.Timer With {.Interval = 300}
                AddHandler t.Tick, Sub()
                                       ' ToList copies OpenForms first, because closing a form
                                       ' changes that collection during the loop.
                                       For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                           f.Close()
                                       Next
                                   End Sub
                t.Start()
                OnValidating(e)
            End Using
            Return Not e.Cancel
        End Function
    End Class

    <Fact>
    Public Sub MeasurementConverter_ConvertsWithinOneQuantity()
        ' Text is converted into the target unit. A bare number such as "40" is taken as already
        ' in that unit. A force unit parsed into a length unit throws FormatException.
        Assert.Equal(200.0, MeasurementConverter.Parse("2 m", Linear.Centimeter), 9)
        Assert.Equal(1.5, MeasurementConverter.Parse("15mm", Linear.Centimeter), 9)
        Assert.Equal(40.0, MeasurementConverter.Parse("40", Linear.Centimeter), 9)
        Assert.Equal(2.5, MeasurementConverter.Parse("2500 N", Pointload.Kilonewton), 9)
        Assert.Throws(Of FormatException)(Function() MeasurementConverter.Parse("5 kN", Linear.Meter))
    End Sub

    <Fact>
    Public Sub NumEdit_UnitChangeConvertsLimits()
        Dim edit As New NumEdit With {.Min = 1, .Max = 10}
        edit.Unit = Linear.Meter
        ' Switching from meter to centimeter multiplies the limits by 100, so 1 and 10 become 100
        ' and 1000.
        edit.Unit = Linear.Centimeter
        Assert.Equal(100.0, edit.Min, 9)
        Assert.Equal(1000.0, edit.Max, 9)
    End Sub

    <Theory>
    <InlineData(NumEdit.RangeValue.Num_Real, "2+3*(4-1)", 11.0, True)>
    <InlineData(NumEdit.RangeValue.Num_Integer, "7/2", 4.0, True)>
    <InlineData(NumEdit.RangeValue.Varia, "250 cm", 2.5, True)>
    <InlineData(NumEdit.RangeValue.Num_Real, "2*", 0.0, False)>
    <InlineData(NumEdit.RangeValue.Num_Real, "-1", -1.0, False)>
    <InlineData(NumEdit.RangeValue.Num_Real, "5*30", 150.0, False)>
    Public Sub NumEdit_EvaluatesFormulaAndChecksRange(mode As NumEdit.RangeValue, text As String, expected As Double, ok As Boolean)
        ' With limits 0 to 100: integer mode turns 7/2 = 3.5 into 4, and "250 cm" becomes 2.5 m.
        ' "2*" fails to parse and leaves a value of 0. -1 is below Min, and 5*30 = 150 is above
        ' Max, yet Value still holds 150.
        Dim edit As New CheckedEdit With {.RangeOfValue = mode, .Min = 0, .Max = 100, .Text = text}
        edit.Unit = Linear.Meter
        Assert.Equal(ok, edit.Check())
        ' NotError is expected to agree with the outcome of Validating.
        Assert.Equal(ok, edit.NotError)
        Assert.Equal(expected, CDbl(edit.Value), 9)
    End Sub

End Class
