Imports TPA3
Imports Xunit

Public Class TPA3Tests

    Private Shared Function NewBox() As cDataBox
        Dim box As New cDataBox
        GetType(frmMain).GetField("_DataBox", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(TPA3.My.MyProject.Forms.frmMain, box)
        Return box
    End Function

    Private Shared Sub Dump(box As cDataBox)
        Dim r = box.LocalPosition.Results
        Dim i = box.LocalPosition.InputData
        Dim g = i.GetCurrentGeometry
        Console.WriteLine(i.ElementTyp.ToString & " L/B/D=" & g.BauteilLaenge & "/" & g.BauteilBreite & "/" & g.BauteilDicke & " n=" & i.AnkerAnzahl & " G=" & r.Gewicht & " S=" & r.Schwerpunkt.X & "," & r.Schwerpunkt.Y & "," & r.Schwerpunkt.Z & " AL=" & String.Join(";", r.AnkerLasten) & " W=" & String.Join(";", r.AnkerLasten_Werk) & " B=" & String.Join(";", r.AnkerLasten_Baustelle) & " GL=" & r.Gesamtlast_WerkAbheben & "/" & r.Gesamtlast_WerkTransport & "/" & r.Gesamtlast_Baustelle & " f=" & r.Seilneigungsfaktor)
        For Each a In i.AnkerLage
            Console.WriteLine("  anchor " & a.dX & "," & a.dY)
        Next
        Console.WriteLine("  marking=" & i.SelectedAnchorMarking)
    End Sub

    <Fact>
    Public Sub Probe()
        Dim box = NewBox()
        box.LocalPosition.InputData.ElementTyp = cInputData.enElementTyp.Wand_Standard
        Dump(box)
        box.LocalPosition.InputData.ElementTyp = cInputData.enElementTyp.Balken_Rechteck
        Dump(box)
        Dim g = box.LocalPosition.InputData.Geom_BalkenRechteck
        g.Punktlasten.AddLoad(New cPointLoad(1, 10, 400, 15, 1, g))
        box.Calculation.CalculateAnchorPositions_AutoMode()
        box.Calculation.Calculate()
        Dump(box)
    End Sub

End Class
