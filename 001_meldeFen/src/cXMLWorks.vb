' Reads values from XML nodes with fallback defaults and keeps a culture-derived decimal separator
' pair. The separator fields are Shared and stay empty until SetDecimalSeparator runs, so every
' instance reports the same pair.
Option Strict On
Option Explicit On

Imports System.Xml

''' <summary>
''' Summary description for cXMLWorks.
''' </summary>
Public Class cXMLWorks

  Shared _SourceDecimalSeparator As String = ""
  Shared _TargetDecimalSeparator As String = ""
  Shared _ConvertDecimalSeparator As Boolean = True

  Public ReadOnly Property SourceDecimalSeparator() As String
    Get
      Return _SourceDecimalSeparator
    End Get
  End Property

  Public ReadOnly Property TargetDecimalSeparator() As String
    Get
      Return _TargetDecimalSeparator
    End Get
  End Property

  ''' <summary>
  ''' With a current culture whose separator is ",", source becomes "." and target ","; any other
  ''' separator gives the reverse pair.
  ''' </summary>
  Public Shared Sub SetDecimalSeparator()
    If System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator = "," Then
      _SourceDecimalSeparator = "."
      _TargetDecimalSeparator = ","
    Else
      _SourceDecimalSeparator = ","
      _TargetDecimalSeparator = "."
    End If
  End Sub

  Public Shared Property ConvertDecimalSeparator() As Boolean
    Get
      Return _ConvertDecimalSeparator
    End Get
    Set(ByVal value As Boolean)
      _ConvertDecimalSeparator = value
    End Set
  End Property

  Public Shared Function GetValue(ByVal node As XmlNode, ByVal defaultValue As Object) As Object
    Dim myItem As Object = Nothing
    If Not node Is Nothing Then
      ' Only the first attribute is read, and the default applies only when the node itself is
      ' Nothing.
      If node.Attributes IsNot Nothing AndAlso node.Attributes.Count > 0 Then myItem = node.Attributes(0).Value Else myItem = node.Value
    Else
      myItem = defaultValue
    End If
    Return myItem
  End Function

  Public Shared Function GetValue(ByVal node As XmlNode, ByVal attributeName As String, ByVal defaultValue As Object) As Object
    Dim myItem As Object = Nothing
    If Not node Is Nothing Then
      Try
        ' A missing attribute makes ItemOf return Nothing, so reading Value throws and the Catch
        ' returns the default.
        myItem = node.Attributes.ItemOf(attributeName).Value
      Catch myEx As Exception
        myItem = defaultValue
      End Try
    Else
      myItem = defaultValue
    End If
    Return myItem
  End Function

End Class
