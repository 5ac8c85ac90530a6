' Draws red selection corners around an item on the shared graphics g. One overload frames a box
' of the given size centred on the current origin; the other frames a rectangle given in current
' coordinates, with its corners pushed outward.
Imports SellaVia.TPAInput
Imports System.Runtime.CompilerServices

Public Class cGraphSymbol_ItemSelection
    Inherits cPreviewBase

    ''' <summary>
    ''' Leg length of the corner marks in the centred overload.
    ''' </summary>
    Private Const CORNER_WIDTH As Single = 4
    ''' <summary>
    ''' How far the legs of the rectangle overload reach back inside the rectangle's edge: 12, so
    ''' each leg is 14 long once the offset is added.
    ''' </summary>
    Private Const CORNER_WIDTH2 As Single = 3 * CORNER_WIDTH
    ''' <summary>
    ''' Gap by which the rectangle overload pushes each corner outward from the rectangle.
    ''' </summary>
    Private Const CORNER_OFFSET As Single = 2

    Public Shared penSymbol As New Pen(Color.Red)


    ''' <summary>
    ''' Each corner gets two legs of CORNER_WIDTH pointing toward the box centre. A 20 × 10 box has
    ''' its first corner at (-10, -5), with legs ending at (-10, -1) and (-6, -5). Boxes smaller
    ''' than 8 in a dimension make opposite legs overlap.
    ''' </summary>
    Public Shared Sub Draw(ByVal bBoxSize As SizeF)
        g.DrawLine(penSymbol, -bBoxSize.Width / 2, -bBoxSize.Height / 2, -bBoxSize.Width / 2, -bBoxSize.Height / 2 + CORNER_WIDTH)
        g.DrawLine(penSymbol, -bBoxSize.Width / 2, -bBoxSize.Height / 2, -bBoxSize.Width / 2 + CORNER_WIDTH, -bBoxSize.Height / 2)

        g.DrawLine(penSymbol, -bBoxSize.Width / 2, +bBoxSize.Height / 2, -bBoxSize.Width / 2, +bBoxSize.Height / 2 - CORNER_WIDTH)
        g.DrawLine(penSymbol, -bBoxSize.Width / 2, +bBoxSize.Height / 2, -bBoxSize.Width / 2 + CORNER_WIDTH, +bBoxSize.Height / 2)

        g.DrawLine(penSymbol, +bBoxSize.Width / 2, +bBoxSize.Height / 2, +bBoxSize.Width / 2, +bBoxSize.Height / 2 - CORNER_WIDTH)
        g.DrawLine(penSymbol, +bBoxSize.Width / 2, +bBoxSize.Height / 2, +bBoxSize.Width / 2 - CORNER_WIDTH, +bBoxSize.Height / 2)

        g.DrawLine(penSymbol, +bBoxSize.Width / 2, -bBoxSize.Height / 2, +bBoxSize.Width / 2, -bBoxSize.Height / 2 + CORNER_WIDTH)
        g.DrawLine(penSymbol, +bBoxSize.Width / 2, -bBoxSize.Height / 2, +bBoxSize.Width / 2 - CORNER_WIDTH, -bBoxSize.Height / 2)
    End Sub

    ''' <summary>
    ''' Corners sit CORNER_OFFSET outside the rectangle: for (0, 0, 40, 30) they are (-2, -2), (-2,
    ''' 32), (42, 32) and (42, -2), and the first legs end at (-2, 12) and (12, -2). Below 24 in
    ''' width or height, opposite legs overlap.
    ''' </summary>
    Public Shared Sub Draw(ByVal rect As RectangleF)
        With rect
            g.DrawLine(penSymbol, .X - CORNER_OFFSET, .Y - CORNER_OFFSET, .X - CORNER_OFFSET, .Y + CORNER_WIDTH2)
            g.DrawLine(penSymbol, .X - CORNER_OFFSET, .Y - CORNER_OFFSET, .X + CORNER_WIDTH2, .Y - CORNER_OFFSET)

            g.DrawLine(penSymbol, .X - CORNER_OFFSET, .Y + CORNER_OFFSET + .Height, .X - CORNER_OFFSET, .Y + .Height - CORNER_WIDTH2)
            g.DrawLine(penSymbol, .X - CORNER_OFFSET, .Y + CORNER_OFFSET + .Height, .X + CORNER_WIDTH2, .Y + CORNER_OFFSET + .Height)

            g.DrawLine(penSymbol, .X + CORNER_OFFSET + .Width, .Y + CORNER_OFFSET + .Height, .X + CORNER_OFFSET + .Width, .Y + .Height - CORNER_WIDTH2)
            g.DrawLine(penSymbol, .X + CORNER_OFFSET + .Width, .Y + CORNER_OFFSET + .Height, .X + .Width - CORNER_WIDTH2, .Y + CORNER_OFFSET + .Height)

            g.DrawLine(penSymbol, .X + CORNER_OFFSET + .Width, .Y - CORNER_OFFSET, .X + CORNER_OFFSET + .Width, .Y + CORNER_WIDTH2)
            g.DrawLine(penSymbol, .X + CORNER_OFFSET + .Width, .Y - CORNER_OFFSET, .X + .Width - CORNER_WIDTH2, .Y - CORNER_OFFSET)
        End With
    End Sub

End Class
