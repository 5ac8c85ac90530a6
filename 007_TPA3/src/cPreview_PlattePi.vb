' Draws the preview views of a ribbed slab by overriding the view hooks of cPreview_PlatteStd.
' Draw_TOP draws the plan for Platte_Pi only. Draw_FRONT and Draw_RIGHT draw the two elevations
' for Platte_Pi and Platte_Kassettendecke. Draw_ISO hands over to Draw_RippenDetail, which draws a
' separately scaled section through one rib. The top and side views share one pattern on the
' transform of cPreviewBase.g: move the origin to a bottom-left corner, save an unflipped state in
' gs and a Y-flipped state in gsNull, then restore one of them before each translated symbol or
' dimension line. Geometry comes from MyDataBox.LocalPosition.InputData, and the side views draw
' centre of gravity, anchors and Gehaenge only when Results.IsValid is set.
Imports System.Drawing.Drawing2D

Public Class cPreview_PlattePi
    Inherits TPA3.cPreview_PlatteStd

    ''' <summary>
    ''' Centres the element horizontally and places it vertically together with room for the
    ''' cGraphSymbol_Gehaenge height above it. It then leaves cPreviewBase.g translated to the
    ''' returned point, with gs saved before the Y flip and gsNull saved after it. Draw_FRONT and
    ''' Draw_RIGHT rely on both saved states afterwards.
    ''' </summary>
    Protected Overrides Function SetNullPt(ByRef MyObj As IGeometryBasics, elemHeight As Single, elemLength As Single) As PointF
        ' Room kept free for dimension lines is DimensionLinesMargin plus three DimLinesGap rows;
        ' a margin of 20 and a gap of 15 give 20 + 45 = 65.
        Dim totalMargin As Integer = DimensionLinesMargin + cDimensionLine.DimLinesGap * 3

        ' The start is the area offset; X then moves so that elemLength * s is centred. For
        ' example, width 400, length 5 and s 40 give 200 - 100 = 100.
        Dim ptRet As New PointF(cPreviewBase.PreviewAreaOffset.X, cPreviewBase.PreviewAreaOffset.Y)

        'Element in XY-Ebene mittig in Preview platzieren
        ptRet.X += cPreviewBase.previewArea.Width / 2 - elemLength * cPreviewBase.s / 2

        'Priorität auf Höhe von Elemnt und Gehaenge
        Dim mHeight As Single = elemHeight * cPreviewBase.s + cGraphSymbol_Gehaenge.TotalHeight * cPreviewBase.s + totalMargin
        ' Element, Gehaenge and margin are stacked and compared with the area height. With area
        ' 400, element 100, Gehaenge 150 and margin 65 the total is 315 and fits; element 200 with
        ' Gehaenge 250 gives 515 and overflows.
        If mHeight > cPreviewBase.previewArea.Height Then
            cGraphSymbol_Gehaenge.IsExtendingBounds = True
            ' On overflow the Gehaenge may only use what is left after the element and the margin,
            ' which is 400 - (515 - 250) = 135 in the example above.
            cGraphSymbol_Gehaenge.MaxHeight = cPreviewBase.previewArea.Height - (mHeight - cGraphSymbol_Gehaenge.TotalHeight * cPreviewBase.s)
            ' With too little room the element's base is put totalMargin above the bottom of the
            ' area, so the margin stays below the element and only the Gehaenge is limited: 400 -
            ' 65 = 335.
            ptRet.Y += cPreviewBase.previewArea.Height - totalMargin
        Else
            cGraphSymbol_Gehaenge.IsExtendingBounds = False
            ' Otherwise the whole stack is centred: half the area, plus half the element, plus
            ' half the Gehaenge, minus half the margin. For example, 200 + 50 + 75 - 32.5 = 292.5
            ' becomes the element's base, with its top at 192.5.
            ptRet.Y += (cPreviewBase.previewArea.Height / 2 + elemHeight * cPreviewBase.s / 2 + cGraphSymbol_Gehaenge.TotalHeight * cPreviewBase.s / 2 - totalMargin / 2)
        End If

        ' The translation comes before the first Save so both gs and gsNull start at this origin;
        ' gs keeps screen orientation, where positive y points down.
        cPreviewBase.g.TranslateTransform(ptRet.X, ptRet.Y)
        gs = cPreviewBase.g.Save()
        ' After the flip positive y points up, and gsNull stores that state; the side views
        ' restore it before drawing geometry, centre of gravity and anchors.
        cPreviewBase.g.ScaleTransform(1, -1)
        gsNull = cPreviewBase.g.Save()

        ' Callers pass this point on to DrawGehaenge.
        Return ptRet
    End Function

    ''' <summary>
    ''' Draws a section through one rib and the slab strip around it, fitted to the preview with its
    ''' own _scale rather than cPreviewBase.s. Front uses RippenGeometrie_X and Right uses
    ''' RippenGeometrie_Y; any other view type returns before anything is drawn.
    ''' </summary>
    Private Sub Draw_RippenDetail(elemType As cInputData.enElementTyp, localViewType As cPreviewBase.enViewType)

        Dim plDeck As cRippenDecke = Nothing
        If elemType = cInputData.enElementTyp.Platte_Pi Then
            plDeck = cPreviewBase.MyDataBox.LocalPosition.InputData.Geom_PlattePi
        ElseIf elemType = cInputData.enElementTyp.Platte_Kassettendecke Then
            plDeck = cPreviewBase.MyDataBox.LocalPosition.InputData.Geom_PlatteKasettendecke
        End If

        Dim CoordSymbol As New cCoordSymbol
        Dim ripGeo As cRippenGeometrie
        Select Case localViewType
            Case cPreviewBase.enViewType.Front
                ripGeo = plDeck.RippenGeometrie_X
            Case cPreviewBase.enViewType.Right
                ripGeo = plDeck.RippenGeometrie_Y
            Case Else
                Exit Sub
        End Select

        CoordSymbol.Draw(localViewType)

        Dim Rect As New RectangleF(0, 0, 1, 1)
        Rect.X += cPreviewBase.PreviewAreaOffset.X
        Rect.Y += cPreviewBase.PreviewAreaOffset.Y

        ' Total section height is slab thickness plus rib height, e.g. 0.2 + 0.4 = 0.6; it is used
        ' both as the section height and as the D dimension.
        Dim _RippenHoehe As Object = plDeck.PlattenDicke + ripGeo.RippenHoehe
        Dim _scale As Single = 1.0

        ' When half the first axis spacing is wider than the top rib width, the section is half a
        ' spacing wide, capped at BauteilLaenge. Achse(0) = 2.4 with RippenBreiteOben = 0.4 gives
        ' 1.2, while Achse(0) = 0.6 fails 0.3 > 0.4 and takes the full 0.6.
        If 0.5 * ripGeo.Achse(0) > ripGeo.RippenBreiteOben Then
            If plDeck.BauteilLaenge < 0.5 * ripGeo.Achse(0) Then
                Rect.Width = plDeck.BauteilLaenge
            Else
                Rect.Width = 0.5 * ripGeo.Achse(0)

            End If
        Else
            Rect.Width = ripGeo.Achse(0)
        End If
        Rect.Height = _RippenHoehe

        ' A zero width or height gives _scale 0 instead of a division by zero, and since every
        ' outline coordinate below is multiplied by _scale, the outline collapses to a point.
        If Not (Rect.Width = 0) And Not (Rect.Height = 0) Then
            Dim dimLineGap As Integer
            If cDimensionLine.Visible Then dimLineGap = cDimensionLine.DimLinesGap Else dimLineGap = 0
            Dim boundSize As New Drawing.SizeF
            ' The fit box is the preview area minus BBoxMargin and, when dimension lines are
            ' shown, one DimLinesGap on each side; for example 300 - 20 - 30 = 250 with BBoxMargin
            ' 10 and gap 15.
            boundSize.Height = cPreviewBase.previewArea.Height - 2 * BBoxMargin - 2 * dimLineGap
            boundSize.Width = cPreviewBase.previewArea.Width - 2 * BBoxMargin - 2 * dimLineGap
            ' Taking the smaller ratio keeps the section inside in both directions: 250 / 0.6 ≈
            ' 417 against 350 / 1.2 ≈ 292 picks 292.
            _scale = Math.Min(boundSize.Height / Rect.Height, boundSize.Width / Rect.Width)
            ' A negative ratio, e.g. from a preview smaller than its margins, is clamped to 0.
            If _scale < 0 Then _scale = 0

        Else
            _scale = 0
        End If

        ' The detail ignores any earlier transform; the origin goes to the section's bottom-left
        ' corner so the Rect.Width by Rect.Height section, multiplied by _scale, is centred in the
        ' area.
        cPreviewBase.g.ResetTransform()
        Dim ptOffset As New PointF(cPreviewBase.PreviewAreaOffset.X, cPreviewBase.PreviewAreaOffset.Y)
        ptOffset.X += cPreviewBase.previewArea.Width / 2 - Rect.Width / 2 * _scale
        ptOffset.Y += cPreviewBase.previewArea.Height / 2 + Rect.Height / 2 * _scale
        cPreviewBase.g.TranslateTransform(ptOffset.X, ptOffset.Y)
        Dim gs As GraphicsState = cPreviewBase.g.Save
        cPreviewBase.g.ScaleTransform(1, -1)
        cPreviewBase.g.Restore(gs)

        ' For the outline, y is flipped and the origin moved up by the full section height. y = 0
        ' is then the top face, the slab underside is at -PlattenDicke and the rib foot at
        ' -_RippenHoehe, all multiplied by _scale.
        gs = cPreviewBase.g.Save()
        cPreviewBase.g.ScaleTransform(1, -1)
        cPreviewBase.g.TranslateTransform(0, _RippenHoehe * _scale)
        Dim pts As New List(Of PointF)

        ' The outline runs down the left edge, along the slab underside to the rib, down the
        ' tapering flank from RippenBreiteOben to RippenBreiteUnten, across the foot, up the other
        ' flank, out to the right edge, up it and back along the top face; the rib is centred at
        ' Rect.Width / 2.
        pts.Add(New PointF(0, 0))
        pts.Add(New PointF(0, -plDeck.PlattenDicke * _scale))
        pts.Add(New PointF(Rect.Width / 2 * _scale - ripGeo.RippenBreiteOben / 2 * _scale, -plDeck.PlattenDicke * _scale))
        pts.Add(New PointF(Rect.Width / 2 * _scale - ripGeo.RippenBreiteUnten / 2 * _scale, -_RippenHoehe * _scale))
        pts.Add(New PointF(Rect.Width / 2 * _scale + ripGeo.RippenBreiteUnten / 2 * _scale, -_RippenHoehe * _scale))
        pts.Add(New PointF(Rect.Width / 2 * _scale + ripGeo.RippenBreiteOben / 2 * _scale, -plDeck.PlattenDicke * _scale))
        pts.Add(New PointF(Rect.Width * _scale, -plDeck.PlattenDicke * _scale))
        pts.Add(New PointF(Rect.Width * _scale, 0))
        pts.Add(New PointF(0, 0))
        pts.Reverse()

        Dim ptsArr As PointF()
        ptsArr = pts.ToArray
        Dim t As New List(Of Byte)
        For i As Integer = 0 To pts.Count - 1
            t.Add(CByte(PathPointType.Line))
        Next
        t.Reverse()
        Dim typeArr As Byte()
        typeArr = t.ToArray

        ' Every point is a plain line segment, and the path ends at its start (0, 0), so fill and
        ' outline form one closed section.
        Dim gPthOutline As New GraphicsPath(ptsArr, typeArr)
        cPreviewBase.g.FillPath(cPreviewBase.brushFilling, gPthOutline)

        ' The width of cPreviewBase.penLine is saved, set to 2 for this outline and then restored.
        Dim w As Single = cPreviewBase.penLine.Width
        cPreviewBase.penLine.Width = 2
        cPreviewBase.g.DrawPath(cPreviewBase.penLine, gPthOutline)
        cPreviewBase.penLine.Width = w


        ' The dash-dot pattern 36, 2, 1, 2 is the same one Draw_TOP and Draw_RIGHT use for rib
        ' axes.
        Dim dashVal(3) As Single
        dashVal(0) = 36.0
        dashVal(1) = 2.0
        dashVal(2) = 1.0
        dashVal(3) = 2.0
        Dim myPen As New Pen(Color.Black)
        myPen.DashPattern = dashVal

        ' The rib axis sits at mid-width and stops half a DimLinesGap inside both the top face and
        ' the rib foot, because negative y points down in this frame.
        ptStart.X = Rect.Width / 2 * _scale
        ptStart.Y = -cDimensionLine.DimLinesGap * 0.5
        ptEnd.X = ptStart.X
        ptEnd.Y = -Rect.Height * _scale + cDimensionLine.DimLinesGap * 0.5
        cPreviewBase.g.DrawLine(myPen, ptStart, ptEnd)

        Dim myDeletePen As New Pen(Color.White)
        myDeletePen.Width = 2
        cPreviewBase.g.DrawLine(myDeletePen, 0, 2, 0, -Rect.Height * _scale - 2)
        cPreviewBase.g.DrawLine(myDeletePen, Rect.Width * _scale, 2, Rect.Width * _scale, -Rect.Height * _scale - 2)

        If cDimensionLine.Visible Then

            ' cPreviewBase.s is swapped for _scale while the dimension lines are drawn and put
            ' back at the end of this block, so anything reading s during these Draw calls sees
            ' the detail scale.
            Dim s_bak As Single = cPreviewBase.s
            cPreviewBase.s = _scale
            ' Restoring gs returns to the unflipped origin at the section's bottom-left, where
            ' positive y is down; Bsu is drawn one gap below the rib foot, starting at the foot's
            ' left corner.
            cPreviewBase.g.Restore(gs)
            gs = cPreviewBase.g.Save()
            cPreviewBase.g.TranslateTransform(0.0, cDimensionLine.DimLinesGap)
            cPreviewBase.g.TranslateTransform(Rect.Width / 2 * _scale - ripGeo._RippenBreiteUnten / 2 * _scale, 0)
            If ripGeo._RippenBreiteUnten > 0 Then cDimensionLine.Draw(ripGeo._RippenBreiteUnten, " Bsu ")

            cPreviewBase.g.Restore(gs)
            gs = cPreviewBase.g.Save()
            ' Bso is drawn one gap above the top face, starting at the left corner of the rib's
            ' top.
            cPreviewBase.g.TranslateTransform(0.0, -Rect.Height * _scale - cDimensionLine.DimLinesGap)
            cPreviewBase.g.TranslateTransform(Rect.Width / 2 * _scale - ripGeo._RippenBreiteOben / 2 * _scale, 0)
            If ripGeo._RippenBreiteOben > 0 Then cDimensionLine.Draw(ripGeo._RippenBreiteOben, " Bso ")

            'Hilfslinien für Rippinebreite oben anzeigen
            ptStart.X = 0
            ' Two extension lines of length PlattenDicke * _scale run downward from the Bso row at
            ' both ends of the top rib width.
            ptStart.Y = 0
            ptEnd.X = 0
            ptEnd.Y = plDeck.PlattenDicke * _scale
            cPreviewBase.g.DrawLine(cPreviewBase.penDimLine, ptStart, ptEnd)
            ptStart.X = ripGeo._RippenBreiteOben * _scale
            ptStart.Y = 0
            ptEnd.X = ptStart.X
            ptEnd.Y = plDeck.PlattenDicke * _scale
            cPreviewBase.g.DrawLine(cPreviewBase.penDimLine, ptStart, ptEnd)

            cPreviewBase.g.Restore(gs)
            gs = cPreviewBase.g.Save()
            ' RotateTransform(-90) turns x to point up the screen and y to the right, so a
            ' negative y offset places a vertical dimension left of the section and a positive one
            ' right of it.
            cPreviewBase.g.RotateTransform(-90)
            cPreviewBase.g.TranslateTransform(0.0, -cDimensionLine.DimLinesGap)

            If _RippenHoehe > 0 Then cDimensionLine.Draw(_RippenHoehe, " D ")

            cPreviewBase.g.Restore(gs)
            gs = cPreviewBase.g.Save()
            cPreviewBase.g.RotateTransform(-90)
            ' On the right side, ds covers the rib height from the foot; the origin then moves up
            ' by that height so d continues with the slab thickness, and ds plus d equals D.
            cPreviewBase.g.TranslateTransform(0.0, Rect.Width * _scale + cDimensionLine.DimLinesGap)
            If ripGeo.RippenHoehe > 0 Then cDimensionLine.Draw(ripGeo.RippenHoehe, " ds ")
            cPreviewBase.g.TranslateTransform(ripGeo.RippenHoehe * _scale, 0)
            If plDeck.PlattenDicke > 0 Then cDimensionLine.Draw(plDeck.PlattenDicke, " d ")
            ' s is restored only in this branch because it is changed only here.
            cPreviewBase.s = s_bak

        End If

    End Sub

    ''' <summary>
    ''' Plan view, drawn only for Platte_Pi. It draws the plate rectangle, rib axes with top and
    ''' bottom widths, and point and line loads. With valid results it adds the Traverse or
    ''' DoppelTraverse symbol, rope symbols, centre of gravity and anchors, followed by dimension
    ''' lines.
    ''' </summary>
    Protected Overrides Sub Draw_TOP(elemType As cInputData.enElementTyp)

        If elemType <> cInputData.enElementTyp.Platte_Pi Then Exit Sub

        Dim MyElement As cInputData = cPreviewBase.MyDataBox.LocalPosition.InputData
        Dim MyGeom As IGeometryBasics = GetGeometryObj(elemType)
        Dim MyLocalInputData As cInputData = MyElement

        cPreviewBase.g.ResetTransform()

        Dim bauteilBreite As Single = MyGeom.BauteilBreite
        Dim bauteilLaenge As Single = MyGeom.BauteilLaenge
        'Punkt berechnen, der NULL ist
        Dim ptMidAlign As New PointF(cPreviewBase.PreviewAreaOffset.X, cPreviewBase.PreviewAreaOffset.Y)
        ' The origin is the plate's bottom-left corner with the plate centred; area 400 x 300,
        ' length 6, width 2.4 and s 40 give X = 200 - 120 = 80 and Y = 150 + 48 = 198 past the
        ' area offset.
        ptMidAlign.X += cPreviewBase.previewArea.Width / 2 - bauteilLaenge * cPreviewBase.s / 2
        ptMidAlign.Y += cPreviewBase.previewArea.Height / 2 + bauteilBreite * cPreviewBase.s / 2

        cPreviewBase.g.TranslateTransform(ptMidAlign.X, ptMidAlign.Y)
        gs = cPreviewBase.g.Save()

        ' Transformation um geographische y-Werte um ...
        ' ... 180 Grad drehen (damit x-Werte vom Weltkoordinatensystem (WCS) übernommen werden),
        ' ... mittig platzieren (damit negative x-Werte im WCS auch dargestellt werden)
        'verschobenen NULL-Punkt bestimmen
        Dim pts As PointF() = {New PointF(0, 0)}
        ' Before the flip, the origin is converted from Page to World space through
        ' TransformPoints and reported with FireNullChanged_TOP_Platte.
        TransformPoints(cPreviewBase.g, CoordinateSpace.Page, CoordinateSpace.World, pts)
        FireNullChanged_TOP_Platte(pts(0))
        ' From here positive y points up, matching the plan coordinates dX and dY; gsNull holds
        ' this state for the symbols below, and gs holds the unflipped one for dimension lines.
        cPreviewBase.g.ScaleTransform(1, -1)
        gsNull = cPreviewBase.g.Save()

        'Umrechnung der Geometrie-Objekte auf Weltkoordinaten
        Dim bRect As New RectangleF(0, 0, bauteilLaenge * cPreviewBase.s, bauteilBreite * cPreviewBase.s)
        cPreviewBase.g.FillRectangle(cPreviewBase.brushFilling, bRect)
        cPreviewBase.g.DrawRectangle(cPreviewBase.penLine, bRect.X, bRect.Y, bRect.Width, bRect.Height)

        cPreviewBase.g.ResetClip()



        ' ----------------------------------- Rippen zeichnen -----------------------------------

        Dim minPlattenBreite As Single = 0
        Dim minRippenAbstand As Single = 0
        Dim dashVal(3) As Single

        dashVal(0) = 36.0
        dashVal(1) = 2.0
        dashVal(2) = 1.0
        dashVal(3) = 2.0
        Dim myPen As New Pen(Color.Black)
        myPen.DashPattern = dashVal

        dashVal(0) = 8
        dashVal(1) = 4
        dashVal(2) = 8
        dashVal(3) = 4

        Dim myAxePen As New Pen(Color.Black)
        myAxePen.DashPattern = dashVal

        ' minPlattenBreite is the width not covered by the spans between the outer rib axes,
        ' BauteilBreite - (AchsenAnzahl - 1) * Achse(0). For example, 2.4 - 1 * 1.2 = 1.2, so the
        ' first axis lies at 0.6 and the next at 1.8.
        If elemType = cInputData.enElementTyp.Platte_Pi Then
            'Minimale Plattenbreite als Distanz der Entlast. Rippen plus halbe Rippenbreite oben bzw. unten

            minPlattenBreite = MyLocalInputData.Geom_PlattePi.BauteilBreite - (MyLocalInputData.Geom_PlattePi.RippenGeometrie_Y.AchsenAnzahl - 1) * MyLocalInputData.Geom_PlattePi.RippenGeometrie_Y.Achse(0)

            ' Each axis line overshoots both plate ends by 0.75 DimLinesGap, and the first axis
            ' lies half of minPlattenBreite above the y = 0 edge.
            ptStart.X = -cDimensionLine.DimLinesGap * 0.75
            ptStart.Y = minPlattenBreite / 2 * cPreviewBase.s

            ptEnd.X = bauteilLaenge * cPreviewBase.s + cDimensionLine.DimLinesGap * 0.75
            ptEnd.Y = ptStart.Y
            cPreviewBase.g.DrawLine(myPen, ptStart, ptEnd)

            Dim oben As PointF = New PointF(0, 0)
            Dim unten As PointF = New PointF(0, 0)

            oben.X = 0
            ' Four dashed lines along the full plate length, at plus and minus half
            ' RippenBreiteOben and half RippenBreiteUnten around the axis, show both rib widths in
            ' plan.
            oben.Y = ptStart.Y - MyLocalInputData.Geom_PlattePi.RippenGeometrie_Y.RippenBreiteOben / 2 * cPreviewBase.s

            unten.X = bauteilLaenge * cPreviewBase.s
            unten.Y = oben.Y
            cPreviewBase.g.DrawLine(myAxePen, oben, unten)

            oben.Y = ptStart.Y + MyLocalInputData.Geom_PlattePi.RippenGeometrie_Y.RippenBreiteOben / 2 * cPreviewBase.s
            unten.Y = oben.Y
            cPreviewBase.g.DrawLine(myAxePen, oben, unten)

            oben.Y = ptStart.Y - MyLocalInputData.Geom_PlattePi.RippenGeometrie_Y.RippenBreiteUnten / 2 * cPreviewBase.s
            unten.Y = oben.Y
            cPreviewBase.g.DrawLine(myAxePen, oben, unten)

            oben.Y = ptStart.Y + MyLocalInputData.Geom_PlattePi.RippenGeometrie_Y.RippenBreiteUnten / 2 * cPreviewBase.s
            unten.Y = oben.Y
            cPreviewBase.g.DrawLine(myAxePen, oben, unten)

            ' The loop starts at 1 because the first axis is already drawn; each further axis is
            ' Achse(0) higher, so only the first spacing value is used for all of them.
            For ax As Integer = 1 To MyLocalInputData.Geom_PlattePi.RippenGeometrie_Y.AchsenAnzahl - 1

                ptStart.Y += MyLocalInputData.Geom_PlattePi.RippenGeometrie_Y.Achse(0) * cPreviewBase.s
                ptEnd.Y = ptStart.Y
                cPreviewBase.g.DrawLine(myPen, ptStart, ptEnd)

                oben.Y = ptStart.Y - MyLocalInputData.Geom_PlattePi.RippenGeometrie_Y.RippenBreiteOben / 2 * cPreviewBase.s
                unten.Y = oben.Y
                cPreviewBase.g.DrawLine(myAxePen, oben, unten)

                oben.Y = ptStart.Y + MyLocalInputData.Geom_PlattePi.RippenGeometrie_Y.RippenBreiteOben / 2 * cPreviewBase.s
                unten.Y = oben.Y
                cPreviewBase.g.DrawLine(myAxePen, oben, unten)

                oben.Y = ptStart.Y - MyLocalInputData.Geom_PlattePi.RippenGeometrie_Y.RippenBreiteUnten / 2 * cPreviewBase.s
                unten.Y = oben.Y
                cPreviewBase.g.DrawLine(myAxePen, oben, unten)

                oben.Y = ptStart.Y + MyLocalInputData.Geom_PlattePi.RippenGeometrie_Y.RippenBreiteUnten / 2 * cPreviewBase.s
                unten.Y = oben.Y
                cPreviewBase.g.DrawLine(myAxePen, oben, unten)

            Next

        End If
        myPen.DashStyle = Drawing2D.DashStyle.Solid
        myAxePen.DashStyle = Drawing2D.DashStyle.Solid


        ' ----------------------------------- Punktlasten & Linienlasten zeichnen -----------------------------------
        Dim ptLoads As cPointLoadList = MyElement.GetCurrentGeometry.Punktlasten
        For ii As Integer = 0 To ptLoads.Count - 1
            ' Restoring gsNull and saving it again before every translation places each load from
            ' the flipped origin rather than from the previous load's position.
            cPreviewBase.g.Restore(gsNull)
            gsNull = cPreviewBase.g.Save()

            cPreviewBase.g.TranslateTransform(ptLoads(ii).dX * cPreviewBase.s, ptLoads(ii).dY * cPreviewBase.s)

            ' The pens and brush of the point load symbol are reassigned before each load is
            ' drawn.
            cGraphSymbol_PointLoad.penAxe = New Pen(Color.Green)
            cGraphSymbol_PointLoad.penSymbol = New Pen(Color.DarkGreen)
            cGraphSymbol_PointLoad.brushSymbol = New SolidBrush(Color.Green)

            If elemType = cInputData.enElementTyp.Stuetze Then cGraphSymbol_PointLoad.ShowDescription = False
            cGraphSymbol_PointLoad.Draw(ii)
            ' The selection marker is added only for the selected load, and only while
            ' DataSectionName is tpGewicht.
            If ii = ptLoads.SelectedIndex AndAlso cPreviewBase.DataSectionName = "tpGewicht" Then
                cGraphSymbol_ItemSelection.Draw(New SizeF(cGraphSymbol_PointLoad.AxeLenght, cGraphSymbol_PointLoad.AxeLenght))
            End If
        Next
        Dim linLoads As cLinearLoadList = MyElement.GetCurrentGeometry.Linienlasten
        For ii As Integer = 0 To linLoads.Count - 1
            cPreviewBase.g.Restore(gsNull)
            gsNull = cPreviewBase.g.Save()

            ' Line loads are placed at their start point, and the symbol is drawn from there.
            cPreviewBase.g.TranslateTransform(linLoads(ii).StartPt_dX * cPreviewBase.s, linLoads(ii).StartPt_dY * cPreviewBase.s)

            cGraphSymbol_LinearLoad.penAxe = New Pen(Color.Green)
            cGraphSymbol_LinearLoad.penSymbol = New Pen(Color.DarkGreen)
            cGraphSymbol_LinearLoad.brushSymbol = New SolidBrush(Color.LightGreen)

            cGraphSymbol_LinearLoad.Draw(ii)
            If ii = linLoads.SelectedIndex AndAlso cPreviewBase.DataSectionName = "tpGewicht" Then
                ' With SelectedAnchorPt 0 the marker stays at the start point; any other value
                ' moves it to the load's end point, again measured from the flipped origin.
                If linLoads(ii).SelectedAnchorPt = 0 Then
                Else
                    cPreviewBase.g.Restore(gsNull)
                    gsNull = cPreviewBase.g.Save()
                    cPreviewBase.g.TranslateTransform(linLoads(ii).EndPt_dX * cPreviewBase.s,
                                                      linLoads(ii).EndPt_dY * cPreviewBase.s)
                End If
                cGraphSymbol_ItemSelection.Draw(New SizeF(cGraphSymbol_LinearLoad.AxeLenght, cGraphSymbol_LinearLoad.AxeLenght))
            End If

        Next

        ' ----------------------------------- Anker & Gehänge zeichnen -----------------------------------
        If MyDataBox.LocalPosition.Results.IsValid Then
            'GehaengeTyp zeichnen. Kann eine Traverse, Doppeltraverse oder eine "einzelaufhängung sein".
            If MyLocalInputData.GehaengeTyp = cInputData.enGehaengeTyp.Traverse Then
                ' Only Traverse and DoppelTraverse get their own symbol; the rope symbols below
                ' are drawn for every GehaengeTyp.
                cPreviewBase.g.Restore(gsNull)
                gsNull = cPreviewBase.g.Save()
                cGraphSymbol_Traverse.Draw(cPreviewBase.s, cPreviewBase.enViewType.Top)

            ElseIf MyLocalInputData.GehaengeTyp = cInputData.enGehaengeTyp.DoppelTraverse Then
                cPreviewBase.g.Restore(gsNull)
                gsNull = cPreviewBase.g.Save()
                cGraphSymbol_DoppelTraverse.Draw(cPreviewBase.s)
            End If

            ' Seilsymbole
            cPreviewBase.g.Restore(gsNull)
            gsNull = cPreviewBase.g.Save()
            cGraphSymbol_Seilen.Draw(cPreviewBase.s)

            ' Schwerpunkt zeichnen
            With MyDataBox.LocalPosition.Results
                cPreviewBase.g.Restore(gsNull)
                gsNull = cPreviewBase.g.Save()
                cPreviewBase.g.TranslateTransform(.Schwerpunkt.X * cPreviewBase.s, .Schwerpunkt.Y * cPreviewBase.s)

                If elemType = cInputData.enElementTyp.Stuetze AndAlso
                        MyLocalInputData.AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.Stuetze_ImKopf Then

                    cGraphSymbol_HeavinessCenter.DescriptionAligment = cGraphSymbol_HeavinessCenter.enDescriptionAligment.LeftBottom
                End If
                cGraphSymbol_HeavinessCenter.Draw(0)
            End With

            ' AnkerLageIsZero stays True when every anchor is at (0, 0) or the list is empty; the
            ' first anchor with a nonzero coordinate clears it and ends the search.
            Dim AnkerLageIsZero As Boolean = True
            With MyDataBox.LocalPosition.InputData
                For ix As Integer = 0 To .AnkerLage.Count - 1
                    If .AnkerLage(ix).dX = 0 AndAlso .AnkerLage(ix).dY = 0 Then Continue For
                    AnkerLageIsZero = False
                    Exit For
                Next
            End With

            ' Anchors are drawn only when at least one has a position other than (0, 0).
            If Not AnkerLageIsZero Then
                'Anker nur zeichnen, wenn verwendet (nicht alle Anker gleich 0)
                'Anker
                With MyDataBox.LocalPosition.InputData
                    For ii As Integer = 0 To .AnkerLage.Count - 1
                        cPreviewBase.g.Restore(gsNull)
                        gsNull = cPreviewBase.g.Save()
                        cPreviewBase.g.TranslateTransform(.AnkerLage(ii).dX * cPreviewBase.s, .AnkerLage(ii).dY * cPreviewBase.s)
                        ' Valid anchors are drawn in blue and invalid ones in red; each is placed
                        ' from the flipped origin at its dX, dY.
                        If .AnkerLage(ii).Valid Then
                            cGraphSymbol_Anchor.penAxe = New Pen(Color.Blue)
                            cGraphSymbol_Anchor.penSymbol = New Pen(Color.Blue)
                            cGraphSymbol_Anchor.brushSymbol = New SolidBrush(Color.Blue)
                        Else
                            cGraphSymbol_Anchor.penAxe = New Pen(Color.Red)
                            cGraphSymbol_Anchor.penSymbol = New Pen(Color.Red)
                            cGraphSymbol_Anchor.brushSymbol = New SolidBrush(Color.Red)
                        End If
                        cGraphSymbol_Anchor.Draw(ii)
                        ' The anchor selection marker needs manual mode, the selected index and
                        ' DataSectionName tpAnkerAnordnung, all at once.
                        If MyDataBox.LocalPosition.InputData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.manuell Then
                            If ii = MyDataBox.LocalPosition.InputData.AnkerLage.SelectedIndex Then
                                If cPreviewBase.DataSectionName = "tpAnkerAnordnung" Then
                                    cGraphSymbol_ItemSelection.Draw(New SizeF(cGraphSymbol_Anchor.AxeLenght, cGraphSymbol_Anchor.AxeLenght))
                                End If
                            End If
                        End If
                    Next
                End With

                ' Anker Kreis
                Dim AnkerAnordnungsRadius As Single = MyDataBox.LocalPosition.Results.AnkerAnordnungsRadius
                With MyDataBox.LocalPosition.Results
                    If MyDataBox.LocalPosition.InputData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.automatisch Then
                        ' The dotted arrangement circle is drawn only in automatic mode with
                        ' exactly three anchors.
                        If MyDataBox.LocalPosition.InputData.AnkerLage.Count = 3 Then
                            cPreviewBase.g.Restore(gsNull)
                            gsNull = cPreviewBase.g.Save()
                            ' DrawEllipse takes the bounding square, so its corner is the centre
                            ' of gravity minus the radius; Schwerpunkt (3, 1) with radius 1 gives
                            ' a square of side 2 from (2, 0), centred on (3, 1).
                            cPreviewBase.g.TranslateTransform((.Schwerpunkt.X - .AnkerAnordnungsRadius) * cPreviewBase.s,
                                                       (.Schwerpunkt.Y - .AnkerAnordnungsRadius) * cPreviewBase.s)

                            dashVal(0) = 1.0
                            dashVal(1) = 6.0
                            dashVal(2) = 1.0
                            dashVal(3) = 6.0
                            Dim myPen2 As New Pen(Color.DimGray)
                            myPen2.DashPattern = dashVal
                            ' Anti-aliasing is switched on for the circle only, then set to
                            ' Default rather than to any earlier value.
                            cPreviewBase.g.SmoothingMode = SmoothingMode.HighQuality
                            cPreviewBase.g.DrawEllipse(myPen2, New RectangleF(0, 0, AnkerAnordnungsRadius * 2 * cPreviewBase.s, AnkerAnordnungsRadius * 2 * cPreviewBase.s))
                            cPreviewBase.g.SmoothingMode = SmoothingMode.Default
                        End If
                    End If
                End With

            End If


        End If


        If cDimensionLine.Visible = True Then
            With cPreviewBase.MyDataBox.LocalPosition.InputData

                ' Dimension lines use gs, the unflipped state at the plate's bottom-left corner,
                ' so positive y lies below the plate; L sits one gap under it.
                cPreviewBase.g.Restore(gs)
                gs = cPreviewBase.g.Save()
                cPreviewBase.g.TranslateTransform(0.0, cDimensionLine.DimLinesGap)
                ' A zero length or width draws no dimension line.
                If bauteilLaenge = 0 Then
                Else
                    cDimensionLine.Draw(bauteilLaenge, " L ")
                End If

                cPreviewBase.g.Restore(gs)
                gs = cPreviewBase.g.Save()
                ' After RotateTransform(-90), y = -gap puts B one gap left of the plate, reading
                ' upward.
                cPreviewBase.g.RotateTransform(-90)
                cPreviewBase.g.TranslateTransform(0.0, -cDimensionLine.DimLinesGap)
                If bauteilBreite = 0 Then
                Else
                    cDimensionLine.Draw(bauteilBreite, " B ")
                End If


                'Bemaßung zwischen Ankern L & B
                If .AnkerAnzahl = 4 Then
                    'Ankerabständle Länge
                    If bauteilLaenge = 0 Then
                    Else
                        ' With four anchors the length is split into three chained parts on the
                        ' second row: 0 to A1x, A1x to A2x, and A2x to the end. Length 6 with
                        ' anchors at 1 and 5 gives 1, 4 and 1; AnkerLage must hold at least three
                        ' entries, since indices 0 to 2 are read.
                        cPreviewBase.g.Restore(gs)
                        gs = cPreviewBase.g.Save()
                        cPreviewBase.g.TranslateTransform(0.0, cDimensionLine.DimLinesGap * 2)
                        cDimensionLine.Draw(.AnkerLage(0).dX, " <A1x ")
                        cPreviewBase.g.Restore(gs)
                        gs = cPreviewBase.g.Save()
                        cPreviewBase.g.TranslateTransform(.AnkerLage(0).dX * cPreviewBase.s, cDimensionLine.DimLinesGap * 2)
                        cDimensionLine.Draw(.AnkerLage(1).dX - .AnkerLage(0).dX, " A1x<>A2x ")
                        cPreviewBase.g.Restore(gs)
                        gs = cPreviewBase.g.Save()
                        cPreviewBase.g.TranslateTransform(.AnkerLage(1).dX * cPreviewBase.s, cDimensionLine.DimLinesGap * 2)
                        cDimensionLine.Draw(bauteilLaenge - .AnkerLage(1).dX, " A2x> ")

                    End If
                    'Ankerabstände Breite
                    If bauteilBreite = 0 Then
                    Else
                        cPreviewBase.g.Restore(gs)
                        gs = cPreviewBase.g.Save()
                        ' Widths are chained the same way on the second row left of the plate,
                        ' using AnkerLage(0) and AnkerLage(2) for the y spacing.
                        cPreviewBase.g.RotateTransform(-90)
                        cPreviewBase.g.TranslateTransform(0.0, -cDimensionLine.DimLinesGap * 2)
                        cDimensionLine.Draw(.AnkerLage(0).dY, " <A1y ")
                        cPreviewBase.g.Restore(gs)
                        gs = cPreviewBase.g.Save()
                        cPreviewBase.g.RotateTransform(-90)
                        cPreviewBase.g.TranslateTransform(.AnkerLage(0).dY * cPreviewBase.s, -cDimensionLine.DimLinesGap * 2)
                        cDimensionLine.Draw(.AnkerLage(2).dY - .AnkerLage(0).dY, " A1y<>A3y ")

                        cPreviewBase.g.Restore(gs)
                        gs = cPreviewBase.g.Save()
                        cPreviewBase.g.RotateTransform(-90)
                        cPreviewBase.g.TranslateTransform(.AnkerLage(2).dY * cPreviewBase.s, -cDimensionLine.DimLinesGap * 2)
                        cDimensionLine.Draw(bauteilBreite - .AnkerLage(2).dY, " A3y> ")
                    End If
                End If


                If elemType = cInputData.enElementTyp.Platte_Pi Then
                    cPreviewBase.g.Restore(gs)
                    gs = cPreviewBase.g.Save()
                    cPreviewBase.g.RotateTransform(-90)
                    ' The rib spacing chain sits one gap right of the plate: half of
                    ' minPlattenBreite, AchsenAnzahl - 1 spans of Achse(0), then the other half.
                    ' These add up to the width, e.g. 0.6 + 1.2 + 0.6 = 2.4.
                    cPreviewBase.g.TranslateTransform(0.0, bauteilLaenge * cPreviewBase.s + cDimensionLine.DimLinesGap)
                    If minPlattenBreite / 2 = 0 Then
                    Else
                        cDimensionLine.Draw(minPlattenBreite / 2, "")
                    End If
                    cPreviewBase.g.TranslateTransform(minPlattenBreite / 2 * cPreviewBase.s, 0.0)
                    ' The origin advances by Achse(0) even when a zero span is not drawn, so later
                    ' parts keep their place.
                    For ii As Integer = 0 To MyLocalInputData.Geom_PlattePi.RippenGeometrie_Y.AchsenAnzahl - 2
                        If MyLocalInputData.Geom_PlattePi.RippenGeometrie_Y.Achse(0) = 0 Then
                        Else
                            cDimensionLine.Draw(MyLocalInputData.Geom_PlattePi.RippenGeometrie_Y.Achse(0), " a ")
                        End If
                        cPreviewBase.g.TranslateTransform(MyLocalInputData.Geom_PlattePi.RippenGeometrie_Y.Achse(0) * cPreviewBase.s, 0.0)
                    Next
                    If minPlattenBreite / 2 = 0 Then
                    Else
                        cDimensionLine.Draw(minPlattenBreite / 2, "")
                    End If
                End If
            End With

        End If

        cPreviewBase.g.ResetTransform()

    End Sub

    ''' <summary>
    ''' This view slot draws the rib section from Draw_RippenDetail; DetailViewType picks Front or
    ''' Right, and any other value draws nothing.
    ''' </summary>
    Protected Overrides Sub Draw_ISO(elemType As cInputData.enElementTyp)
        Draw_RippenDetail(elemType, DetailViewType)
    End Sub

    Protected Overrides Sub Draw_FRONT(elemType As cInputData.enElementTyp)

        ' Only Platte_Pi and Platte_Kassettendecke are drawn; both supply a cRippenDecke.
        If Not (elemType = cInputData.enElementTyp.Platte_Pi) And Not (elemType = cInputData.enElementTyp.Platte_Kassettendecke) Then Return

        Dim MyElement As cInputData = cPreviewBase.MyDataBox.LocalPosition.InputData

        Dim MyGeom As cRippenDecke = Nothing
        Select Case elemType
            Case cInputData.enElementTyp.Platte_Pi
                MyGeom = MyElement.Geom_PlattePi
            Case cInputData.enElementTyp.Platte_Kassettendecke
                MyGeom = MyElement.Geom_PlatteKasettendecke
            Case Else
                Exit Sub
        End Select

        cPreviewBase.g.ResetTransform()

        Dim plattenDicke As Single = MyGeom.PlattenDicke
        Dim bauteilLaenge As Single = MyGeom.BauteilLaenge
        ' The element height given to SetNullPt is slab thickness plus the Y rib height, e.g. 0.2
        ' + 0.4 = 0.6.
        Dim _RippenHoehe As Single = MyGeom.PlattenDicke + MyGeom.RippenGeometrie_Y.RippenHoehe

        With Me
            Dim org As New PointF
            Dim pRect As RectangleF
            Dim printRect As RectangleF
            Dim brush As System.Drawing.SolidBrush

            ' SetNullPt leaves the origin at the element's bottom-left in the flipped state, so y
            ' grows upward from the rib foot.
            org = .SetNullPt(MyGeom, _RippenHoehe, bauteilLaenge)

            ' ------------------- zeichnen der Platte -------------------
            pRect = New RectangleF(0, 0, bauteilLaenge * .s, MyGeom.RippenGeometrie_Y.RippenHoehe * .s)
            ' The lower rectangle spans the rib height and is only outlined; after moving up by
            ' that height, the slab thickness is drawn as a filled rectangle on top.
            .g.DrawRectangle(.penLine, pRect.X, pRect.Y, pRect.Width, pRect.Height)
            .g.TranslateTransform(0, MyGeom.RippenGeometrie_Y.RippenHoehe * .s)

            ' ------------------- zeichnen die Rippen -------------------
            printRect = New RectangleF(0, 0, bauteilLaenge * .s, plattenDicke * .s)
            .g.FillRectangle(.brushFilling, printRect)
            .g.DrawRectangle(.penLine, printRect.X, printRect.Y, printRect.Width, printRect.Height)

            brush = New SolidBrush(Color.White)

            ' The 4, 2, 4, 2 pattern is used for openings whose dY is above 0; openings with dY of
            ' 0 or less are drawn solid.
            Dim dashVal(3) As Single
            dashVal(0) = 4.0
            dashVal(1) = 2.0
            dashVal(2) = 4.0
            dashVal(3) = 2.0

            ' ------------------- Aussparungen zeichnen -------------------
            For ii As Integer = 0 To MyGeom.Aussparungen.Count - 1

                If MyGeom IsNot Nothing Then
                    If MyGeom.Aussparungen(ii).dY <= 0 Then
                        cPreviewBase.penLine.DashStyle = Drawing2D.DashStyle.Solid
                    Else
                        cPreviewBase.penLine.DashPattern = dashVal
                    End If
                End If

                ' Each opening appears as two vertical lines through the slab thickness at dX and
                ' dX + Laenge; dX 1 and Laenge 2 give lines at 1 and 3.
                ptStart.X = MyGeom.Aussparungen(ii).dX * .s
                ptStart.Y = 0

                ptEnd.X = ptStart.X
                ptEnd.Y = plattenDicke * .s
                .g.DrawLine(.penLine, ptStart, ptEnd)

                ptStart.X = (MyGeom.Aussparungen(ii).dX + MyGeom.Aussparungen(ii).Laenge) * .s
                ptStart.Y = 0

                ptEnd.X = ptStart.X
                ptEnd.Y = plattenDicke * .s
                .g.DrawLine(.penLine, ptStart, ptEnd)

                ' The dash style is reset to solid after every opening so it does not carry into
                ' later drawing.
                .penLine.DashStyle = Drawing2D.DashStyle.Solid
            Next

            ' Schwerpunkt zeichnen
            If .MyDataBox.LocalPosition.Results.IsValid Then

                With .MyDataBox.LocalPosition.Results
                    ' The centre of gravity is placed from gsNull at Schwerpunkt.X and
                    ' _RippenHoehe + Schwerpunkt.Z, so Z = 0 lands on the top face and a negative
                    ' Z lies below it.
                    cPreviewBase.g.Restore(cPreviewBase.gsNull)
                    cPreviewBase.gsNull = cPreviewBase.g.Save()
                    cPreviewBase.g.TranslateTransform(.Schwerpunkt.X * cPreviewBase.s, (_RippenHoehe + .Schwerpunkt.Z) * cPreviewBase.s)
                End With
                cGraphSymbol_HeavinessCenter.Draw(-1)
                ' DrawAnker and DrawGehaenge run only with valid results, and DrawGehaenge
                ' receives the origin returned by SetNullPt.
                DrawAnker(_RippenHoehe, enViewType.Front)
                DrawGehaenge(org, _RippenHoehe, bauteilLaenge, enViewType.Front)
            End If



            ' ------------------- Bemaßungslinien zeichnen -------------------
            If cDimensionLine.Visible = True Then
                With cPreviewBase.MyDataBox.LocalPosition.InputData

                    ' ------------------- Bemaßungslinien für Ausöparungen unter dem Bauteil------------------
                    Dim Height As Single
                    ' pos counts only openings that get dimensions, so their rows stay contiguous,
                    ' while labels keep the opening's list number ii + 1.
                    Dim pos As Integer = 0
                    For ii As Integer = 0 To MyGeom.Aussparungen.Count - 1
                        ' Openings with zero Laenge or Breite get no dimension row.
                        If MyGeom.Aussparungen(ii).Laenge = 0 Or MyGeom.Aussparungen(ii).Breite = 0 Then Continue For
                        pos += 1
                        cPreviewBase.g.Restore(gs)
                        gs = cPreviewBase.g.Save()
                        ' Row pos is offset by plattenDicke plus pos gaps in the negative y
                        ' direction of the unflipped gs state.
                        cPreviewBase.g.TranslateTransform(0.0, -plattenDicke * cPreviewBase.s - cDimensionLine.DimLinesGap * (pos))
                        If MyGeom.Aussparungen(ii).dX = 0 Then
                        Else
                            cDimensionLine.Draw(MyGeom.Aussparungen(ii).dX, " dX" & (ii + 1).ToString & " ")
                        End If
                        cPreviewBase.g.TranslateTransform(MyGeom.Aussparungen(ii).dX * cPreviewBase.s, 0.0)
                        If MyGeom.Aussparungen(ii).Laenge = 0 Then
                        Else
                            cDimensionLine.Draw(MyGeom.Aussparungen(ii).Laenge, " L" & (ii + 1).ToString & " ")
                        End If
                        cPreviewBase.g.TranslateTransform(MyGeom.Aussparungen(ii).Laenge * cPreviewBase.s, 0.0)
                        ' The third part is the length left after the opening, e.g. 6 - 1 - 2 = 3;
                        ' it is left out when it is zero or equals the whole length.
                        Height = bauteilLaenge - MyGeom.Aussparungen(ii).dX - MyGeom.Aussparungen(ii).Laenge
                        If Height = 0 Then
                        ElseIf Height = bauteilLaenge Then
                        Else
                            cDimensionLine.Draw(Height, "")
                        End If
                    Next

                    cPreviewBase.g.Restore(gs)
                    gs = cPreviewBase.g.Save()
                    ' L is drawn one gap below the element and omitted when the length or the slab
                    ' thickness is zero.
                    cPreviewBase.g.TranslateTransform(0.0, cDimensionLine.DimLinesGap)
                    If bauteilLaenge = 0 Then
                    ElseIf plattenDicke = 0 Then
                    Else
                        cDimensionLine.Draw(bauteilLaenge, " L ")
                    End If

                    cPreviewBase.g.Restore(gs)
                    gs = cPreviewBase.g.Save()
                    ' D, the total height, is drawn one gap left of the element after the -90
                    ' rotation.
                    cPreviewBase.g.RotateTransform(-90)
                    cPreviewBase.g.TranslateTransform(0.0, -cDimensionLine.DimLinesGap)
                    If bauteilLaenge = 0 Then
                    ElseIf _RippenHoehe = 0 Then
                    Else
                        cDimensionLine.Draw(_RippenHoehe, " D ")
                    End If

                    ' The anchor x spacing uses the second row below the element, because L
                    ' occupies the first; it is the same three-part chain as in the plan view.
                    If .AnkerAnzahl = 4 Then
                        'Ankerabstände Länge
                        If bauteilLaenge = 0 Then
                        Else
                            cPreviewBase.g.Restore(gs)
                            gs = cPreviewBase.g.Save()
                            cPreviewBase.g.TranslateTransform(0.0, cDimensionLine.DimLinesGap * 2)
                            cDimensionLine.Draw(.AnkerLage(0).dX, " <A1x ")
                            cPreviewBase.g.Restore(gs)
                            gs = cPreviewBase.g.Save()
                            cPreviewBase.g.TranslateTransform(.AnkerLage(0).dX * cPreviewBase.s, cDimensionLine.DimLinesGap * 2)
                            cDimensionLine.Draw(.AnkerLage(1).dX - .AnkerLage(0).dX, " A1x<>A2x ")
                            cPreviewBase.g.Restore(gs)
                            gs = cPreviewBase.g.Save()
                            cPreviewBase.g.TranslateTransform(.AnkerLage(1).dX * cPreviewBase.s, cDimensionLine.DimLinesGap * 2)
                            cDimensionLine.Draw(bauteilLaenge - .AnkerLage(1).dX, " A2x> ")
                        End If
                    End If

                End With

            End If

        End With

        cPreviewBase.g.ResetTransform()
    End Sub

    ''' <summary>
    ''' Side view across the width. It draws the slab with every rib in section, the rib axes and
    ''' the openings; with valid results it adds centre of gravity, anchors and Gehaenge, followed
    ''' by dimension lines.
    ''' </summary>
    Protected Overrides Sub Draw_RIGHT(elemType As cInputData.enElementTyp)

        If Not (elemType = cInputData.enElementTyp.Platte_Pi) And Not (elemType = cInputData.enElementTyp.Platte_Kassettendecke) Then Return

        Dim MyElement As cInputData = cPreviewBase.MyDataBox.LocalPosition.InputData

        Dim MyGeom As cRippenDecke = Nothing
        Select Case elemType
            Case cInputData.enElementTyp.Platte_Pi
                MyGeom = MyElement.Geom_PlattePi
            Case cInputData.enElementTyp.Platte_Kassettendecke
                MyGeom = MyElement.Geom_PlatteKasettendecke
            Case Else
                Exit Sub
        End Select

        cPreviewBase.g.ResetTransform()

        Dim plattenDicke As Single = MyGeom.PlattenDicke
        Dim bauteilBreite As Single = MyGeom.BauteilBreite
        Dim RippenHoehe As Single = 0

        If elemType = cInputData.enElementTyp.Platte_Kassettendecke Then
            ' A Kassettendecke has ribs in both directions, so the deeper of its two rib heights
            ' sets the element height; Platte_Pi uses RippenGeometrie_Y only.
            RippenHoehe = Math.Max(MyGeom.RippenGeometrie_Y.RippenHoehe, MyGeom.RippenGeometrie_X.RippenHoehe)
        Else
            RippenHoehe = MyGeom.RippenGeometrie_Y.RippenHoehe
        End If

        Dim _RippenHoehe As Single = MyGeom.PlattenDicke + RippenHoehe

        With Me
            Dim org As New PointF
            Dim pRect As RectangleF

            ' The width takes the place of the length in SetNullPt.
            org = .SetNullPt(MyGeom, _RippenHoehe, bauteilBreite)

            ' ------------------- zweite Platte bei Kassettendecke zeichnen -------------------
            If elemType = cInputData.enElementTyp.Platte_Kassettendecke Then
                ' The cross ribs of a Kassettendecke are outlined as a band hung from the slab
                ' underside: rib heights 0.4 and 0.3 shift the band up by 0.1, so it spans 0.1 to
                ' 0.4.
                .g.TranslateTransform(0, (RippenHoehe - MyGeom.RippenGeometrie_X.RippenHoehe) * .s)
                pRect = New RectangleF(0, 0, bauteilBreite * .s, MyGeom.RippenGeometrie_X.RippenHoehe * .s)
                .g.DrawRectangle(.penLine, pRect.X, pRect.Y, pRect.Width, pRect.Height)
            End If

            ' Restoring gsNull drops the band's shift; the origin then moves up to the top face,
            ' making y = 0 the top and negative y the depth.
            .g.Restore(.gsNull)
            .gsNull = .g.Save()
            .g.TranslateTransform(0, _RippenHoehe * .s)
            Dim pts As New List(Of PointF)

            pts.Add(New PointF(0, 0))
            pts.Add(New PointF(0, -plattenDicke * .s))
            ' pBreite is the width outside the spans between the outer ribs, and the first axis
            ' lies at pBreite / 2. With width 2.4, two axes and Achse(0) 1.2, pBreite is 1.2 and
            ' the axes are at 0.6 and 1.8.
            Dim pBreite As Single = MyGeom.BauteilBreite - MyGeom.RippenGeometrie_Y.Achse(0) * (MyGeom.RippenGeometrie_Y.AchsenAnzahl - 1)
            ' These are a rib's left corners at its top and at its foot, measured from the first
            ' axis; RippenBreiteOben 0.3 gives a top running from 0.45 to 0.75.
            Dim ptObenLeft As Single = pBreite / 2 - MyGeom.RippenGeometrie_Y.RippenBreiteOben / 2
            Dim ptUntenLeft As Single = pBreite / 2 - MyGeom.RippenGeometrie_Y.RippenBreiteUnten / 2

            ' For each rib the outline steps from the slab underside down the left flank, across
            ' the foot and up the right flank, shifted by Achse(0) per rib; it then closes along
            ' the right edge and the top face.
            For ii As Integer = 0 To MyGeom.RippenGeometrie_Y.AchsenAnzahl - 1
                pts.Add(New PointF(ptObenLeft * .s + MyGeom.RippenGeometrie_Y.Achse(0) * .s * ii, -plattenDicke * .s))
                pts.Add(New PointF(ptUntenLeft * .s + MyGeom.RippenGeometrie_Y.Achse(0) * .s * ii, -(plattenDicke + MyGeom.RippenGeometrie_Y.RippenHoehe) * .s))
                pts.Add(New PointF(ptUntenLeft * .s + MyGeom.RippenGeometrie_Y.RippenBreiteUnten * .s + MyGeom.RippenGeometrie_Y.Achse(0) * .s * ii, -(plattenDicke + MyGeom.RippenGeometrie_Y.RippenHoehe) * .s))
                pts.Add(New PointF(ptObenLeft * .s + MyGeom.RippenGeometrie_Y.RippenBreiteOben * .s + MyGeom.RippenGeometrie_Y.Achse(0) * .s * ii, -plattenDicke * .s))
            Next

            pts.Add(New PointF(bauteilBreite * .s, -plattenDicke * .s))
            pts.Add(New PointF(bauteilBreite * .s, 0))
            pts.Add(New PointF(0, 0))
            pts.Reverse()

            Dim ptsArr As PointF()
            ptsArr = pts.ToArray
            Dim t As New List(Of Byte)
            For i As Integer = 0 To pts.Count - 1
                t.Add(CByte(PathPointType.Line))
            Next
            t.Reverse()
            Dim typeArr As Byte()
            typeArr = t.ToArray

            Dim gPthOutline As New Drawing2D.GraphicsPath(ptsArr, typeArr)
            .g.FillPath(.brushFilling, gPthOutline)
            .g.DrawPath(.penLine, gPthOutline)

            ' ------------------- zeichnen der Rippenaxen -------------------
            Dim dashVal(3) As Single
            dashVal(0) = 36.0
            dashVal(1) = 2.0
            dashVal(2) = 1.0
            dashVal(3) = 2.0
            Dim myPen As New Pen(Color.Black)
            myPen.DashPattern = dashVal

            ' Axis lines overshoot the top face and the rib foot by 0.75 DimLinesGap.
            For ii As Integer = 0 To MyGeom.RippenGeometrie_Y.AchsenAnzahl - 1
                ptStart.X = (pBreite / 2 + MyGeom.RippenGeometrie_Y.Achse(0) * ii) * .s
                ptStart.Y = cDimensionLine.DimLinesGap * 0.75
                ptEnd.X = ptStart.X
                ptEnd.Y = -((plattenDicke + MyGeom.RippenGeometrie_Y.RippenHoehe) * .s + cDimensionLine.DimLinesGap * 0.75)
                .g.DrawLine(myPen, ptStart, ptEnd)
            Next

            Dim brush As New SolidBrush(Color.White)

            dashVal(0) = 4.0
            dashVal(1) = 2.0
            dashVal(2) = 4.0
            dashVal(3) = 2.0

            ' ------------------- zeichnen der Aussparungen -------------------
            For ii As Integer = 0 To MyGeom.Aussparungen.Count - 1

                ' Openings that reach the far end of BauteilLaenge are drawn solid and the rest
                ' dashed; in this view each appears as lines at dY and dY + Breite.
                If MyGeom.Aussparungen(ii).dX + MyGeom.Aussparungen(ii).Laenge >= MyGeom.BauteilLaenge Then
                    cPreviewBase.penLine.DashStyle = Drawing2D.DashStyle.Solid
                Else
                    cPreviewBase.penLine.DashPattern = dashVal
                End If

                ptStart.X = MyGeom.Aussparungen(ii).dY * .s
                ptStart.Y = 0

                ptEnd.X = ptStart.X
                ptEnd.Y = -plattenDicke * .s
                .g.DrawLine(.penLine, ptStart, ptEnd)

                ptStart.X = (MyGeom.Aussparungen(ii).dY + MyGeom.Aussparungen(ii).Breite) * .s
                ptStart.Y = 0

                ptEnd.X = ptStart.X
                ptEnd.Y = -plattenDicke * .s
                .g.DrawLine(.penLine, ptStart, ptEnd)

                .penLine.DashStyle = Drawing2D.DashStyle.Solid
            Next


            ' Schwerpunkt zeichnen
            If .MyDataBox.LocalPosition.Results.IsValid Then

                With .MyDataBox.LocalPosition.Results
                    cPreviewBase.g.Restore(cPreviewBase.gsNull)
                    cPreviewBase.gsNull = cPreviewBase.g.Save()
                    ' Placed as in the front view, but with Schwerpunkt.Y running across the
                    ' width.
                    cPreviewBase.g.TranslateTransform(.Schwerpunkt.Y * cPreviewBase.s, (_RippenHoehe + .Schwerpunkt.Z) * cPreviewBase.s)
                End With
                cGraphSymbol_HeavinessCenter.Draw(-1)
                DrawAnker(_RippenHoehe, enViewType.Right)
                DrawGehaenge(org, _RippenHoehe, bauteilBreite, enViewType.Right)
            End If

            ' ------------------- Bemaßungslinien zeichnen -------------------
            If cDimensionLine.Visible = True Then
                With cPreviewBase.MyDataBox.LocalPosition.InputData

                    ' ------------------- Bemaßungslinien für Ausöparungen ------------------
                    Dim Height As Single
                    ' Openings get rows as in Draw_FRONT, with dY, Breite and the rest of the
                    ' width as the three parts.
                    Dim pos As Integer = 0
                    Dim rName As String
                    For ii As Integer = 0 To MyGeom.Aussparungen.Count - 1
                        If MyGeom.Aussparungen(ii).Laenge = 0 Or MyGeom.Aussparungen(ii).Breite = 0 Then Continue For
                        pos += 1
                        cPreviewBase.g.Restore(gs)
                        gs = cPreviewBase.g.Save()
                        cPreviewBase.g.TranslateTransform(0.0, -plattenDicke * cPreviewBase.s - cDimensionLine.DimLinesGap * (pos))
                        If MyGeom.Aussparungen(ii).dY = 0 Then
                        Else
                            cDimensionLine.Draw(MyGeom.Aussparungen(ii).dY, " dY" & (ii + 1).ToString & " ")
                        End If
                        cPreviewBase.g.TranslateTransform(MyGeom.Aussparungen(ii).dY * cPreviewBase.s, 0.0)
                        If MyGeom.Aussparungen(ii).Breite = 0 Then
                        Else
                            cDimensionLine.Draw(MyGeom.Aussparungen(ii).Breite, " B" & (ii + 1).ToString & " ")
                        End If
                        cPreviewBase.g.TranslateTransform(MyGeom.Aussparungen(ii).Breite * cPreviewBase.s, 0.0)
                        ' The rest of the width after the opening, e.g. 2.4 - 0.5 - 1.0 = 0.9, is
                        ' skipped when it is zero or equals the full width.
                        Height = bauteilBreite - MyGeom.Aussparungen(ii).dY - MyGeom.Aussparungen(ii).Breite
                        If Height = 0 Then
                        ElseIf Height = bauteilBreite Then
                        Else
                            cDimensionLine.Draw(Height, "")
                        End If
                    Next

                    cPreviewBase.g.Restore(gs)
                    gs = cPreviewBase.g.Save()
                    ' The first row below holds half of pBreite, the rib spans and the other half,
                    ' which together sum to the width.
                    cPreviewBase.g.TranslateTransform(0.0, cDimensionLine.DimLinesGap)
                    If bauteilBreite = 0 Then
                    ElseIf pBreite = 0 Then
                    Else
                        cDimensionLine.Draw(pBreite / 2, "")
                    End If
                    cPreviewBase.g.TranslateTransform(pBreite / 2 * cPreviewBase.s, 0)
                    rName = ""
                    ' The span label is a for Platte_Pi and ay for a Kassettendecke.
                    If elemType = cInputData.enElementTyp.Platte_Pi Then
                        rName = " a "
                    Else
                        rName = " ay "
                    End If
                    For ii As Integer = 0 To MyGeom.RippenGeometrie_Y.AchsenAnzahl - 2
                        If bauteilBreite = 0 Then
                        ElseIf MyGeom.RippenGeometrie_Y.Achse(0) = 0 Then
                        Else
                            cDimensionLine.Draw(MyGeom.RippenGeometrie_Y.Achse(0), rName)
                        End If
                        cPreviewBase.g.TranslateTransform(MyGeom.RippenGeometrie_Y.Achse(0) * cPreviewBase.s, 0.0)
                    Next
                    If bauteilBreite = 0 Then
                    ElseIf pBreite = 0 Then
                    Else
                        cDimensionLine.Draw(pBreite / 2, "")
                    End If

                    cPreviewBase.g.Restore(gs)
                    gs = cPreviewBase.g.Save()
                    ' The overall width B takes the second row, below the rib chain.
                    cPreviewBase.g.TranslateTransform(0.0, 2 * cDimensionLine.DimLinesGap)
                    If bauteilBreite = 0 Then
                    ElseIf _RippenHoehe = 0 Then
                    Else
                        cDimensionLine.Draw(bauteilBreite, " B ")
                    End If

                    cPreviewBase.g.Restore(gs)
                    gs = cPreviewBase.g.Save()
                    cPreviewBase.g.RotateTransform(-90)
                    cPreviewBase.g.TranslateTransform(0.0, -cDimensionLine.DimLinesGap)
                    If bauteilBreite = 0 Then
                    ElseIf _RippenHoehe = 0 Then
                    Else
                        cDimensionLine.Draw(_RippenHoehe, " D ")
                    End If
                    ' The anchor y spacing needs the third row, because the rib chain and B fill
                    ' the first two.
                    If .AnkerAnzahl = 4 Then
                        'Ankerabstände Breite
                        If bauteilBreite = 0 Then
                        Else
                            cPreviewBase.g.Restore(gs)
                            gs = cPreviewBase.g.Save()
                            cPreviewBase.g.TranslateTransform(0.0, cDimensionLine.DimLinesGap * 3)
                            cDimensionLine.Draw(.AnkerLage(0).dY, " <A1y ")

                            cPreviewBase.g.Restore(gs)
                            gs = cPreviewBase.g.Save()
                            cPreviewBase.g.TranslateTransform(.AnkerLage(0).dY * cPreviewBase.s, cDimensionLine.DimLinesGap * 3)
                            cDimensionLine.Draw(.AnkerLage(2).dY - .AnkerLage(0).dY, " A1y<>A3y ")


                            cPreviewBase.g.Restore(gs)
                            gs = cPreviewBase.g.Save()
                            cPreviewBase.g.TranslateTransform(.AnkerLage(2).dY * cPreviewBase.s, cDimensionLine.DimLinesGap * 3)
                            cDimensionLine.Draw(bauteilBreite - .AnkerLage(2).dY, " A3y> ")
                        End If
                    End If

                End With

            End If


        End With
        cPreviewBase.g.ResetTransform()
    End Sub
End Class
