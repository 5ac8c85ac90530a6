Imports System.Drawing.Printing
Imports SellaVia.HDPrintPreviewDialog
Imports Xunit

''' <summary>
''' Drives the print preview dialog with a document that stops after five pages, then checks the
''' page total label, the pages-layout combo, page navigation and zoom. Toolbar items are looked up
''' by name through Item, so each step acts as a user click would.
''' </summary>
Public Class PrintPreviewTests

    Private Shared Function Item(dlg As Form, name As String) As ToolStripItem
        Return CType(dlg.Controls.Find("ToolStrip1", True)(0), ToolStrip).Items(name)
    End Function

    <Fact>
    Public Sub Preview_CountsPagesAndNavigatesByLayout()
        Dim pages = 0
        Dim doc As New PrintDocument()
        ' The count is reset on BeginPrint because each preview run prints the document again.
        ' Without the reset, a second run would count on from 5, and the page texts and the stop
        ' after five would be wrong.
        AddHandler doc.BeginPrint, Sub() pages = 0
        AddHandler doc.PrintPage, Sub(s, e)
                                      pages += 1
                                      e.Graphics.DrawString("Seite " & pages, SystemFonts.DefaultFont, Brushes.Black, 50, 50)
                                      e.HasMorePages = pages < 5
                                  End Sub
        Using dlg As New HDPrintPreviewDialog With {.Document = doc}
            dlg.Show()
            ' Pumping messages lets the dialog finish generating the preview pages before the
            ' total is read.
            For i = 1 To 50
                Application.DoEvents()
            Next
            Assert.Equal(" / 5", Item(dlg, "tsLabelTotalPages").Text)
            CType(Item(dlg, "tsCboPagesLayout"), ToolStripComboBox).SelectedIndex = 3
            Assert.Equal(2, dlg.PrintPreviewControl.Rows)
            Assert.Equal(2, dlg.PrintPreviewControl.Columns)
            CType(Item(dlg, "tsCboPagesLayout"), ToolStripComboBox).SelectedIndex = 0
            Item(dlg, "tsBtnLastPage").PerformClick()
            ' StartPage is zero-based, so 4 is the fifth and last page, and Next then has nowhere
            ' to go.
            Assert.Equal(4, dlg.PrintPreviewControl.StartPage)
            Item(dlg, "tsBtnNextPage").PerformClick()
            Assert.Equal(4, dlg.PrintPreviewControl.StartPage)
            Item(dlg, "tsBtnPrevPage").PerformClick()
            Assert.Equal(3, dlg.PrintPreviewControl.StartPage)
            dlg.PrintPreviewControl.AutoZoom = False
            dlg.PrintPreviewControl.Zoom = 0.3
            Item(dlg, "tsBtnZoomIn").PerformClick()
            Assert.True(dlg.PrintPreviewControl.Zoom > 0.3)
            dlg.Close()
        End Using
    End Sub

End Class
