' Draws traverse beams in the preview's top view as thick lines between anchor positions from
' MyDataBox.LocalPosition.InputData, scaled by s and extended by AXE_OFFSET × s beyond the
' anchors. cGraphSymbol_Traverse draws a single beam when GehaengeTyp is Traverse.
' cGraphSymbol_DoppelTraverse, for DoppelTraverse, draws that same beam through the inherited
' DrawTraverse_TopView and then two cross beams, all with the one shared penSymbol.
Imports SellaVia.TPAInput
Imports System.Runtime.CompilerServices

Public Class cGraphSymbol_Traverse
    Inherits cPreviewBase

    ''' <summary>
    ''' Beam extension beyond the outer anchors before scaling; both draw methods multiply it by s
    ''' and convert it to Integer.
    ''' </summary>
    Public Const AXE_OFFSET As Integer = 20
    Public Const TRAVERSE_HEIGHT As Integer = 20
    Public Const TRAVERSE_WIDTH As Integer = 5
    Public Const TRAVERSE_OFFSET As Integer = 0
    Public Const DOUBLETRAVERSE_OFFSET As Integer = 2

    Public Shared penAxe As New Pen(Color.Blue)
    ''' <summary>
    ''' Shared by both classes; DrawTraverse_TopView sets its Width to 3, and that width stays for
    ''' every later use.
    ''' </summary>
    Public Shared penSymbol As New Pen(Color.Blue)
    Public Shared penBasic As New Pen(Color.Blue)
    Public Shared brushSymbol As New SolidBrush(Color.Cyan)


    ''' <summary>
    ''' Computes the beam line from anchor positions × s. Anchors are taken by fixed index, so
    ''' AnkerLage must hold as many entries as AnkerAnzahl implies. Any other AnkerAnzahl, or a
    ''' TraverseRichtung other than X or Y, leaves both points at (0, 0).
    ''' </summary>
    Protected Shared Sub DrawTraverse_TopView(s As Single)
        With MyDataBox.LocalPosition.InputData
            ' With s = 0.1 this is 2 (20 × 0.1).
            Dim OffsetX As Integer = (AXE_OFFSET * s)
            Dim startPoint As New PointF(0, 0)
            Dim endPoint As New PointF(0, 0)

            penSymbol.Width = 3 'Traverse etwas dicker zeichnen'
            If .AnkerAnzahl = 4 Then 'Slackliner'

                ' If anchors 0 and 2 share a Y position within 0.01, the beam runs straight from
                ' anchor 0 to anchor 3, extended at both ends along TraverseRichtung.
                If Math.Abs(.AnkerLage(0).dY - .AnkerLage(2).dY) < 0.01 Then 'Geht wahrscheinlich von Links nach Rechts '
                    If .TraverseRichtung = cInputData.enTraverseRichtung.X Then
                        startPoint.X = .AnkerLage(0).dX * s - Offsetx
                        startPoint.Y = .AnkerLage(0).dY * s
                        endPoint.X = .AnkerLage(3).dX * s + Offsetx
                        endPoint.Y = .AnkerLage(3).dY * s
                    ElseIf .TraverseRichtung = cInputData.enTraverseRichtung.Y Then
                        startPoint.X = .AnkerLage(0).dX * s
                        startPoint.Y = .AnkerLage(0).dY * s - Offsetx
                        endPoint.X = .AnkerLage(3).dX * s
                        endPoint.Y = .AnkerLage(3).dY * s + Offsetx
                    End If

                Else
                    ' Otherwise the beam runs along the midline between the anchor pairs. X
                    ' direction example: anchors (0,0), (1000,0), (0,500) and (1000,500) with s =
                    ' 0.1 give start (-2, 25) and end (102, 25).
                    If .TraverseRichtung = cInputData.enTraverseRichtung.X Then
                        startPoint.X = .AnkerLage(0).dX * s - Offsetx
                        startPoint.Y = ((.AnkerLage(2).dY - .AnkerLage(0).dY) / 2 + .AnkerLage(0).dY) * s
                        endPoint.X = .AnkerLage(1).dX * s + Offsetx
                        endPoint.Y = ((.AnkerLage(3).dY - .AnkerLage(1).dY) / 2 + .AnkerLage(1).dY) * s
                    ElseIf .TraverseRichtung = cInputData.enTraverseRichtung.Y Then
                        startPoint.X = ((.AnkerLage(1).dX - .AnkerLage(0).dX) / 2 + .AnkerLage(0).dX) * s
                        startPoint.Y = .AnkerLage(0).dY * s - Offsetx
                        endPoint.X = ((.AnkerLage(3).dX - .AnkerLage(2).dX) / 2 + .AnkerLage(2).dX) * s
                        endPoint.Y = .AnkerLage(2).dY * s + Offsetx
                    End If

                End If

            ' Two anchors: the beam runs from anchor 0 to anchor 1, extended by OffsetX at both
            ' ends.
            ElseIf .AnkerAnzahl = 2 Then 'Ein Balken - zwei Anker'
                If .TraverseRichtung = cInputData.enTraverseRichtung.X Then
                    startPoint.X = .AnkerLage(0).dX * s - Offsetx
                    startPoint.Y = .AnkerLage(0).dY * s
                    endPoint.X = .AnkerLage(1).dX * s + Offsetx
                    endPoint.Y = .AnkerLage(1).dY * s
                ElseIf .TraverseRichtung = cInputData.enTraverseRichtung.Y Then
                    startPoint.X = .AnkerLage(0).dX * s
                    startPoint.Y = .AnkerLage(0).dY * s - Offsetx
                    endPoint.X = .AnkerLage(1).dX * s
                    endPoint.Y = .AnkerLage(1).dY * s + Offsetx
                End If

            End If

            g.DrawLine(cGraphSymbol_Traverse.penSymbol, startPoint, endPoint)

        End With
    End Sub


    ''' <summary>
    ''' Does nothing unless GehaengeTyp is Traverse. Only the top view draws; Front and Right
    ''' produce nothing.
    ''' </summary>
    Public Shared Sub Draw(s As Single, view As enViewType)


        With MyDataBox.LocalPosition.InputData
            If .GehaengeTyp <> cInputData.enGehaengeTyp.Traverse Then Exit Sub

            Select Case view
                Case enViewType.Top
                    DrawTraverse_TopView(s)
                Case enViewType.Front
                Case enViewType.Right
            End Select

        End With
    End Sub
End Class

''' <summary>
''' Builds on cGraphSymbol_Traverse to reuse its constants, its pen and its top-view beam.
''' </summary>
Public Class cGraphSymbol_DoppelTraverse
    Inherits cGraphSymbol_Traverse

    ''' <summary>
    ''' Draws two cross beams, each between anchors that lie across TraverseRichtung and extended by
    ''' Offsetx at both ends, and only for four anchors. For X these run from 0 to 2 and from 1 to 3
    ''' along Y; for Y they run from 0 to 1 and from 2 to 3 along X.
    ''' </summary>
    Protected Shared Sub DrawDoppelTraverse(s As Single)
        With MyDataBox.LocalPosition.InputData
            Dim startPoint As New PointF(0, 0)
            Dim endPoint As New PointF(0, 0)
            Dim Offsetx As Integer = (AXE_OFFSET * s)

            If .AnkerAnzahl = 4 Then 'Slackliner'

                If .TraverseRichtung = cInputData.enTraverseRichtung.X Then

                    'Links'
                    startPoint.X = .AnkerLage(0).dX * s
                    startPoint.Y = .AnkerLage(0).dY * s - Offsetx
                    endPoint.X = .AnkerLage(2).dX * s
                    endPoint.Y = .AnkerLage(2).dY * s + Offsetx
                    g.DrawLine(cGraphSymbol_Traverse.penSymbol, startPoint, endPoint)

                    'Rechts'
                    startPoint.X = .AnkerLage(1).dX * s
                    startPoint.Y = .AnkerLage(1).dY * s - Offsetx
                    endPoint.X = .AnkerLage(3).dX * s
                    endPoint.Y = .AnkerLage(3).dY * s + Offsetx

                    g.DrawLine(cGraphSymbol_Traverse.penSymbol, startPoint, endPoint)

                ElseIf .TraverseRichtung = cInputData.enTraverseRichtung.Y Then

                    'oben'
                    startPoint.X = .AnkerLage(0).dX * s - Offsetx
                    startPoint.Y = .AnkerLage(0).dY * s
                    endPoint.X = .AnkerLage(1).dX * s + Offsetx
                    endPoint.Y = .AnkerLage(1).dY * s
                    g.DrawLine(cGraphSymbol_Traverse.penSymbol, startPoint, endPoint)

                    'unten'
                    startPoint.X = .AnkerLage(2).dX * s - Offsetx
                    startPoint.Y = .AnkerLage(2).dY * s
                    endPoint.X = .AnkerLage(3).dX * s + Offsetx
                    endPoint.Y = .AnkerLage(3).dY * s


                    g.DrawLine(cGraphSymbol_Traverse.penSymbol, startPoint, endPoint)
                End If
            End If


        End With
    End Sub


    ''' <summary>
    ''' Exits unless GehaengeTyp is DoppelTraverse. The order matters: DrawTraverse_TopView sets the
    ''' pen width to 3 before DrawDoppelTraverse uses the same pen.
    ''' </summary>
    Public Shared Sub Draw(s As Single)


        With MyDataBox.LocalPosition.InputData
            If .GehaengeTyp <> cInputData.enGehaengeTyp.DoppelTraverse Then Exit Sub
            DrawTraverse_TopView(s)
            DrawDoppelTraverse(s)

        End With
    End Sub
End Class
