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

End Class
