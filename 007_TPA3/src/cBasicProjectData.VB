Imports System.Xml

Public Class cBasicProjectData : Implements IDisposable

    Private _ProjectFileName As String = ""
    Public Property ProjectFileName As String
        Get
            Return _ProjectFileName
        End Get
        Set(value As String)
            If value <> _ProjectFileName Then
                _ProjectFileName = value
            End If
        End Set
    End Property
    Private _ProjectInfo(2) As String
    Private _Address(1) As String
    Private _ProjectNumber As String
    Public Event Changed()
    <System.ComponentModel.Description("Bauvorhaben")>
    <System.ComponentModel.Category("Projekt")>
    Default Public Property ProjectInfo(Index As Byte) As String
        Get
            If Index > _ProjectInfo.GetUpperBound(0) Then
                Return "Error: Index > UpperBound"
            End If
            Return _ProjectInfo(Index)
        End Get
        Set(value As String)
            Dim OldValue As String = _ProjectInfo(Index)
            _ProjectInfo(Index) = value
            If _ProjectInfo(Index) <> OldValue Then
                RaiseEvent Changed()
            End If
        End Set
    End Property
    Public Property Address(Index As Byte) As String
        Get
            If Index > _Address.GetUpperBound(0) Then
                Return "Error: Index > UpperBound"
            End If
            Return _Address(Index)
        End Get
        Set(value As String)
            Dim OldValue As String = _Address(Index)
            _Address(Index) = value
            If _Address(Index) <> OldValue Then
                RaiseEvent Changed()
            End If
        End Set
    End Property
    <System.ComponentModel.Description("Projektnummer")>
    <System.ComponentModel.Category("Projekt")>
    Public Property ProjectNumber As String
        Get
            Return _ProjectNumber
        End Get
        Set(value As String)
            Dim OldValue As String = _ProjectNumber
            _ProjectNumber = value
            If _ProjectNumber <> OldValue Then
                RaiseEvent Changed()
            End If
        End Set
    End Property
    Public Sub LoadXML(node As System.Xml.XmlNode)
        If node IsNot Nothing Then
            For i As Integer = 0 To _ProjectInfo.GetLength(0) - 1
                _ProjectInfo(i) = meldeFen.cXMLWorks.GetValue(node.SelectSingleNode("ProjectInfo_Line" & i.ToString), "")
            Next
            For i As Integer = 0 To _Address.GetLength(0) - 1
                _Address(i) = meldeFen.cXMLWorks.GetValue(node.SelectSingleNode("Address_Line" & i.ToString), "")
            Next
            _ProjectNumber = meldeFen.cXMLWorks.GetValue(node.SelectSingleNode("ProjectNumber"), "")
        End If
    End Sub
    Public Function DataEquals(data As cBasicProjectData) As Boolean
        If data Is Nothing Then
            Return False
        End If
        For i As Integer = 0 To _ProjectInfo.Length - 1
            If Me.ProjectInfo(i) <> data.ProjectInfo(i) Then
                Return False
            End If
        Next

        For i As Integer = 0 To _Address.Length - 1
            If Me.Address(i) <> data.Address(i) Then
                Return False
            End If
        Next
        If Me.ProjectNumber <> data.ProjectNumber Then
            Return False
        End If
        Return True
    End Function

    Public Sub New()
        Clear()
    End Sub
    Public Sub Clear()
        For i As Integer = 0 To _ProjectInfo.GetUpperBound(0)
            _ProjectInfo(i) = String.Empty
        Next
        For i As Integer = 0 To _Address.GetUpperBound(0)
            _Address(i) = String.Empty
        Next
        _ProjectNumber = String.Empty
    End Sub
    Public Sub Load(ByRef XmlNode As System.Xml.XmlNode)
        If XmlNode Is Nothing = False Then
            For i As Integer = 0 To _ProjectInfo.GetUpperBound(0)
                _ProjectInfo(i) = (XmlNode.SelectSingleNode("BP_" & i.ToString).Attributes("value").Value)
            Next
            For i As Integer = 0 To _Address.GetUpperBound(0)
                _Address(i) = (XmlNode.SelectSingleNode("Adr_" & i.ToString).Attributes("value").Value)
            Next
            _ProjectNumber = (XmlNode.SelectSingleNode("PrNr").Attributes("value").Value)
        End If

    End Sub
    Public Function GetXML() As String
        Dim ResStr As String = "<Project>"
        For i As Integer = 0 To _ProjectInfo.GetUpperBound(0)
            ResStr = ResStr & "<ProjectInfo_Line" & i.ToString & " value=""" & _ProjectInfo(i).ToString & """ />"
        Next
        For i As Integer = 0 To _Address.GetUpperBound(0)
            ResStr = ResStr & "<Address_Line" & i.ToString & " value=""" & _Address(i).ToString & """ />"
        Next
        ResStr = ResStr & "<ProjectNumber value=""" & _ProjectNumber.ToString & """ />"
        ResStr = ResStr & "</Project>"
        Return ResStr
    End Function
    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub
End Class
