Namespace Global.SellaVia.StringSplitter

    ''' <summary>
    ''' What SplitLine splits, and how: the text, the width a line may take when drawn with the font
    ''' on the given Graphics, and the split mode.
    ''' </summary>
    Public Class cStringSplitterParams

        Public Enum enSplitMode
            ''' <summary>By words; a word wider than MaxWidth is broken between characters.</summary>
            Auto
            ''' <summary>By words; a word wider than MaxWidth stands alone on its line.</summary>
            spWord
            ''' <summary>As spWord, but the text's own line breaks become spaces, so it flows as one paragraph.</summary>
            byWordReflow
        End Enum

        Friend ReadOnly Graphics As Graphics
        Friend ReadOnly Mode As enSplitMode
        Public Property TextLine As String
        Public Property MaxWidth As Single
        Public Property TextFont As Font

        Public Sub New(ByVal g As Graphics, ByVal textLine As String, ByVal maxWidth As Single, _
                       ByVal font As Font, ByVal mode As enSplitMode)
            Graphics = g
            Me.TextLine = textLine
            Me.MaxWidth = maxWidth
            TextFont = font
            Me.Mode = mode
        End Sub

    End Class

    Public Class cStringSplitter

        ''' <summary>
        ''' Splits p.TextLine into lines that each measure at most p.MaxWidth. The text's own line
        ''' breaks are kept (except in byWordReflow); an empty text gives one empty line.
        ''' </summary>
        Public Function SplitLine(ByVal p As cStringSplitterParams) As List(Of String)
            Dim lines As New List(Of String)
            Dim paragraphs() As String = If(p.TextLine, "").Split(New String() {vbCrLf, vbLf, vbCr}, StringSplitOptions.None)
            If p.Mode = cStringSplitterParams.enSplitMode.byWordReflow Then paragraphs = {String.Join(" ", paragraphs)}

            For Each paragraph As String In paragraphs
                Dim line As String = ""
                For Each word As String In paragraph.Split(" "c)
                    Dim candidate As String = If(line = "", word, line & " " & word)
                    If line <> "" AndAlso Not Fits(candidate, p) Then
                        lines.Add(line)
                        candidate = word
                    End If
                    If p.Mode = cStringSplitterParams.enSplitMode.Auto Then
                        ' Here candidate is a single word: cut off the longest head that fits.
                        Do While candidate.Length > 1 AndAlso Not Fits(candidate, p)
                            Dim n As Integer = candidate.Length - 1
                            Do While n > 1 AndAlso Not Fits(candidate.Substring(0, n), p)
                                n -= 1
                            Loop
                            lines.Add(candidate.Substring(0, n))
                            candidate = candidate.Substring(n)
                        Loop
                    End If
                    line = candidate
                Next
                lines.Add(line)
            Next
            Return lines
        End Function

        Private Shared Function Fits(ByVal s As String, ByVal p As cStringSplitterParams) As Boolean
            Return p.Graphics.MeasureString(s, p.TextFont).Width <= p.MaxWidth
        End Function

    End Class

End Namespace
