Imports System.Runtime.CompilerServices

Public Module StringExtensions

    ''' <summary>
    ''' Makes text safe inside an XML attribute value: &amp;, &lt;, &gt;, " and ' become entities.
    ''' The GetXML methods quote with ' and cDataBox.GetXML then turns every ' into ", so both
    ''' quote characters in the text must be escaped.
    ''' </summary>
    <Extension()>
    Public Function EscapeXMLChars(ByVal s As String) As String
        Return System.Security.SecurityElement.Escape(s)
    End Function

End Module
