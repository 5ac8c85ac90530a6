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

    ''' <summary>Like Mono's printer controller, hands out one Graphics for every page of a job.</summary>
    Private Class OneGraphicsController
        Inherits PrintController
        Private ReadOnly page As New Bitmap(850, 1100)
        Private ReadOnly g As Graphics = Graphics.FromImage(page)
        Public ReadOnly ClipLeft As New List(Of Boolean)
        Public Overrides Function OnStartPage(document As PrintDocument, e As PrintPageEventArgs) As Graphics
            Return g
        End Function
        Public Overrides Sub OnEndPage(document As PrintDocument, e As PrintPageEventArgs)
            ClipLeft.Add(Not g.Clip.IsInfinite(g))
        End Sub
    End Class

    ''' <summary>
    ''' Print preview and printing (K1, K2): cPrinting draws frame, views with their turned dimension
    ''' lines, calculation, anchor details and input data page by page. Where all pages share one
    ''' Graphics (Mono's printer), no page leaves a clip that would cut the frame and body of the next.
    ''' </summary>
    <Fact>
    Public Sub Printing_ActivePositionGivesItsPages()
        NewBox(cInputData.enAnkertyp.LANLADEX_Kugelkopfanker_6000_)
        Dim printing As New cPrinting With {.PrintGroup = cPrinting.enPrintGroup.ActivePosition}
        Dim controller As New OneGraphicsController
        Dim doc As New PrintDocument With {.PrintController = controller}
        AddHandler doc.PrintPage, Sub(s, e) printing.Print(e)
        doc.Print()
        Assert.True(controller.ClipLeft.Count > 1)
        Assert.DoesNotContain(True, controller.ClipLeft)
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
