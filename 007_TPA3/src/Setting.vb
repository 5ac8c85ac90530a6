Imports System.Xml

Namespace Global.SellaVia

    ''' <summary>
    ''' The shared settings store of the SellaVia library. It keeps the layout of TPA3's cSettings
    ''' (DOCUMENT, then a user element, then nested section elements, then a key element with a
    ''' Value attribute) but has its own file and state, because TPA3 uses both stores side by side.
    ''' Load must run before any other member.
    ''' </summary>
    Public NotInheritable Class Setting

        Private Shared _FileName As String
        Private Shared _XMLDoc As New XmlDocument
        Private Shared _XmlNodeUSER As XmlNode

        ''' <summary>
        ''' An empty FileName means the .cfg file next to the executable. Any load failure starts an
        ''' empty DOCUMENT; the next Save then overwrites the file.
        ''' </summary>
        Public Shared Sub Load(ByVal FileName As String, ByVal UserName As String)
            _FileName = If(FileName = "", IO.Path.ChangeExtension(Application.ExecutablePath, ".cfg"), FileName)
            Try
                _XMLDoc.Load(_FileName)
            Catch
                _XMLDoc.LoadXml("<?xml version=""1.0"" encoding=""ISO-8859-1""?><DOCUMENT />")
            End Try
            _XmlNodeUSER = If(_XMLDoc.DocumentElement.SelectSingleNode(UserName), _
                              _XMLDoc.DocumentElement.AppendChild(_XMLDoc.CreateElement(UserName)))
        End Sub

        ''' <summary>
        ''' "View\Colors" is nested View and Colors elements; missing ones are created.
        ''' </summary>
        Public Shared Sub SetValue(ByVal Section As String, ByVal Key As String, ByVal Value As String)
            Dim node As XmlNode = _XmlNodeUSER
            For Each name As String In (Section & "\" & Key).Split("\"c)
                node = If(node.SelectSingleNode(name), node.AppendChild(_XMLDoc.CreateElement(name)))
            Next
            CType(node, XmlElement).SetAttribute("Value", Value)
        End Sub

        ''' <summary>
        ''' Returns DefaultValue if any section or the key is missing, otherwise the stored string.
        ''' </summary>
        Public Shared Function GetValue(ByVal Section As String, ByVal Key As String, _
                                        ByVal DefaultValue As Object) As Object
            Dim node As XmlNode = _XmlNodeUSER.SelectSingleNode(Section.Replace("\", "/") & "/" & Key)
            If node Is Nothing Then Return DefaultValue
            Return node.Attributes("Value").Value
        End Function

        ''' <summary>
        ''' Write errors are swallowed, as in cSettings.Save.
        ''' </summary>
        Public Shared Sub Save()
            Try
                _XMLDoc.Save(_FileName)
            Catch
            End Try
        End Sub

    End Class

End Namespace
