' Keeps per-user settings in one XML file, under an element named after the user below the
' document root. Load must run first: it opens the file or starts an empty document, then finds or
' creates the user element that SetValue, GetValue and Delete walk from. Sections are
' backslash-separated paths of nested elements, and each key is an element holding its text in a
' Value attribute. Changes stay in memory until Save writes the whole document back.
Imports System.Xml
Imports System.Security.Principal

Public Class cSettings

    Private Shared _FileName, _UserName As String
    Private Shared _XMLDoc As New XmlDocument
    Private Shared _XmlNodeUSER As XmlNode

    Public Sub New()

    End Sub

    Public Shared ReadOnly Property XMLDoc() As XmlDocument
        Get
            XMLDoc = _XMLDoc
        End Get
    End Property

    Public Shared Sub Load(Optional ByVal FileName As String = "", _
                           Optional ByVal UserName As String = "")

        If FileName = "" Then
            ' The whole path is upper-cased before the swap, so C:\App\Tool.exe becomes
            ' C:\APP\TOOL.cfg.
            _FileName = Application.ExecutablePath.ToUpper.Replace(".EXE", ".cfg")
        Else
            _FileName = FileName
        End If

        If UserName = "" Then
            ' Takes the Windows account name, drops everything up to the first backslash and
            ' strips ampersands, so DOMAIN\a&b becomes ab.
            _UserName = WindowsIdentity.GetCurrent.Name
            _UserName = _UserName.Substring(_UserName.IndexOf("\") + 1)
            _UserName = _UserName.Replace("&", "")
        Else
            _UserName = UserName
        End If

        Try
            _XMLDoc.Load(_FileName)
        Catch
            Dim s As String = "<?xml version='1.0' encoding='ISO-8859-1'?><DOCUMENT ></DOCUMENT>"
            _XMLDoc.LoadXml(s.Replace("'", Chr(34)))
        End Try

        ' The user name serves as the element name, looked up as a child of the root.
        _XmlNodeUSER = _XMLDoc.DocumentElement.SelectSingleNode(_UserName)
        If _XmlNodeUSER Is Nothing Then
            _XmlNodeUSER = _XMLDoc.DocumentElement.AppendChild(_XMLDoc.CreateElement(_UserName))
        End If

    End Sub

    Public Shared Sub SetValue(ByVal Section As String, ByVal Key As String, ByVal Value As String)

        Dim sections() As String = Section.Split("\")
        Dim sectionNode As XmlNode
        Dim objNode As XmlNode = Nothing
        Dim objNode2 As XmlNode
        Dim objElement As XmlElement
        Dim objAttribute As XmlAttribute
        sectionNode = _XmlNodeUSER

        ' Walks each section, creating elements that do not exist yet. For example,
        ' SetValue("A\B", "K", "1") yields elements A, B and K nested in that order, with K
        ' carrying Value 1.
        For i As Integer = 0 To sections.GetUpperBound(0)

            objNode = sectionNode.SelectSingleNode(sections(i))

            If objNode Is Nothing Then
                objElement = _XMLDoc.CreateElement(sections(i))
                sectionNode = sectionNode.AppendChild(objElement)
            Else
                sectionNode = objNode
            End If

        Next

        objNode2 = sectionNode.SelectSingleNode(Key)
        If objNode2 Is Nothing Then
            objElement = _XMLDoc.CreateElement(Key)
            objElement = sectionNode.AppendChild(objElement)
            objElement.SetAttribute("Value", Value)
        Else
            ' An existing key only has its Value attribute changed.
            objAttribute = objNode2.Attributes("Value")
            objAttribute.Value = Value
        End If

    End Sub

    ''' <summary>
    ''' Returns DefaultValue as soon as a section or the key is missing. Otherwise it returns the
    ''' stored attribute text as a string, not converted to the type of DefaultValue.
    ''' </summary>
    Public Shared Function GetValue(ByVal Section As String, ByVal Key As String, _
                                    ByVal DefaultValue As Object) As Object

        Dim sections() As String = Section.Split("\")
        Dim sectionNode As XmlNode
        Dim objNode, objNode2 As XmlNode
        Dim objElement As XmlElement
        Dim objAttribute As XmlAttribute
        sectionNode = _XmlNodeUSER

        For i As Integer = 0 To sections.GetUpperBound(0)

            objNode = sectionNode.SelectSingleNode(sections(i))
            If objNode Is Nothing Then
                Return DefaultValue
            Else
                sectionNode = objNode
            End If

        Next

        objNode2 = sectionNode.SelectSingleNode(Key)
        If objNode2 Is Nothing Then
            Return DefaultValue
        Else
            objAttribute = objNode2.Attributes("Value")
            Return objAttribute.Value
        End If

    End Function

    Public Shared Sub Save()
        ' Write errors are swallowed, so a failed save gives no sign and the in-memory changes
        ' remain.
        Try
            _XMLDoc.Save(_FileName)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Without a Key, the last section element is removed together with all keys and subsections
    ''' below it. With a Key, only that key element is removed. A missing section or key leaves the
    ''' document unchanged.
    ''' </summary>
    Public Shared Sub Delete(ByVal Section As String, Optional ByVal Key As String = "")

        Dim sections() As String = Section.Split("\")
        Dim sectionNode As XmlNode
        Dim objNode, objNode2 As XmlNode
        Dim objElement As XmlElement
        Dim objAttribute As XmlAttribute
        sectionNode = _XmlNodeUSER

        For i As Integer = 0 To sections.GetUpperBound(0)

            objNode = sectionNode.SelectSingleNode(sections(i))
            If objNode Is Nothing Then
                Exit Sub
            Else
                sectionNode = objNode
            End If

        Next

        If Key = "" Then

            Dim parentNode As XmlNode
            parentNode = sectionNode.ParentNode
            parentNode.RemoveChild(sectionNode)

        Else

            objNode2 = sectionNode.SelectSingleNode(Key)
            If objNode2 IsNot Nothing Then
                sectionNode.RemoveChild(objNode2)
                objNode2 = Nothing
            End If

        End If

    End Sub

End Class
