Imports System.Drawing.Printing
Imports TPA3
Imports Xunit

''' <summary>
''' Results panel and printing of the calculated default position (slab 5 × 2.5 × 0.2 m, four
''' anchors). The page frame reads frmMain.PrintDocument1, so the main form is one the designer built.
''' </summary>
<Collection("TPA3")>
Public Class OutputTests

    Private Shared Function NewBox(typ As cInputData.enAnkertyp) As cDataBox
        If TPA3.My.MyProject.Forms.m_frmMain?.PrintDocument1 Is Nothing Then TPA3.My.MyProject.Forms.m_frmMain = Nothing
        SellaVia.Setting.Load(IO.Path.Combine(IO.Path.GetTempPath(), "OutputTests.cfg"), "Default")
        Dim box As New cDataBox
        GetType(frmMain).GetField("_DataBox", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(TPA3.My.MyProject.Forms.frmMain, box)
        cPreviewBase.MyDataBox = box
        cResultsDisplay.imgList = New ImageList
        box.LocalPosition.InputData.Ankertyp = typ
        box.Calculation.CalculateAnchorPositions_AutoMode()
        box.Calculation.Calculate()
        Return box
    End Function

    ''' <summary>
    ''' Print preview (K2): cPrinting draws frame, views with their turned dimension lines,
    ''' calculation, anchor details and input data into a preview controller.
    ''' </summary>
    <Fact>
    Public Sub Printing_ActivePositionGivesItsPages()
        NewBox(cInputData.enAnkertyp.LANLADEX_Kugelkopfanker_6000_)
        Dim printing As New cPrinting With {.PrintGroup = cPrinting.enPrintGroup.ActivePosition}
        Dim preview As New PreviewPrintController
        Dim doc As New PrintDocument With {.PrintController = preview}
        AddHandler doc.PrintPage, Sub(s, e) printing.Print(e)
        doc.Print()
        Assert.True(preview.GetPreviewPageInfo().Length > 1)
    End Sub

    ''' <summary>
    ''' Reinforcement comparison (I3) when every anchor found is too long for the 20 cm slab: both
    ''' comparison sets are emptied together, so the grid stays unbound.
    ''' </summary>
    <Fact>
    Public Sub Results_ComparisonWithoutFittingAnchorStaysEmpty()
        Dim box = NewBox(cInputData.enAnkertyp.HD_HD_Anker_6360k_)
        Assert.Equal("", box.LocalPosition.InputData.SelectedAnchorMarking)
        cResultsDisplay.ResultsViewMode = cResultsDisplay.enResultsViewMode.currentPosition
        cResultsDisplay.DetailsViewMode = cResultsDisplay.enDetailsViewMode.vergleich_bewehrung
        Dim dgv As New DataGridView
        frmResults.RestoreDataSourceOfResultsTable(dgv)
        Assert.Null(dgv.DataSource)
    End Sub

End Class
