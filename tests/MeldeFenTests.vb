Imports System.Xml
Imports meldeFen
Imports Xunit

Public Class MeldeFenTests

    <Fact>
    Public Sub XMLWorks_GetValueReadsAttributeOrDefault()
        Dim doc As New XmlDocument()
        doc.LoadXml("<Pos Breite=""2.5""><Leer/></Pos>")
        Assert.Equal("2.5", cXMLWorks.GetValue(doc.DocumentElement, "Breite", "0"))
        Assert.Equal("0", cXMLWorks.GetValue(doc.DocumentElement, "Hoehe", "0"))
        Assert.Equal("2.5", cXMLWorks.GetValue(doc.DocumentElement, Nothing))
        Assert.Equal(7, cXMLWorks.GetValue(doc.SelectSingleNode("/Pos/Fehlt"), 7))
    End Sub

    Private Class Caption
        Inherits CaptionLabel
        Public Sub ClickAt(x As Integer)
            OnMouseMove(New MouseEventArgs(MouseButtons.None, 0, x, Height \ 2, 0))
            OnClick(EventArgs.Empty)
        End Sub
    End Class

    ' The close cross is 8 pixels wide with its right edge 10 pixels from the caption's right end:
    ' a click there reports it, a click elsewhere on the caption does not.
    <Fact>
    Public Sub CaptionLabel_CrossClickedOnlyOnTheCross()
        Using cap As New Caption With {.ActionIconType = CaptionLabel.enActionIcon.Cross, .Size = New Size(200, 21)}
            Dim clicks As Integer
            AddHandler cap.CrossClicked, Sub() clicks += 1
            cap.ClickAt(100)
            cap.ClickAt(186)
            Assert.Equal(1, clicks)
        End Using
    End Sub

End Class
