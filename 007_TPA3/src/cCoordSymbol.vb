' Draws a small axis legend in the bottom-left corner of the preview area, with the axis names and
' colours chosen for each view type. Both Draw overloads map a view type to three name and colour
' pairs and pass them to DrawCoordAxes. DrawCoordAxes mirrors the Y axis so drawing goes upward,
' draws the first two axes as arrows with labels, and places only the third name on the diagonal.
' DrawArrow draws the arrow heads and then resets the transform, so DrawCoordAxes saves and
' restores the transform state around each element.
Imports System.Drawing.Imaging
Imports System.Drawing
Imports System.Drawing.Drawing2D


Public Class cCoordSymbol
    Inherits cPreviewBase


    Sub New()

    End Sub

    ''' <summary>
    ''' Reads the view from the shared cPreviewBase.ViewType. Iso and Split draw nothing but still
    ''' reach the final ResetTransform. Any other value leaves through Exit Sub without touching the
    ''' transform.
    ''' </summary>
    Overloads Sub Draw()

        Dim c As Color
        c = Color.Black
        Dim AxeColor_1 As Color = Color.Green
        Dim AxeColor_2 As Color = Color.Blue
        Dim AxeColor_3 As Color = Color.Red

        Select Case cPreviewBase.ViewType
            Case cPreviewBase.enViewType.Top
                DrawCoordAxes("X", AxeColor_1, "Y", AxeColor_2, "Z", AxeColor_3)

            Case cPreviewBase.enViewType.Front
                ' Front view example: X (green) runs right, Z (red) runs up, and -Y (blue) appears
                ' only as the diagonal label.
                DrawCoordAxes("X", AxeColor_1, "Z", AxeColor_3, "-Y", AxeColor_2)

            Case cPreviewBase.enViewType.Right
                DrawCoordAxes("Y", AxeColor_2, "Z", AxeColor_3, "X", AxeColor_1)

            Case cPreviewBase.enViewType.Left
                DrawCoordAxes("-Y", AxeColor_2, "Z", AxeColor_3, "-X", AxeColor_1)

            Case cPreviewBase.enViewType.Iso

            Case cPreviewBase.enViewType.Split

            Case Else
                Exit Sub
        End Select

        cPreviewBase.g.ResetTransform()

    End Sub

    ''' <summary>
    ''' Uses the same mapping as the parameterless Draw, but for the view passed in rather than the
    ''' shared ViewType.
    ''' </summary>
    Overloads Sub Draw(ByVal localViewType As enViewType)

        Dim c As Color
        c = Color.Black
        Dim AxeColor_1 As Color = Color.Green
        Dim AxeColor_2 As Color = Color.Blue
        Dim AxeColor_3 As Color = Color.Red

        Select Case localViewType
            Case cPreviewBase.enViewType.Top
                DrawCoordAxes("X", AxeColor_1, "Y", AxeColor_2, "Z", AxeColor_3)

            Case cPreviewBase.enViewType.Front
                DrawCoordAxes("X", AxeColor_1, "Z", AxeColor_3, "-Y", AxeColor_2)

            Case cPreviewBase.enViewType.Right
                DrawCoordAxes("Y", AxeColor_2, "Z", AxeColor_3, "X", AxeColor_1)

            Case cPreviewBase.enViewType.Left
                DrawCoordAxes("-Y", AxeColor_2, "Z", AxeColor_3, "-X", AxeColor_1)

            Case cPreviewBase.enViewType.Iso

            Case cPreviewBase.enViewType.Split

            Case Else
                Exit Sub
        End Select

        cPreviewBase.g.ResetTransform()

    End Sub


    '------------------------------------------------------------------- 
    Private Sub DrawCoordAxes(ByVal axe1Name As String, ByVal axe1Color As Color, _
                              ByVal axe2Name As String, ByVal axe2Color As Color, _
                              ByVal axe3Name As String, ByVal axe3Color As Color)


        ' Moves the origin to the bottom-left corner of the preview area and mirrors Y, so
        ' positive y goes up from there. Every position below is measured from this corner.
        cPreviewBase.g.ResetTransform()
        cPreviewBase.g.TranslateTransform(cPreviewBase.PreviewAreaOffset.X, cPreviewBase.PreviewAreaOffset.Y + cPreviewBase.previewArea.Height)
        cPreviewBase.g.ScaleTransform(1, -1)

        ' This corner state is saved and restored between elements, so each axis and label starts
        ' from the same origin. That holds whatever later translations, rotations or DrawArrow's
        ' reset changed in between.
        gs = cPreviewBase.g.Save()


        Dim straightAxeLenght As Integer = 10
        Dim axeLenght As Integer = 50
        ' Labels sit beyond the arrow tip: 10 + 50 + 8 = 68 units from the corner along their
        ' axis.
        Dim axe3TextOffset As Integer = straightAxeLenght + axeLenght + 8
        Dim axeTextOffset As Integer = 8
        Dim stringFormatCenter As New StringFormat()

        stringFormatCenter.Alignment = StringAlignment.Center
        stringFormatCenter.LineAlignment = StringAlignment.Center

        Dim pAxe As Pen = Nothing

        Dim fontComponentTitle As New Font("Tahoma", 8)

        ' Both drawn axes start 10 units in from the corner on each side.
        cPreviewBase.g.TranslateTransform(straightAxeLenght, straightAxeLenght)

        '==== Axe #1 ====
        pAxe = New Pen(axe1Color)
        cPreviewBase.g.DrawLine(pAxe, 0, 0, axeLenght, 0)
        ' Places the arrow head at the tip (50, 0), pointing along +x.
        DrawArrow(New PointF(axeLenght, 0), pAxe, 6, 3)
        pAxe.Dispose()

        cPreviewBase.g.Restore(gs)

        gs = cPreviewBase.g.Save()

        cPreviewBase.g.TranslateTransform(axe3TextOffset, straightAxeLenght)
        ' Mirrors Y back so the label is not drawn upside down under the flipped transform.
        cPreviewBase.g.ScaleTransform(1, -1)
        Using brushAxe As New SolidBrush(axe1Color)
            cPreviewBase.g.DrawString(axe1Name, fontComponentTitle, brushAxe, 0, 0, stringFormatCenter)
        End Using

        cPreviewBase.g.Restore(gs)

        gs = cPreviewBase.g.Save()


        '==== axe #2 ====
        cPreviewBase.g.TranslateTransform(straightAxeLenght, straightAxeLenght)
        pAxe = New Pen(axe2Color)
        cPreviewBase.g.DrawLine(pAxe, 0, 0, 0, axeLenght)
        ' DrawArrow only draws heads pointing along +x. The origin is therefore moved to the tip
        ' (0, 50) and rotated 90 degrees, so the head points along this vertical axis.
        cPreviewBase.g.TranslateTransform(0, axeLenght)
        cPreviewBase.g.RotateTransform(90)
        DrawArrow(New PointF(0, 0), pAxe, 6, 3)
        pAxe.Dispose()

        cPreviewBase.g.Restore(gs)

        gs = cPreviewBase.g.Save()

        cPreviewBase.g.TranslateTransform(straightAxeLenght, axe3TextOffset)
        cPreviewBase.g.ScaleTransform(1, -1)
        Using brushAxe As New SolidBrush(axe2Color)
            cPreviewBase.g.DrawString(axe2Name, fontComponentTitle, brushAxe, 0, 0, stringFormatCenter)
        End Using

        cPreviewBase.g.Restore(gs)

        gs = cPreviewBase.g.Save()

        '==== axe #3 ====
        cPreviewBase.g.TranslateTransform(straightAxeLenght + axeTextOffset, straightAxeLenght + axeTextOffset)
        cPreviewBase.g.ScaleTransform(1, -1)
        Using brushAxe As New SolidBrush(axe3Color)
            cPreviewBase.g.DrawString(axe3Name, fontComponentTitle, brushAxe, 0, 0, stringFormatCenter)
        End Using

        ' Leaves the transform reset for whatever draws next.
        cPreviewBase.g.ResetTransform()

        fontComponentTitle.Dispose()
        stringFormatCenter.Dispose()

    End Sub

    ''' <summary>
    ''' Draws two strokes from ptAnchor back by height along x and out by width / 2 on either side.
    ''' With width 6 and height 3, an anchor at (50, 0) gives strokes to (47, -3) and (47, 3). The
    ''' transform is reset afterward, so callers must restore their own saved state before drawing
    ''' more.
    ''' </summary>
    Private Sub DrawArrow(ByVal ptAnchor As PointF, ByVal p As Pen, _
                              ByVal width As Single, ByVal height As Single)

        ptEnd.X = ptAnchor.X - height
        ptEnd.Y = ptAnchor.Y - (width / 2)
        cPreviewBase.g.DrawLine(p, ptAnchor, ptEnd)
        ptEnd.Y = ptAnchor.Y + (width / 2)
        cPreviewBase.g.DrawLine(p, ptAnchor, ptEnd)
        cPreviewBase.g.ResetTransform()

    End Sub

End Class
