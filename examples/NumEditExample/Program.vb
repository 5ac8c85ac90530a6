Imports SellaVia.Measurement
Imports SellaVia.Windows

''' <summary>
''' A NumEdit for a length in m (0 to 10): type a number, a formula such as 2*1.25 or a value with
''' a unit such as 250 cm, then press Tab or OK; the label shows the value in m.
''' </summary>
Module Program
    <STAThread>
    Sub Main()
        Dim form As New Form With {.Text = "NumEdit", .Width = 380, .Height = 170}
        Dim hint As New Label With {.Text = "Length in m (0 to 10): number, formula (2*1.25) or value with unit (250 cm)", .Left = 12, .Top = 12, .Width = 350, .Height = 32}
        Dim edit As New NumEdit With {.RangeOfValue = NumEdit.RangeValue.Varia, .Min = 0, .Max = 10, .Left = 12, .Top = 50, .Width = 150}
        edit.Unit = Linear.Meter
        Dim ok As New Button With {.Text = "OK", .Left = 175, .Top = 48}
        Dim result As New Label With {.Left = 12, .Top = 85, .Width = 350}
        AddHandler edit.AfterChanged, Sub() result.Text = edit.Text & " = " & edit.Value & " m"
        form.Controls.AddRange(New Control() {hint, edit, ok, result})
        Application.Run(form)
    End Sub
End Module
