' Provides the shared drawing context and mouse handling for element previews that derived classes
' render by overriding Draw and the mouse methods. The Graphics, preview rectangle, scale, view
' type and data box are shared, so every preview instance draws into the same surface and state.
' Shared events carry drawing origins and the selected graphics object; instances store them
' through their own handlers. During a left-button drag, MouseMove maps the cursor into the
' element's coordinate system and then raises an event so the surface is redrawn.
Imports System.Drawing.Drawing2D


Public Class cPreviewBase

    Public Shared MyDataBox As cDataBox
    Public Shared Property ViewType As enViewType = enViewType.Top
    Public Shared Property g As Graphics
    ''' <summary>
    ''' Read-only outside, but filled through its backing field by the DrawingSurface setter, so
    ''' DrawingSurface must be assigned before any drawing that uses the area's width or height.
    ''' </summary>
    Public Shared ReadOnly Property previewArea As RectangleF
    Public Shared _s As Single
    Public Shared Property s As Single
        Get
            Return _s
        End Get
        Set(value As Single)
            _s = value
        End Set
    End Property
    Private Shared _DrawingSurface As RectangleF
    Public Shared Property DrawingSurface
        Get
            Return _DrawingSurface
        End Get
        Set(value)
            ' A Form or Panel gives its position in the parent plus its outer size; a Rectangle
            ' converts to RectangleF, and any other value, including Nothing, yields an empty
            ' rectangle of zero size.
            If TypeOf value Is System.Windows.Forms.Form Then
                Dim frm As System.Windows.Forms.Form = value
                _previewArea = New RectangleF(frm.Left, frm.Top, frm.Width, frm.Height)
            ElseIf TypeOf value Is System.Windows.Forms.Panel Then
                Dim pnl As System.Windows.Forms.Panel = value
                _previewArea = New RectangleF(pnl.Left, pnl.Top, pnl.Width, pnl.Height)
            ElseIf TypeOf value Is Rectangle Then
                _previewArea = CType(value, Rectangle)
            ElseIf TypeOf value Is RectangleF Then
                _previewArea = CType(value, RectangleF)
            Else
                _previewArea = Nothing
            End If
        End Set
    End Property
    ''' <summary>
    ''' Top-left corner at which the view name is placed; DrawViewName adds it to the margin.
    ''' </summary>
    Public Shared Property PreviewAreaOffset As PointF = New PointF(0, 0)
    Protected ptStart As PointF = New PointF(0, 0)
    Protected ptEnd As PointF = New PointF(0, 0)
    Protected Shared penLine As New Pen(Color.Black)
    Protected Shared penDimLine As New Pen(Color.Black, 0.5)
    Protected Shared brushFilling As New SolidBrush(Color.FromArgb(211, 211, 202))
    Protected Shared brushText As New SolidBrush(Color.Black)
    Protected path As New GraphicsPath
    Protected BBoxMargin As Integer = 25
    Protected MyBBox As New RectangleF(0, 0, 1, 1)
    Protected gs As Drawing2D.GraphicsState
    Public Shared gsNull As Drawing2D.GraphicsState
    ''' <summary>
    ''' Origins of the plate and wall coordinate systems as last raised through the matching events;
    ''' MouseMove translates by them before inverting.
    ''' </summary>
    Protected ptNull_TOP_Platte As PointF = New PointF(0, 0)
    Protected ptNull_TOP_Wand As PointF = New PointF(0, 0)
    Protected objSelectedGraphics As Object = Nothing
    Protected ptMousePrevious As PointF = PointF.Empty
    Protected ptMouseCurrent As PointF = PointF.Empty
    Protected ptMouseMoveBegin As PointF = PointF.Empty
    Protected bMoving As Boolean = False
    Protected sizMouseDelta As SizeF = New SizeF(0, 0)

    'regulierbare Eigenschaften:
    Public DetailViewType As enViewType = enViewType.Right
    Public Shared DataSectionName As String = ""
    Protected DimensionLinesMargin As Integer
    Public Shared ViewNamePosition As Integer = 1

    Public Enum enViewType
        Top = 0
        Front = 1
        Left = 2
        Right = 3
        Back = 4
        Bottom = 5
        Iso = 6
        Split = 7
    End Enum

    Public Shared Event NullChanged_TOP_Platte(ptNull As PointF)
    Public Shared Event NullChanged_TOP_Wand(ptNull As PointF)
    Public Shared Event SelectedGraphicsChanged(sender As Object)
    Public Shared Event InvalidateDrawingSurface(sender As Object)
    Protected Sub FireNullChanged_TOP_Platte(ptNull As PointF)
        RaiseEvent NullChanged_TOP_Platte(ptNull)
    End Sub
    Protected Sub FireNullChanged_TOP_Wand(ptNull As PointF)
        RaiseEvent NullChanged_TOP_Wand(ptNull)
    End Sub
    Protected Sub FireSelectedGraphicsChanged(sender As Object)
        RaiseEvent SelectedGraphicsChanged(sender)
    End Sub
    Protected Sub FireInvalidateDrawingSurface(sender As Object)
        RaiseEvent InvalidateDrawingSurface(sender)
    End Sub

    ''' <summary>
    ''' Each raised origin is copied into the instance field here, so derived classes only need to
    ''' fire the event to update it.
    ''' </summary>
    Private Sub cPreviewBase_NullChanged_TOP_Platte(ptNull As PointF) Handles Me.NullChanged_TOP_Platte
        ptNull_TOP_Platte = New PointF(ptNull.X, ptNull.Y)
    End Sub
    Private Sub cPreviewBase_NullChanged_TOP_Wand(ptNull As PointF) Handles Me.NullChanged_TOP_Wand
        ptNull_TOP_Wand = New PointF(ptNull.X, ptNull.Y)
    End Sub
    Private Sub SelGraphChanged(sender As Object) Handles Me.SelectedGraphicsChanged
        objSelectedGraphics = sender
    End Sub
    Public Overridable Sub Draw()

    End Sub
    Public Overridable Sub MouseDown(sender As Object, e As MouseEventArgs)

    End Sub
    Public Overridable Sub MouseUp(sender As Object, e As MouseEventArgs)
    End Sub
    ''' <summary>
    ''' A left drag counts as a move only after the cursor leaves a 10-pixel band around the first
    ''' recorded point; for example, starting at (100,100), a move to (108,112) starts moving
    ''' because 12 &gt; 10.
    ''' </summary>
    Public Overridable Sub MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        If e.Button = Windows.Forms.MouseButtons.Left Then
            If bMoving = False Then
                ' The start point stays set once recorded, and bMoving stays True; nothing in this
                ' method clears either of them.
                If ptMouseMoveBegin = PointF.Empty Then
                    ptMouseMoveBegin = New PointF(e.X, e.Y)
                End If
                Dim MinimumMovingDistance As Integer = 10
                If Math.Abs(e.X - ptMouseMoveBegin.X) > MinimumMovingDistance _
                Or Math.Abs(e.Y - ptMouseMoveBegin.Y) > MinimumMovingDistance Then
                    bMoving = True
                End If
            End If
            If bMoving = True Then
                With g
                    Dim pt As PointF = New PointF(e.X, e.Y)
                    Dim myPoints() As PointF = {pt}

                    ' The origin depends on the element type: walls in the top view use the wall
                    ' origin and walls in the front view the plate origin, while in other views no
                    ' translation is added for walls.
                    Select Case MyDataBox.LocalPosition.InputData.ElementTyp
                        Case cInputData.enElementTyp.Platte_Standard, _
                        cInputData.enElementTyp.Platte_Pi, _
                        cInputData.enElementTyp.Platte_Kassettendecke, _
                        cInputData.enElementTyp.Balken_Rechteck, _
                        cInputData.enElementTyp.Balken_Doppel_T_Traeger, _
                        cInputData.enElementTyp.Balken_Binder, _
                        cInputData.enElementTyp.Stuetze, _
                        cInputData.enElementTyp.Rohr, _
                        cInputData.enElementTyp.SchachtKasten_Rund, _
                        cInputData.enElementTyp.SchachtKasten_Rechteckig

                            .TranslateTransform(ptNull_TOP_Platte.X, ptNull_TOP_Platte.Y)

                        Case cInputData.enElementTyp.Wand_Standard, _
                        cInputData.enElementTyp.Wand_Sandwich

                            If ViewType = enViewType.Top Then
                                .TranslateTransform(ptNull_TOP_Wand.X, ptNull_TOP_Wand.Y)
                            ElseIf ViewType = enViewType.Front Then
                                .TranslateTransform(ptNull_TOP_Platte.X, ptNull_TOP_Platte.Y)
                            End If

                    End Select

                    ' With the default prepend order, points are flipped first and then
                    ' translated, so world Y points upward.
                    .ScaleTransform(1, -1)
                    ' Inverting the transform maps the cursor pixel into model coordinates: with
                    ' origin (200,300) and no prior transform on g, the cursor at (250,280)
                    ' becomes (50,20).
                    TransformPoints(g, CoordinateSpace.World, CoordinateSpace.Page, myPoints)
                    pt = myPoints(0)
                    ptMouseCurrent = New PointF(pt.X, pt.Y)
                    FireInvalidateDrawingSurface(sender)
                End With
            End If
        End If
    End Sub

    ''' <summary>
    ''' Resets the transform first, so the label is drawn in plain page coordinates no matter what a
    ''' derived Draw left on g.
    ''' </summary>
    Protected Sub DrawViewName()

        g.ResetTransform()
        Dim margin As Integer = 10
        Dim ViewName As String = ""
        Dim sf As New StringFormat
        Dim fnt As New Font("Tahoma", 8.0!)
        Select Case ViewType
            Case enViewType.Top
                ViewName = My.Resources.frmMain_ttView_Top
            Case enViewType.Front
                ViewName = My.Resources.frmMain_ttView_Front
            Case enViewType.Right
                ViewName = My.Resources.frmMain_ttView_Right
            Case enViewType.Iso
                ViewName = My.Resources.frmMain_ttView_Isometrie
            Case enViewType.Split
                ViewName = ""
            Case Else
                ' The Left, Back and Bottom views leave without drawing a label, while Split draws
                ' an empty string.
                Exit Sub
        End Select

        Dim pt As PointF = New PointF(PreviewAreaOffset.X, PreviewAreaOffset.Y)
        Dim sizName As SizeF = g.MeasureString(ViewName, fnt, CInt(previewArea.Width - 2 * margin))
        ' Position 1 right-aligns the label and position 0 left-aligns it; for a width of 300, a
        ' margin of 10, a text width of 40 and an offset of (0,0), the label starts at (250,10).
        If ViewNamePosition = 1 Then
            g.TranslateTransform(pt.X + previewArea.Width - margin - sizName.Width, pt.Y + margin)
        ElseIf ViewNamePosition = 0 Then
            g.TranslateTransform(pt.X + margin, pt.Y + margin)
        End If
        g.DrawString(ViewName, fnt, New SolidBrush(Color.Gray), 0, 0)
        g.ResetTransform()
    End Sub
    ''' <summary>
    ''' Graphics.TransformPoints between World and Page, done with the world transform of gr,
    ''' as libgdiplus (Mono) leaves the points of Graphics.TransformPoints unchanged.
    ''' </summary>
    Protected Shared Sub TransformPoints(gr As Graphics, destSpace As CoordinateSpace, srcSpace As CoordinateSpace, pts() As PointF)
        Using m As Matrix = gr.Transform
            ' Going to World space needs the inverse of the world transform, and going to Page
            ' space needs the transform itself.
            If destSpace = CoordinateSpace.World Then m.Invert()
            m.TransformPoints(pts)
        End Using
    End Sub

    ''' <summary>
    ''' GDI+ substitutes a fallback family when the requested font is missing, so the name of the
    ''' created font only matches if the font exists.
    ''' </summary>
    Protected Shared Function IsFontInstalled(ByVal name As String) As Boolean
        Using f As New Font(name, 10)
            Return String.Equals(f.Name, name, StringComparison.OrdinalIgnoreCase)
        End Using
    End Function

    ''' <summary>
    ''' Draws a dotted cross that splits the area into four quadrants, inset 4 pixels at the ends;
    ''' for a 200×100 area, the horizontal line runs at y=50 from x=4 to x=196.
    ''' </summary>
    Public Shared Sub DrawSplitLines()
        Dim margin As Integer = 4
        Dim myPen As New Drawing.Pen(Color.Black)
        ' Dash and gap lengths are multiples of the pen width: one unit drawn, then two left
        ' blank.
        Dim pat(3) As Single
        pat(0) = 1
        pat(1) = 2
        pat(2) = 1
        pat(3) = 2
        myPen.DashPattern = pat
        g.DrawLine(myPen, margin, CInt(previewArea.Height / 2), previewArea.Width - margin, CInt(previewArea.Height / 2))
        g.DrawLine(myPen, CInt(previewArea.Width / 2), margin, CInt(previewArea.Width / 2), previewArea.Height - margin)
        myPen.DashStyle = Drawing2D.DashStyle.Solid
    End Sub

    ''' <summary>
    ''' Draws a small gray X, 8 pixels wide, centred in the preview area; the translation to the
    ''' centre stays on g afterwards.
    ''' </summary>
    Protected Sub DrawPreviewNotAvailableMark()
        Dim myPen As New Pen(Color.Gray)
        myPen.Width = 1
        Dim margin As Integer = 4
        g.TranslateTransform(previewArea.Width / 2, previewArea.Height / 2)
        g.SmoothingMode = SmoothingMode.AntiAlias
        g.DrawLine(myPen, 0 - margin, 0 - margin, margin, margin)
        g.DrawLine(myPen, 0 - margin, margin, margin, 0 - margin)
        g.SmoothingMode = SmoothingMode.Default
    End Sub

    ' Konstruktor
    Public Sub New()
        ' Each new instance overwrites the shared section name with the name of the first tab page
        ' of the input form, so that form must already have its tabs.
        DataSectionName = My.Forms.frmInput.tabMainInput.TabPages(0).Name
    End Sub

End Class
