Imports System.IO
Imports System.Xml

Namespace Internal

    ''' <summary>
    ''' Speicher der Registrierschlüssel: eine XML-Datei. Jede Section ist ein Element, jeder Key
    ''' darin ein Element mit Attribut Value; ein SubKey (z.B. der Request-Key) ist ein Element
    ''' SubKey mit den Attributen Name und Value unter dem Key.
    ''' Ist m_FileName leer, so gilt SellaVia\SoftReg.xml im lokalen Anwendungsdatenordner.
    ''' </summary>
    Public Class Setting

        ''' <summary>
        ''' Load replaces an empty value with the default path and later loads keep it, so setting
        ''' this only has an effect before the first Load or Find.
        ''' </summary>
        Public Shared m_FileName As String = String.Empty
        ''' <summary>
        ''' One document for the whole process; Find and Save load it lazily when it has no root
        ''' yet, so callers need not call Load first.
        ''' </summary>
        Private Shared _XMLDoc As New XmlDocument

        Public Shared Sub Load()
            If m_FileName = "" Then
                m_FileName = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "SellaVia", "SoftReg.xml")
            End If
            ' Fehlt die Datei oder ist sie unlesbar, so beginnt ein leeres Dokument
            Try
                ' The fallback root DOCUMENT then receives the section elements that Find creates.
                _XMLDoc.Load(m_FileName)
            Catch
                _XMLDoc.LoadXml("<?xml version=""1.0"" encoding=""utf-8""?><DOCUMENT />")
            End Try
        End Sub

        Public Shared Sub Save()
            ' Without a load, m_FileName may still be empty and the document has no root; loading
            ' first gives both and keeps an existing file's content.
            If _XMLDoc.DocumentElement Is Nothing Then Load()
            ' CreateDirectory does nothing when the folder exists, and the default SellaVia folder
            ' may not exist before the first save.
            Directory.CreateDirectory(Path.GetDirectoryName(Path.GetFullPath(m_FileName)))
            _XMLDoc.Save(m_FileName)
        End Sub

        Public Shared Function GetValue(ByVal Section As String, ByVal Key As String, ByVal DefaultValue As Object) As Object
            Dim node As XmlElement = Find(False, Section, Key)
            ' A key whose element exists only to hold SubKey children has no Value attribute, so
            ' it reads as DefaultValue rather than as an empty string.
            If node Is Nothing OrElse Not node.HasAttribute("Value") Then Return DefaultValue
            Return node.GetAttribute("Value")
        End Function

        Public Shared Function GetValue(ByVal Section As String, ByVal Key As String, ByVal SubKey As String, ByVal DefaultValue As Object) As Object
            Dim node As XmlElement = Find(False, Section, Key, SubKey)
            ' Unlike the two-level overload, a found SubKey without a Value attribute returns an
            ' empty string, not DefaultValue.
            If node Is Nothing Then Return DefaultValue
            Return node.GetAttribute("Value")
        End Function

        Public Shared Sub SetValue(ByVal Section As String, ByVal Key As String, ByVal SubKey As String, ByVal Value As String)
            ' With create True, Find never returns Nothing. The change stays in memory until Save.
            Find(True, Section, Key, SubKey).SetAttribute("Value", Value)
        End Sub

        ' Entfernt den Key mit allen SubKeys
        Public Shared Sub Delete(ByVal Section As String, ByVal Key As String)
            Dim node As XmlElement = Find(False, Section, Key)
            ' The section element stays in place even when this was its last key.
            If node IsNot Nothing Then node.ParentNode.RemoveChild(node)
        End Sub

        Private Shared Function Find(ByVal create As Boolean, ByVal Section As String, ByVal Key As String, Optional ByVal SubKey As String = Nothing) As XmlElement
            If _XMLDoc.DocumentElement Is Nothing Then Load()
            Dim node As XmlElement = _XMLDoc.DocumentElement
            For Each name As String In New String() {Section, Key}
                ' The element indexer returns the first child element with that name, so among
                ' duplicate names only the first one is ever read or written.
                Dim child As XmlElement = node(name)
                If child Is Nothing Then
                    If Not create Then Return Nothing
                    child = node.AppendChild(_XMLDoc.CreateElement(name))
                End If
                node = child
            Next
            If SubKey Is Nothing Then Return node
            ' SubKeys are matched by their Name attribute, and the first match wins.
            For Each child As XmlElement In node.SelectNodes("SubKey")
                If child.GetAttribute("Name") = SubKey Then Return child
            Next
            ' On a read, a missing SubKey gives Nothing; the Section and Key elements were not
            ' created, because the walk above returns before creating anything when create is
            ' False.
            If Not create Then Return Nothing
            Dim subNode As XmlElement = _XMLDoc.CreateElement("SubKey")
            subNode.SetAttribute("Name", SubKey)
            Return node.AppendChild(subNode)
        End Function

    End Class

End Namespace
