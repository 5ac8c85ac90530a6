Imports System.IO
Imports System.Reflection
Imports System.Runtime.Serialization
Imports TPA3
Imports Xunit
Imports ElementTyp = TPA3.cInputData.enElementTyp
Imports Ankertyp = TPA3.cInputData.enAnkertyp

''' <summary>
''' Anchor selection from tpa3.mdb (cSQL's saved queries through the OleDb stand-in), run by
''' cCalculation for frmMain.DataBox.LocalPosition as the program runs it. The main form is only
''' a holder for DataBox here; its window is never built.
''' </summary>
<Collection("TPA3")>
Public Class AnchorDatabaseTests
    Private Shared ReadOnly box As cDataBox = CreateDataBox()
    Private Shared ReadOnly calc As New cCalculation(box.LocalPosition)

    Private Shared Function CreateDataBox() As cDataBox
        Dim form As frmMain = DirectCast(FormatterServices.GetUninitializedObject(GetType(frmMain)), frmMain)
        TPA3.My.MyProject.Forms.m_frmMain = form
        ' No Calculation, so input changes do not recalculate into the unbuilt form.
        Dim newBox As New cDataBox With {.Calculation = Nothing}
        GetType(frmMain).GetField("_DataBox", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(form, newBox)
        Return newBox
    End Function

    Private Shared Function Calculate(element As ElementTyp, typ As Ankertyp, dicke As Single, breite As Single, klasse As Integer, Optional anzahl As Integer = 4) As cDataElement
        Dim pos As cDataElement = box.LocalPosition
        With pos.InputData
            .ElementTyp = element
            .Ankertyp = typ
            .SelectedAnchorMarking = ""
            .GetCurrentGeometry().BauteilDicke = dicke
            .GetCurrentGeometry().BauteilBreite = breite
            .Betonklasse_Werk = klasse
            .Betonklasse_Baustelle = klasse
            .AnkerAnzahl = anzahl
        End With
        calc.CalculateAnchorPositions_AutoMode()
        calc.Calculate()
        Return pos
    End Function

    Private Shared Function Column(pos As cDataElement, bewehrung As Boolean, name As String) As List(Of String)
        Dim ds As DataSet = If(bewehrung, pos.Results.dsSelAnchors_Bewehrung, pos.Results.dsSelAnchors_Ankerdetails)
        Return ds.Tables("SelectedAnchors").Rows.Cast(Of DataRow).Select(Function(r) r(name).ToString).ToList
    End Function

    ' Slab loads per anchor: 120 cm wide 22.5 kN, 250 cm wide 46.9 kN (20 cm thick), 58.6 kN (25 cm).
    ' TPA-FS carries 2.5 t: 20/25 kN (B15/B25), 5 t: 40/50, 10 t: 80; 10 t needs 245 mm of thickness.
    <Theory>
    <InlineData(20, 120, 15, "TPA-FS 5 t l=120")>
    <InlineData(20, 120, 25, "TPA-FS 2,5 t l=85")>
    <InlineData(20, 250, 25, "TPA-FS 5 t l=120")>
    <InlineData(20, 250, 15, "")>
    <InlineData(25, 250, 15, "TPA-FS 10 t l=200")>
    Public Sub SelectsTheSmallestAnchorThatCarriesTheLoadAndFits(dicke As Single, breite As Single, klasse As Integer, expected As String)
        Dim pos As cDataElement = Calculate(ElementTyp.Platte_Standard, Ankertyp.Obvotra_Spreizanker_TPA_FS, dicke, breite, klasse)

        Assert.Equal(expected, pos.InputData.SelectedAnchorMarking)
        Assert.Equal(expected, pos.Results.SelAnchorDetails.Artikelbezeichnung)
        If expected <> "" Then
            Assert.Equal(Column(pos, False, "Artikelbezeichnung_walzblank"), Column(pos, True, "Artikelbezeichnung"))
        End If
    End Sub

    ' KK 6000 5 t: 40 kN at 120 mm and 50 kN at 220 mm (B15); the working copy is spoilt first and
    ' restored from tpa3_org.mdb by ClearInterpolation, as at program start.
    <Theory>
    <InlineData(18, 46)>
    <InlineData(20, 48)>
    Public Sub InterpolatesTheLoadOverTheThickness(dicke As Single, expectedKN As Double)
        Dim spoil As Process = Process.Start(New ProcessStartInfo("sqlite3", Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "tpa3.mdb") &
            " ""UPDATE deha_6000_tab12 SET Zul_Tragf_bei_min_Plattendicke_Plattendicke_B2_mm = 999""") With {.UseShellExecute = False})
        spoil.WaitForExit()
        cCalculation.ClearInterpolation()

        Dim pos As cDataElement = Calculate(ElementTyp.Platte_Standard, Ankertyp.LANLADEX_Kugelkopfanker_6000_, dicke, 250, 15)

        Assert.Equal("KK-Anker 6000 5 t l=120", pos.InputData.SelectedAnchorMarking)
        Assert.Equal(expectedKN.ToString, Column(pos, True, "Tragfaehigkeit_Fzul_kN")(0))
    End Sub

    ' A wall thinner than every KK 6000 needs finds nothing in the first search; the second
    ' search leaves out the thickness.
    <Theory>
    <InlineData(7, "KK-Anker 6000 2,5 t l=85", False)>
    <InlineData(20, "KK-Anker 6000 5 t l=120", True)>
    Public Sub SecondSearchOnlyWhenTheFirstFindsNothing(dicke As Single, expected As String, validated As Boolean)
        Dim pos As cDataElement = Calculate(ElementTyp.Wand_Standard, Ankertyp.LANLADEX_Kugelkopfanker_6000_, dicke, 250, 15, 2)

        Assert.Equal(expected, pos.InputData.SelectedAnchorMarking)
        Assert.Equal(validated, cCalculation.IsAnchorHeightValidated_KKT6000)
    End Sub
End Class
