Option Explicit On

''' <summary>
''' Draws ropes or chains, one or two spreader beams, and the crane hooks above the element in the
''' front and right previews. All drawing goes to the shared graphics object through repeated
''' translations from a saved base state.
''' </summary>
Public Class cGraphSymbol_Gehaenge
    Inherits cPreviewBase

    ''' <summary>
    ''' Shared, and refreshed from MyDataBox.LocalPosition at the start of each draw and by the
    ''' TotalHeight and HookHeight properties. The values from the most recent read are used
    ''' everywhere.
    ''' </summary>
    Public Shared inputData As cInputData
    ''' <summary>
    ''' Holds the Results of MyDataBox.LocalPosition as last read by HookHeight or at the start of a
    ''' draw method. Every Schwerpunkt read below comes from this field. Both draw methods refresh
    ''' it before drawing, so a caller that changes the position between draws gets the new centre
    ''' of gravity. Code outside these methods that reads the field sees whatever the most recent
    ''' read left there.
    ''' </summary>
    Public Shared results As cResults

    Public Shared ClipBoundsPartToDraw As DockStyle
    ''' <summary>
    ''' The beam height, and also the overhang of a long beam past each outer anchor, in model units
    ''' before multiplying by s.
    ''' </summary>
    Public Const AXE_OFFSET As Integer = 20
    Public Const ERRECTIONARROW_OFFSET As Integer = 20
    ''' <summary>
    ''' The arrow head takes the outer two thirds of the height. Example: height 30 and width 6 give
    ''' a head from 10 to 30 with its base running from -3 to 3.
    ''' </summary>
    Public Const ERRECTIONARROW_HEIGHT As Integer = 30    'Pfeillänge
    ''' <summary>
    ''' Full base width of the arrow head. DrawErrectionArrow puts w / 2 on each side of the shaft.
    ''' Because VB's / operator returns a Double, an odd width such as 7 still gives symmetric base
    ''' points at -3.5 and 3.5, with no integer truncation.
    ''' </summary>
    Public Const ERRECTIONARROW_WIDTH As Integer = 6    'Pfeilbreite

    Public Shared penAxe As New Pen(Color.Blue)
    ''' <summary>
    ''' Outlines every beam rectangle in both views, drawn after the optional fill. Ropes use
    ''' cGraphSymbol_Seilen.penSymbol and beam fills use cGraphSymbol_Traverse.brushSymbol, so
    ''' changing this pen recolours only the beam outlines drawn here.
    ''' </summary>
    Public Shared penSymbol As New Pen(Color.Blue)
    Public Shared penBasic As New Pen(Color.Blue)
    Public Shared brushSymbol As New SolidBrush(Color.Blue)
    ''' <summary>
    ''' Copied once when the class is first used, so later changes to DimLinesGap are not picked up.
    ''' </summary>
    Public Shared OffsetTop As Integer = cDimensionLine.DimLinesGap

    Public Shared OffsetToAxe_SchnittLinien As Integer = 4
    Public Shared IsExtendingBounds As Boolean = False
    Public Shared MaxHeight As Single = -1
    ''' <summary>
    ''' Added to most rope, beam and hook Y values. It is left out for InSohleInnen hook points and
    ''' for anchors whose rope ends at dZ alone.
    ''' </summary>
    Public Shared OffsetY As Single = 0F

    ''' <summary>
    ''' Gives the vertical room the lifting gear needs above the element: the hook height, plus the
    ''' beam stack for the current GehaengeTyp, plus the top gap OffsetTop scaled back by s.
    ''' Example: SeilKette with HakenHoehe 150, OffsetTop 10 and s 0.5 gives 150 + 10 / 0.5 = 170. A
    ''' HakenHoehe of 0 first becomes 100 through HookHeight, so Traverse would give 100 + 20 + 20 =
    ''' 140.
    ''' </summary>
    Public Shared ReadOnly Property TotalHeight As Single
        Get
            ' Reading this property overwrites the shared inputData field, and HookHeight
            ' overwrites the shared results field. Both then refer to MyDataBox.LocalPosition at
            ' the moment of the call.
            inputData = MyDataBox.LocalPosition.InputData
            Select Case inputData.GehaengeTyp
                Case cInputData.enGehaengeTyp.SeilKette
                    ' Only OffsetTop is divided by s, so the result is in the same units as
                    ' HookHeight and the geometry. With no Case matching, the property returns 0.
                    Return HookHeight + OffsetTop / s
                Case cInputData.enGehaengeTyp.Traverse
                    ' 20 is one beam of AXE_OFFSET height sitting above the hook height.
                    Return HookHeight + 20.0F + OffsetTop / s
                Case cInputData.enGehaengeTyp.DoppelTraverse
                    ' Two beams of AXE_OFFSET height each (20 + 20) plus the 2-unit gap between
                    ' them, which matches the DoppelTraverse drawing (upper beam raised by
                    ' AXE_OFFSET + 2). Keep these literals in step if AXE_OFFSET or the gap
                    ' changes. Example: HakenHoehe 150 gives 150 + 42 + OffsetTop / s.
                    Return HookHeight + 40.0F + 2.0F + OffsetTop / s
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Returns the current position's HakenHoehe, with two substitutions. Every rope top, beam and
    ''' hook in both views is placed relative to this value, and TotalHeight adds to it. Changing
    ''' either substitute therefore moves the whole drawing and the reserved height together.
    ''' </summary>
    Public Shared ReadOnly Property HookHeight As Single
        Get
            results = MyDataBox.LocalPosition.Results
            ' Example: HakenHoehe 250 passes through as 250, and 0 becomes 100. Positive and
            ' negative infinity both become 10000, because Single.IsInfinity is true for either
            ' sign, so a negative infinite height is drawn far above the element, not below it.
            Dim h As Single = results.HakenHoehe
            ' A hook height of exactly 0 is drawn as 100, and an infinite one as 10000, so the
            ' hook never sits on the element and the drawing stays finite. NaN is not caught and
            ' is passed on unchanged.
            If h = 0.0 Then h = 100.0
            If Single.IsInfinity(h) Then h = 10000.0

            Return h
        End Get
    End Property

#Region "Methods"

    ''' <summary>
    ''' Draws an arrow from the local origin along +Y: a shaft from 0 to one third of the height,
    ''' then a filled triangle up to the full height. Position and direction come from the transform
    ''' already set on the graphics object.
    ''' </summary>
    Protected Shared Sub DrawErrectionArrow(ByVal s As Single)
        ' Sizes come from the constants alone, so the arrow's size on screen depends only on the
        ' transform already in place. The 1-pixel pen is created for this call and disposed at the
        ' end. Its colour also feeds the fill brush, so the outline and the head always match.
        Dim p As Pen = New Pen(Color.Blue, 1.0F)

        ' The three head edges go into one path so the same geometry can be filled and then
        ' outlined. The shaft is drawn separately as a plain line.
        Dim gp As New Drawing2D.GraphicsPath
        Dim p0 As PointF = New PointF(0.0F, 0.0F)
        Dim p1 As PointF = New PointF(0.0F, 0.0F)
        Dim w As Integer = ERRECTIONARROW_WIDTH
        Dim h As Integer = ERRECTIONARROW_HEIGHT

        ' Each AddLine starts where the previous one ended (p0 = p1 before the next end point is
        ' set). The base, right flank and left flank therefore chain into one connected figure
        ' that returns to its first point.
        p0.X = 0 - w / 2
        p0.Y = h / 3
        p1.X = w / 2
        p1.Y = h / 3
        gp.AddLine(p0, p1)
        p0 = p1
        p1.X = 0
        p1.Y = h
        gp.AddLine(p0, p1)
        p0 = p1
        ' This edge closes the triangle back at the left base point. FillPath would treat an open
        ' figure as closed anyway, but DrawPath only strokes the segments that exist, so without
        ' this edge the left flank would have no outline.
        p1.X = 0 - w / 2
        p1.Y = h / 3
        gp.AddLine(p0, p1)

        ' The shaft runs from the base of the head down to the origin. It is drawn before the
        ' head, so the filled triangle covers the join at one third of the height.
        p0.X = 0
        p0.Y = h / 3
        p1.X = 0
        p1.Y = 0
        g.DrawLine(p, p0, p1)

        ' Only the arrow head is smoothed. SmoothingMode is left at Default afterwards, whatever
        ' it was before the call.
        g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
        ' The brush takes its colour from the local pen, so the head keeps the same blue as the
        ' shaft. The brush is disposed by Using, and the path and pen are disposed by hand after
        ' the outline is drawn.
        Using b As New SolidBrush(p.Color)
            g.FillPath(b, gp)
        End Using
        g.DrawPath(p, gp)
        g.SmoothingMode = Drawing2D.SmoothingMode.Default
        gp.Dispose()
        p.Dispose()

    End Sub

    ''' <summary>
    ''' Draws a stroke 2 * s long from the current origin along +Y, using the hook symbol's colour
    ''' and a width of 2. The pen is created and disposed on each call. Callers translate to the top
    ''' of a lower beam first, so the stroke always starts AXE_OFFSET above the hook height and ends
    ''' where the raised upper beam begins.
    ''' </summary>
    Private Shared Sub DrawHookConnector(ByVal s As Single)
        Using pc As New Pen(cGraphSymbol_AnchorHook.penSymbol.Color, 2)
            g.DrawLine(pc, 0.0F, 0.0F, 0.0F, (2.0F * s))
        End Using
    End Sub

    ''' <summary>
    ''' Front view: horizontal positions come from dX and the centre of gravity's X, heights from dZ
    ''' and HookHeight. Rope ends and beams are chosen by GehaengeTyp, TraverseRichtung, ElementTyp
    ''' and AnkerAnordnungsPrinzip.
    ''' </summary>
    Protected Shared Sub DrawGehaenge_FrontView(ByVal s As Single)
        ' Both shared fields are refreshed first, so every branch below reads the current
        ' position's anchors, geometry and centre of gravity. HookHeight then reads Results again
        ' into the same shared field.
        inputData = MyDataBox.LocalPosition.InputData
        results = MyDataBox.LocalPosition.Results
        ' Inside this With block, members written with a leading dot belong to inputData. Lines
        ' that write inputData.Geom_… reach the same object through the shared field, because
        ' nothing in this method assigns inputData again.
        With inputData
            ' Read once so every rope, beam and hook in this drawing uses the same hook height.
            Dim h As Single = HookHeight

            Dim p0 As PointF = New PointF(0.0F, 0.0F)
            Dim p1 As PointF = New PointF(0.0F, 0.0F)
            ' SeilKette hangs every rope from one hook at the centre of gravity. Traverse adds one
            ' beam, drawn either along the anchors or end-on. DoppelTraverse stacks two beams
            ' joined by short connectors. A GehaengeTyp value other than these three draws
            ' nothing, and the transform and gsNull are left untouched.
            Select Case .GehaengeTyp
                Case cInputData.enGehaengeTyp.SeilKette
                    ' Graphics.Restore removes the saved state from the state stack, so it is
                    ' saved again straight away. Each block below therefore starts from the same
                    ' base transform, and its TranslateTransform does not add onto the one before.
                    ' gsNull must already hold a saved state when this method is entered.
                    g.Restore(gsNull)
                    gsNull = g.Save
                    ' Reused for every anchor. pSeil0 is the rope top, where it meets the hook,
                    ' and pSeil1 is the anchor end. Both hold device values already multiplied by
                    ' s, so each DrawLine works on the base transform without further scaling.
                    Dim pSeil0 As New PointF(0, 0)
                    Dim pSeil1 As New PointF(0, 0)
                    ' One rope is drawn per anchor, all meeting at the same top point. An empty
                    ' AnkerLage draws no ropes, but the hook below is still drawn at the centre of
                    ' gravity.
                    For i As Integer = 0 To .AnkerLage.Count - 1
                        ' Example: Schwerpunkt.X 500, h 100, OffsetY 0 and s 0.5 put every rope
                        ' top at (250, 50). Only the anchor end changes from one rope to the next.
                        pSeil0.X = results.Schwerpunkt.X * s
                        pSeil0.Y = (h + OffsetY) * s
                        ' For InSohleInnen, the rope top is moved to h + DeckelDicke and OffsetY
                        ' is not added. Beam and hook positions for this arrangement use the same
                        ' height, so all of them must change together.
                        If .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rund Then
                            If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
                                pSeil0.Y = (h + inputData.Geom_SchachtRund.DeckelDicke) * s
                            End If
                        ElseIf .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rechteckig Then
                            If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
                                pSeil0.Y = (h + inputData.Geom_SchachtRechteckig.DeckelDicke) * s
                            End If
                        End If

                        pSeil1.X = .AnkerLage(i).dX * s
                        ' Binder anchors use dZ without OffsetY, so their rope ends are not
                        ' shifted by OffsetY.
                        If .ElementTyp = cInputData.enElementTyp.Balken_Binder Then
                            pSeil1.Y = .AnkerLage(i).dZ * s
                        ' In the front view, a QuerDurch column's ropes end at OffsetY, not at the
                        ' anchor's dZ. The right view ends them at dZ.
                        ElseIf .ElementTyp = cInputData.enElementTyp.Stuetze AndAlso .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.Stuetze_QuerDurch Then
                            pSeil1.Y = OffsetY * s
                        ' For both shaft types, the rope end depends on the arrangement.
                        ' InWaendenWandseitig stops at OffsetY and is continued below.
                        ' InSohleInnen goes to dZ alone. Any other arrangement uses dZ + OffsetY,
                        ' like an ordinary element.
                        ElseIf .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rund Or .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rechteckig Then
                            If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig Then
                                pSeil1.Y = OffsetY * s
                            ElseIf .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
                                pSeil1.Y = .AnkerLage(i).dZ * s
                            Else
                                pSeil1.Y = (.AnkerLage(i).dZ + OffsetY) * s
                            End If
                        Else
                            pSeil1.Y = (.AnkerLage(i).dZ + OffsetY) * s
                        End If

                        g.DrawLine(cGraphSymbol_Seilen.penSymbol, pSeil0, pSeil1)

                        ' In the SeilKette front view, both shaft shapes get the extra vertical
                        ' segment. In the Traverse branches of this view, only the round shaft
                        ' does.
                        If .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rund Or .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rechteckig Then
                            If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig Then
                                ' For InWaendenWandseitig, the rope stops at height OffsetY and a
                                ' second, vertical segment continues from there to the anchor's
                                ' dZ, keeping the same X.
                                Dim p As New PointF(pSeil1.X, .AnkerLage(i).dZ * s)
                                g.DrawLine(cGraphSymbol_Seilen.penSymbol, pSeil1, p)
                            End If
                        End If
                    Next

                    ' The state is reset again so that the hook translation starts from the base
                    ' transform. The hook's Y must match the rope top chosen in the loop for the
                    ' same element type and arrangement, or the ropes will not meet the hook.
                    g.Restore(gsNull)
                    gsNull = g.Save
                    ' Example: a round shaft with InSohleInnen, h 100, DeckelDicke 20 and s 0.5
                    ' puts the hook at Y = 60, the same height the ropes started from. Any other
                    ' arrangement or element uses h + OffsetY.
                    If .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rund Then
                        If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
                            g.TranslateTransform(results.Schwerpunkt.X * s, (h + inputData.Geom_SchachtRund.DeckelDicke) * s)
                        Else
                            g.TranslateTransform(results.Schwerpunkt.X * s, (h + OffsetY) * s)
                        End If
                    ElseIf .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rechteckig Then
                        If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
                            g.TranslateTransform(results.Schwerpunkt.X * s, (h + inputData.Geom_SchachtRechteckig.DeckelDicke) * s)
                        Else
                            g.TranslateTransform(results.Schwerpunkt.X * s, (h + OffsetY) * s)

                        End If
                    Else
                        g.TranslateTransform(results.Schwerpunkt.X * s, (h + OffsetY) * s)
                    End If

                    ' The hook is drawn after the ropes, so it overlaps the rope tops.
                    cGraphSymbol_AnchorHook.Draw(1)

                Case cInputData.enGehaengeTyp.Traverse
                    ' TraverseRichtung X draws a long beam across the anchors, with hooks over
                    ' anchors. Y draws a short end-on block at the centre of gravity, with a
                    ' single hook. Any other value draws nothing for Traverse in this view.
                    Select Case .TraverseRichtung
                        Case cInputData.enTraverseRichtung.X
                            ' Traverse
                            g.Restore(gsNull)
                            gsNull = g.Save
                            ' Declared outside the inner Select so that the shared DrawRectangle
                            ' after it outlines the same rectangle each case built and filled.
                            Dim r As Rectangle
                            Select Case .ElementTyp
                                Case cInputData.enElementTyp.Wand_Standard,
                                    cInputData.enElementTyp.Balken_Rechteck,
                                    cInputData.enElementTyp.Balken_Doppel_T_Traeger,
                                    cInputData.enElementTyp.Balken_Binder
                                    ' The beam spans the outer anchors plus an AXE_OFFSET overhang
                                    ' on each side. Example with dX 100 and 400 and s = 0.5: width
                                    ' = 300 * 0.5 + 2 * 20 * 0.5 = 170, and with the translation
                                    ' below it covers 40..210. If AnkerLage has neither 4 nor 2
                                    ' entries, r keeps its default zero size.
                                    If .AnkerLage.Count = 4 Then r = New Rectangle(0, 0, CInt((.AnkerLage(3).dX - .AnkerLage(0).dX) * s + 2 * AXE_OFFSET * s), CInt(AXE_OFFSET * s))
                                    If .AnkerLage.Count = 2 Then r = New Rectangle(0, 0, CInt((.AnkerLage(1).dX - .AnkerLage(0).dX) * s + 2 * AXE_OFFSET * s), CInt(AXE_OFFSET * s))

                                    ' Moves the origin to AXE_OFFSET left of the first anchor so
                                    ' the rectangle built from 0 gets its left overhang. This
                                    ' relies on AnkerLage(0) being the leftmost anchor in X.
                                    g.TranslateTransform(.AnkerLage(0).dX * s - AXE_OFFSET * s, (h + OffsetY + 0.0F) * s)
                                    ' The fill uses the beam symbol's brush. The outline drawn
                                    ' after the Select uses this class's penSymbol, so the two can
                                    ' differ in colour.
                                    g.FillRectangle(cGraphSymbol_Traverse.brushSymbol, r)
                                Case cInputData.enElementTyp.Wand_Sandwich
                                    ' An exception while building the span, such as CInt
                                    ' overflowing on a very large span times s, ends the whole
                                    ' method. When AnkerLage does not hold exactly two entries, r
                                    ' stays zero-sized and no exception is raised here.
                                    Try
                                        If .AnkerLage.Count = 2 Then r = New Rectangle(0, 0, CInt((.AnkerLage(1).dX - .AnkerLage(0).dX) * s + 2 * AXE_OFFSET * s), CInt(AXE_OFFSET * s))
                                    Catch ex As Exception
                                        ' Leaves the whole method, not just this case, so no ropes
                                        ' and no hook are drawn for this element.
                                        Return
                                    End Try

                                    ' AnkerLage(0) is read outside the Try, so at least one anchor
                                    ' must exist for this element type.
                                    g.TranslateTransform(.AnkerLage(0).dX * s - AXE_OFFSET * s, (h + OffsetY + 0.0F) * s)
                                    g.FillRectangle(cGraphSymbol_Traverse.brushSymbol, r)
                                Case cInputData.enElementTyp.SchachtKasten_Rund, cInputData.enElementTyp.SchachtKasten_Rechteckig
                                    ' Reads AnkerLage(1), so at least two anchors are needed.
                                    ' Anchors 0 and 1 are taken as the outer ones in X.
                                    r = New Rectangle(0, 0, CInt((.AnkerLage(1).dX - .AnkerLage(0).dX) * s + 2 * AXE_OFFSET * s), CInt(AXE_OFFSET * s))
                                    If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
                                        Dim deckelDicke As Single = 0.0F
                                        Dim BauteilDicke As Single
                                        If .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rund Then
                                            deckelDicke = .Geom_SchachtRund.DeckelDicke
                                            BauteilDicke = .Geom_SchachtRund.BauteilDicke
                                        End If
                                        If .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rechteckig Then
                                            deckelDicke = .Geom_SchachtRechteckig.DeckelDicke
                                            BauteilDicke = .Geom_SchachtRechteckig.BauteilDicke
                                        End If
                                        ' Example: AnkerLage(0).dX 100, h 100, DeckelDicke 20 and
                                        ' s 0.5 move the origin to (100 * 0.5 - 20 * 0.5, 120 *
                                        ' 0.5) = (40, 60). The beam therefore sits at the same
                                        ' height as the InSohleInnen rope tops and hooks.
                                        g.TranslateTransform(.AnkerLage(0).dX * s - AXE_OFFSET * s, (h + deckelDicke + 0.0F) * s)
                                        ' The beam is filled only when the hook height reaches the
                                        ' inner depth BauteilDicke - DeckelDicke. Otherwise
                                        ' DrawRectangle below still draws its outline. Example:
                                        ' BauteilDicke 150 and DeckelDicke 20 give a threshold of
                                        ' 130, so h = 100 leaves the beam unfilled.
                                        If h >= (BauteilDicke - deckelDicke) Then g.FillRectangle(cGraphSymbol_Traverse.brushSymbol, r)
                                    Else
                                        g.TranslateTransform(.AnkerLage(0).dX * s - AXE_OFFSET * s, (h + OffsetY + 0.0F) * s)
                                        g.FillRectangle(cGraphSymbol_Traverse.brushSymbol, r)
                                    End If
                                Case Else
                                    ' Same two-anchor span rule as the shaft case above.
                                    r = New Rectangle(0, 0, CInt((.AnkerLage(1).dX - .AnkerLage(0).dX) * s + 2 * AXE_OFFSET * s), CInt(AXE_OFFSET * s))
                                    g.TranslateTransform(.AnkerLage(0).dX * s - AXE_OFFSET * s, (h + OffsetY + 0.0F) * s)
                                    g.FillRectangle(cGraphSymbol_Traverse.brushSymbol, r)
                            End Select

                            ' The outline is drawn even where the fill was skipped or the Catch
                            ' did not return.
                            g.DrawRectangle(penSymbol, r)
                            ' A second pass over ElementTyp draws the ropes and hooks.
                            ' Wand_Sandwich joins the wall and beam group here, even though it had
                            ' its own beam case above, so its ropes follow the 4- and 2-anchor
                            ' rules.
                            Select Case .ElementTyp
                                Case cInputData.enElementTyp.Wand_Standard,
                                    cInputData.enElementTyp.Wand_Sandwich,
                                    cInputData.enElementTyp.Balken_Rechteck,
                                    cInputData.enElementTyp.Balken_Doppel_T_Traeger,
                                    cInputData.enElementTyp.Balken_Binder
                                    ' For this group, a count other than 4 or 2 draws no ropes and
                                    ' no hooks. The beam outline above is still drawn.
                                    If .AnkerLage.Count = 4 Then
                                        ' 4 Seile je Seite vom Schwerpunkt zur Hälften-Mitte
                                        g.Restore(gsNull)
                                        gsNull = g.Save
                                        Dim pSeil0 As New PointF(0, 0)
                                        Dim pSeil1 As New PointF(0, 0)
                                        ' Anchors with index below 2 hang from the midpoint of the
                                        ' first pair, and the rest from the midpoint of the second
                                        ' pair. This loop relies on exactly four entries, which
                                        ' the Count check above ensures.
                                        For i As Integer = 0 To .AnkerLage.Count - 1
                                            If i < 2 Then
                                                ' With four anchors, anchors 0/1 and 2/3 are taken
                                                ' as two pairs, each hung from the X midpoint of its
                                                ' pair. Example: dX 0, 200, 800, 1000 puts the two
                                                ' hooks at 100 and 900.
                                                pSeil0.X = (.AnkerLage(0).dX + (.AnkerLage(1).dX - .AnkerLage(0).dX) / 2) * s
                                                pSeil0.Y = (h + OffsetY) * s

                                                pSeil1.X = .AnkerLage(i).dX * s
                                                ' Binder anchors end at dZ without OffsetY, the same
                                                ' rule the SeilKette branch uses for Binder.
                                                If .ElementTyp = cInputData.enElementTyp.Balken_Binder Then
                                                    pSeil1.Y = .AnkerLage(i).dZ * s
                                                Else
                                                    pSeil1.Y = (.AnkerLage(i).dZ + OffsetY) * s
                                                End If

                                                g.DrawLine(cGraphSymbol_Seilen.penSymbol, pSeil0, pSeil1)
                                            Else
                                                ' Example: anchors 2 and 3 at dX 800 and 1000 with s
                                                ' 0.5 give (800 + 100) * 0.5 = 450 as the rope top X
                                                ' for both ropes of the second pair.
                                                pSeil0.X = (.AnkerLage(2).dX + (.AnkerLage(3).dX - .AnkerLage(2).dX) / 2) * s
                                                pSeil0.Y = (h + OffsetY) * s

                                                pSeil1.X = .AnkerLage(i).dX * s
                                                If .ElementTyp = cInputData.enElementTyp.Balken_Binder Then
                                                    pSeil1.Y = .AnkerLage(i).dZ * s
                                                Else
                                                    pSeil1.Y = (.AnkerLage(i).dZ + OffsetY) * s
                                                End If

                                                g.DrawLine(cGraphSymbol_Seilen.penSymbol, pSeil0, pSeil1)
                                            End If
                                        Next

                                        g.Restore(gsNull)
                                        gsNull = g.Save
                                        ' This hook position must use the same midpoint formula as
                                        ' the rope start for anchors 0 and 1, or the ropes will
                                        ' not meet the hook.
                                        g.TranslateTransform((.AnkerLage(0).dX + (.AnkerLage(1).dX - .AnkerLage(0).dX) / 2) * s, (h + OffsetY) * s)
                                        cGraphSymbol_AnchorHook.Draw(1)

                                        g.Restore(gsNull)
                                        gsNull = g.Save
                                        ' Same midpoint rule for the second pair, anchors 2 and 3.
                                        g.TranslateTransform((.AnkerLage(2).dX + (.AnkerLage(3).dX - .AnkerLage(2).dX) / 2) * s, (h + OffsetY) * s)
                                        cGraphSymbol_AnchorHook.Draw(1)
                                    ' With two anchors there are two vertical ropes and two hooks,
                                    ' one above each anchor, and no shared midpoint. The rope ends
                                    ' follow the same Binder and OffsetY rule as in the
                                    ' four-anchor case.
                                    ElseIf .AnkerLage.Count = 2 Then
                                        ' 1 Seil je Seite vom Schwerpunkt über vorne zur Hälften-Mitte
                                        g.Restore(gsNull)
                                        gsNull = g.Save
                                        Dim pSeil0 As New PointF(0, 0)
                                        Dim pSeil1 As New PointF(0, 0)
                                        For i As Integer = 0 To .AnkerLage.Count - 1
                                            ' Rope start and end share the anchor X, so with two
                                            ' anchors each rope is drawn vertically and each
                                            ' anchor gets its own hook.
                                            pSeil0.X = .AnkerLage(i).dX * s
                                            pSeil0.Y = (h + OffsetY) * s

                                            pSeil1.X = .AnkerLage(i).dX * s
                                            If .ElementTyp = cInputData.enElementTyp.Balken_Binder Then
                                                pSeil1.Y = .AnkerLage(i).dZ * s
                                            Else
                                                pSeil1.Y = (.AnkerLage(i).dZ + OffsetY) * s
                                            End If

                                            g.DrawLine(cGraphSymbol_Seilen.penSymbol, pSeil0, pSeil1)
                                        Next

                                        g.Restore(gsNull)
                                        gsNull = g.Save
                                        ' Each hook is translated from a freshly restored state,
                                        ' so the second TranslateTransform below places its hook
                                        ' absolutely and not relative to the first one.
                                        g.TranslateTransform(.AnkerLage(0).dX * s, (h + OffsetY) * s)
                                        cGraphSymbol_AnchorHook.Draw(1)

                                        g.Restore(gsNull)
                                        gsNull = g.Save
                                        g.TranslateTransform(.AnkerLage(1).dX * s, (h + OffsetY) * s)
                                        cGraphSymbol_AnchorHook.Draw(1)
                                    End If

                                ' Shafts, columns and every other element type not listed above:
                                ' one vertical rope per anchor, at that anchor's dX. Hooks are
                                ' drawn only above anchors 0 and 1, so at least two anchors are
                                ' needed.
                                Case Else
                                    g.Restore(gsNull)
                                    gsNull = g.Save
                                    Dim pSeil0 As New PointF(0, 0)
                                    Dim pSeil1 As New PointF(0, 0)
                                    For i As Integer = 0 To .AnkerLage.Count - 1
                                        ' Rope tops sit straight above each anchor at hook height,
                                        ' not at a shared point. The InSohleInnen shafts raise
                                        ' them to h + DeckelDicke without OffsetY.
                                        pSeil0.X = .AnkerLage(i).dX * s
                                        pSeil0.Y = (h + OffsetY) * s

                                        If .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rund Then
                                            If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
                                                pSeil0.Y = (h + inputData.Geom_SchachtRund.DeckelDicke) * s
                                            End If
                                        ElseIf .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rechteckig Then
                                            If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
                                                pSeil0.Y = (h + inputData.Geom_SchachtRechteckig.DeckelDicke) * s
                                            End If
                                        End If

                                        pSeil1.X = .AnkerLage(i).dX * s
                                        ' This is the default end. It is overridden below for the
                                        ' two shaft types, depending on the arrangement.
                                        pSeil1.Y = (.AnkerLage(i).dZ + OffsetY) * s
                                        ' The round and rectangular shafts differ here. For
                                        ' InWaendenWandseitig the round shaft ends at OffsetY (a
                                        ' vertical segment is added below), while the rectangular
                                        ' shaft goes straight to dZ.
                                        If .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rund Then
                                            If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig Then
                                                pSeil1.Y = OffsetY * s
                                            ElseIf .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
                                                pSeil1.Y = .AnkerLage(i).dZ * s
                                            Else
                                                pSeil1.Y = (.AnkerLage(i).dZ + OffsetY) * s
                                            End If
                                        ElseIf .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rechteckig Then
                                            If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig Then
                                                pSeil1.Y = .AnkerLage(i).dZ * s
                                            ElseIf .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
                                                pSeil1.Y = .AnkerLage(i).dZ * s
                                            Else
                                                pSeil1.Y = (.AnkerLage(i).dZ + OffsetY) * s
                                            End If
                                        Else
                                            pSeil1.Y = (.AnkerLage(i).dZ + OffsetY) * s
                                        End If

                                        g.DrawLine(cGraphSymbol_Seilen.penSymbol, pSeil0, pSeil1)

                                        If .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rund Then
                                            If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig Then
                                                Dim p As New PointF(pSeil1.X, .AnkerLage(i).dZ * s)
                                                g.DrawLine(cGraphSymbol_Seilen.penSymbol, pSeil1, p)
                                            End If
                                        End If
                                    Next

                                    ' Hook heights repeat the rope-top rule: h + DeckelDicke for
                                    ' InSohleInnen shafts and h + OffsetY otherwise. This keeps
                                    ' each hook on the top of its vertical rope.
                                    g.Restore(gsNull)
                                    gsNull = g.Save
                                    If .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rund Then
                                        If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
                                            g.TranslateTransform(.AnkerLage(0).dX * s, (h + inputData.Geom_SchachtRund.DeckelDicke) * s)
                                        Else
                                            g.TranslateTransform(.AnkerLage(0).dX * s, (h + OffsetY) * s)
                                        End If
                                    ElseIf .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rechteckig Then
                                        If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
                                            g.TranslateTransform(.AnkerLage(0).dX * s, (h + inputData.Geom_SchachtRechteckig.DeckelDicke) * s)
                                        Else
                                            g.TranslateTransform(.AnkerLage(0).dX * s, (h + OffsetY) * s)
                                        End If
                                    Else
                                        g.TranslateTransform(.AnkerLage(0).dX * s, (h + OffsetY) * s)
                                    End If
                                    cGraphSymbol_AnchorHook.Draw(1)

                                    ' Second hook, above anchor 1. With more than two anchors, the
                                    ' ropes to anchor 2 and later are drawn but get no hook of
                                    ' their own.
                                    g.Restore(gsNull)
                                    gsNull = g.Save
                                    If .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rund Then
                                        If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
                                            g.TranslateTransform(.AnkerLage(1).dX * s, (h + inputData.Geom_SchachtRund.DeckelDicke) * s)
                                        Else
                                            g.TranslateTransform(.AnkerLage(1).dX * s, (h + OffsetY) * s)
                                        End If
                                    ElseIf .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rechteckig Then
                                        If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
                                            g.TranslateTransform(.AnkerLage(1).dX * s, (h + inputData.Geom_SchachtRechteckig.DeckelDicke) * s)
                                        Else
                                            g.TranslateTransform(.AnkerLage(1).dX * s, (h + OffsetY) * s)
                                        End If
                                    Else
                                        g.TranslateTransform(.AnkerLage(1).dX * s, (h + OffsetY) * s)
                                    End If
                                    cGraphSymbol_AnchorHook.Draw(1)

                            End Select

                        ' The end-on branch: every rope converges on Schwerpunkt.X, like
                        ' SeilKette, but a short beam block is drawn from hook height upward
                        ' before the ropes.
                        Case cInputData.enTraverseRichtung.Y
                            ' Traverse
                            g.Restore(gsNull)
                            gsNull = g.Save
                            ' The beam is seen end-on in this view: a 5-unit wide block, shifted
                            ' 2.5 left so it is centred on the centre of gravity's X.
                            Dim r As Rectangle = New Rectangle(0, 0, CInt(5.0F * s), CInt(AXE_OFFSET * s))

                            ' BauteilDicke stays 0 when the element is not one of the shaft types,
                            ' so the fill threshold becomes h >= 0 minus DeckelDicke.
                            If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
                                Dim deckelDicke As Single = 0.0F
                                Dim BauteilDicke As Single
                                If .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rund Then
                                    deckelDicke = .Geom_SchachtRund.DeckelDicke
                                    BauteilDicke = .Geom_SchachtRund.BauteilDicke
                                End If
                                If .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rechteckig Then
                                    deckelDicke = .Geom_SchachtRechteckig.DeckelDicke
                                    BauteilDicke = .Geom_SchachtRechteckig.BauteilDicke
                                End If
                                g.TranslateTransform(results.Schwerpunkt.X * s - 2.5 * s, (h + deckelDicke + 0.0F) * s)
                                If h >= (BauteilDicke - deckelDicke) Then g.FillRectangle(cGraphSymbol_Traverse.brushSymbol, r)
                            Else
                                g.TranslateTransform(results.Schwerpunkt.X * s - 2.5 * s, (h + OffsetY + 0.0F) * s)
                                g.FillRectangle(cGraphSymbol_Traverse.brushSymbol, r)
                            End If

                            ' The outline is drawn whether or not the fill above ran.
                            g.DrawRectangle(penSymbol, r)

                            g.Restore(gsNull)
                            gsNull = g.Save
                            Dim pSeil0 As New PointF(0, 0)
                            Dim pSeil1 As New PointF(0, 0)
                            ' Every rope starts at the centre of gravity's X. They fan out from
                            ' the single hook drawn at the end of this branch, whatever the number
                            ' of anchors.
                            For i As Integer = 0 To .AnkerLage.Count - 1
                                pSeil0.X = results.Schwerpunkt.X * s
                                pSeil0.Y = (h + OffsetY) * s
                                If .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rund Then
                                    If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
                                        pSeil0.Y = (h + inputData.Geom_SchachtRund.DeckelDicke) * s
                                    End If
                                ElseIf .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rechteckig Then
                                    If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
                                        pSeil0.Y = (h + inputData.Geom_SchachtRechteckig.DeckelDicke) * s
                                    End If
                                End If

                                pSeil1.X = .AnkerLage(i).dX * s
                                pSeil1.Y = (.AnkerLage(i).dZ + OffsetY) * s
                                If .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rund Then
                                    If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig Then
                                        pSeil1.Y = OffsetY * s
                                    ElseIf .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
                                        pSeil1.Y = .AnkerLage(i).dZ * s
                                    Else
                                        pSeil1.Y = (.AnkerLage(i).dZ + OffsetY) * s
                                    End If
                                ElseIf .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rechteckig Then
                                    If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig Then
                                        pSeil1.Y = .AnkerLage(i).dZ * s
                                    ElseIf .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
                                        pSeil1.Y = .AnkerLage(i).dZ * s
                                    Else
                                        pSeil1.Y = (.AnkerLage(i).dZ + OffsetY) * s
                                    End If
                                ' For Rohr_ImKaempfer, ropes end at the anchor's dZ without
                                ' OffsetY. Every other Rohr arrangement keeps dZ + OffsetY.
                                ElseIf .ElementTyp = cInputData.enElementTyp.Rohr Then
                                    If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.Rohr_ImKaempfer Then
                                        pSeil1.Y = .AnkerLage(i).dZ * s
                                    End If
                                End If

                                g.DrawLine(cGraphSymbol_Seilen.penSymbol, pSeil0, pSeil1)

                                If .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rund Then
                                    If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig Then
                                        Dim p As New PointF(pSeil1.X, .AnkerLage(i).dZ * s)
                                        g.DrawLine(cGraphSymbol_Seilen.penSymbol, pSeil1, p)
                                    End If
                                End If
                            Next

                            ' Only one hook is drawn, at Schwerpunkt.X. Its height again follows
                            ' the rope-top rule, h + DeckelDicke for InSohleInnen shafts and h +
                            ' OffsetY otherwise.
                            g.Restore(gsNull)
                            gsNull = g.Save
                            If .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rund Then
                                If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
                                    g.TranslateTransform(results.Schwerpunkt.X * s, (h + inputData.Geom_SchachtRund.DeckelDicke) * s)
                                Else
                                    g.TranslateTransform(results.Schwerpunkt.X * s, (h + OffsetY) * s)
                                End If
                            ElseIf .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rechteckig Then
                                If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
                                    g.TranslateTransform(results.Schwerpunkt.X * s, (h + inputData.Geom_SchachtRechteckig.DeckelDicke) * s)
                                Else
                                    g.TranslateTransform(results.Schwerpunkt.X * s, (h + OffsetY) * s)
                                End If
                            Else
                                g.TranslateTransform(results.Schwerpunkt.X * s, (h + OffsetY) * s)
                            End If

                            cGraphSymbol_AnchorHook.Draw(1)

                    End Select

                Case cInputData.enGehaengeTyp.DoppelTraverse

                    ' Set only for InSohleInnen. It then sends every beam and connector height
                    ' through DeckelDicke instead of OffsetY. For element types other than the two
                    ' shafts, DeckelDicke and BauteilDicke stay 0.
                    Dim HasSoHlDeckelDicke As Boolean = False
                    Dim deckelDicke As Single = 0.0F
                    Dim BauteilDicke As Single = 0.0F
                    If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
                        If .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rund Then
                            deckelDicke = .Geom_SchachtRund.DeckelDicke
                            BauteilDicke = .Geom_SchachtRund.BauteilDicke
                        End If
                        If .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rechteckig Then
                            deckelDicke = .Geom_SchachtRechteckig.DeckelDicke
                            BauteilDicke = .Geom_SchachtRechteckig.BauteilDicke
                        End If
                        HasSoHlDeckelDicke = True
                    End If

                    ' X draws a long upper beam over anchors 0 and 1, resting on one end-on lower
                    ' block under each of those anchors. Y draws one end-on upper block at the
                    ' centre of gravity, resting on a long lower beam. Any other value draws
                    ' nothing.
                    Select Case .TraverseRichtung
                        Case cInputData.enTraverseRichtung.X
                            g.Restore(gsNull)
                            gsNull = g.Save
                            ' The upper beam spans anchors 0 and 1 with AXE_OFFSET overhang and is
                            ' raised by AXE_OFFSET + 2, which leaves a 2-unit gap above the lower
                            ' beams.
                            Dim r As Rectangle = New Rectangle(0, 0, CInt((.AnkerLage(1).dX - .AnkerLage(0).dX) * s + 2 * AXE_OFFSET * s), CInt(AXE_OFFSET * s))
                            If HasSoHlDeckelDicke Then
                                ' Example without InSohleInnen: h 100, OffsetY 0 and s 0.5 give Y
                                ' = (100 + 20 + 2) * 0.5 = 61. The lower blocks end at (100 + 20)
                                ' * 0.5 = 60, which leaves the 1-pixel gap that the connectors
                                ' fill.
                                g.TranslateTransform(.AnkerLage(0).dX * s - AXE_OFFSET * s, (h + deckelDicke + 0.0F + AXE_OFFSET + 2.0F) * s)
                                If h >= (BauteilDicke - deckelDicke) Then g.FillRectangle(cGraphSymbol_Traverse.brushSymbol, r)
                            Else
                                g.TranslateTransform(.AnkerLage(0).dX * s - AXE_OFFSET * s, (h + OffsetY + 0.0F + AXE_OFFSET + 2.0F) * s)
                                g.FillRectangle(cGraphSymbol_Traverse.brushSymbol, r)
                            End If
                            g.DrawRectangle(penSymbol, r)

                            g.Restore(gsNull)
                            gsNull = g.Save
                            ' The lower beams are seen end-on: one 5-unit block centred on each
                            ' anchor, at hook height.
                            r = New Rectangle(0, 0, CInt(5.0F * s), CInt(AXE_OFFSET * s))
                            If HasSoHlDeckelDicke Then
                                g.TranslateTransform(.AnkerLage(0).dX * s - 2.5 * s, (h + deckelDicke + 0.0F) * s)
                                If h >= (BauteilDicke - deckelDicke) Then g.FillRectangle(cGraphSymbol_Traverse.brushSymbol, r)
                            Else
                                g.TranslateTransform(.AnkerLage(0).dX * s - 2.5 * s, (h + OffsetY + 0.0F) * s)
                                g.FillRectangle(cGraphSymbol_Traverse.brushSymbol, r)
                            End If
                            g.DrawRectangle(penSymbol, r)

                            g.Restore(gsNull)
                            gsNull = g.Save
                            ' Same size again. This block is centred on anchor 1's dX, so together
                            ' the two lower blocks carry both ends of the upper beam.
                            r = New Rectangle(0, 0, CInt(5.0F * s), CInt(AXE_OFFSET * s))
                            If HasSoHlDeckelDicke Then
                                g.TranslateTransform(.AnkerLage(1).dX * s - 2.5 * s, (h + deckelDicke + 0.0F) * s)
                                If h >= (BauteilDicke - deckelDicke) Then g.FillRectangle(cGraphSymbol_Traverse.brushSymbol, r)
                            Else
                                g.TranslateTransform(.AnkerLage(1).dX * s - 2.5 * s, (h + OffsetY + 0.0F) * s)
                                g.FillRectangle(cGraphSymbol_Traverse.brushSymbol, r)
                            End If
                            g.DrawRectangle(penSymbol, r)

                            g.Restore(gsNull)
                            gsNull = g.Save
                            ' The connector starts at the top of the lower block under anchor 0,
                            ' AXE_OFFSET above hook height, and rises through the gap to the upper
                            ' beam.
                            If HasSoHlDeckelDicke Then
                                g.TranslateTransform(.AnkerLage(0).dX * s, (h + deckelDicke + 0.0F + AXE_OFFSET) * s)
                            Else
                                g.TranslateTransform(.AnkerLage(0).dX * s, (h + OffsetY + 0.0F + AXE_OFFSET) * s)
                            End If
                            ' A short line of 2 units, starting at the top of a lower beam,
                            ' bridges the 2-unit gap to the upper beam. Its length and the + 2.0F
                            ' offsets must match.
                            DrawHookConnector(s)

                            g.Restore(gsNull)
                            gsNull = g.Save
                            If HasSoHlDeckelDicke Then
                                g.TranslateTransform(.AnkerLage(1).dX * s, (h + deckelDicke + 0.0F + AXE_OFFSET) * s)
                            Else
                                g.TranslateTransform(.AnkerLage(1).dX * s, (h + OffsetY + 0.0F + AXE_OFFSET) * s)
                            End If
                            DrawHookConnector(s)

                            g.Restore(gsNull)
                            gsNull = g.Save
                            Dim pSeil0 As New PointF(0, 0)
                            Dim pSeil1 As New PointF(0, 0)
                            ' Ropes and hooks here follow the same per-anchor rules as the
                            ' long-beam Traverse case, except that both shaft shapes stop at
                            ' OffsetY and get the vertical continuation for InWaendenWandseitig.
                            For i As Integer = 0 To .AnkerLage.Count - 1
                                pSeil0.X = .AnkerLage(i).dX * s
                                ' Ropes run vertically from each anchor up to the bottom of the
                                ' lower beam at hook height.
                                pSeil0.Y = (h + OffsetY) * s
                                If .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rund Then
                                    If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
                                        pSeil0.Y = (h + inputData.Geom_SchachtRund.DeckelDicke) * s
                                    End If
                                ElseIf .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rechteckig Then
                                    If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
                                        pSeil0.Y = (h + inputData.Geom_SchachtRechteckig.DeckelDicke) * s
                                    End If
                                End If

                                pSeil1.X = .AnkerLage(i).dX * s
                                pSeil1.Y = (.AnkerLage(i).dZ + OffsetY) * s
                                If .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rund Or .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rechteckig Then
                                    If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig Then
                                        pSeil1.Y = OffsetY * s
                                    ElseIf .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
                                        pSeil1.Y = .AnkerLage(i).dZ * s
                                    Else
                                        pSeil1.Y = (.AnkerLage(i).dZ + OffsetY) * s
                                    End If
                                Else
                                    pSeil1.Y = (.AnkerLage(i).dZ + OffsetY) * s
                                End If
                                g.DrawLine(cGraphSymbol_Seilen.penSymbol, pSeil0, pSeil1)

                                If .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rund Or .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rechteckig Then
                                    If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig Then
                                        Dim p As New PointF(pSeil1.X, .AnkerLage(i).dZ * s)
                                        g.DrawLine(cGraphSymbol_Seilen.penSymbol, pSeil1, p)
                                    End If
                                End If

                            Next

                            ' Hooks are drawn over anchors 0 and 1 only. Reading AnkerLage(1) for
                            ' the beam span earlier already requires at least two anchors.
                            g.Restore(gsNull)
                            gsNull = g.Save
                            If .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rund Then
                                If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
                                    g.TranslateTransform(.AnkerLage(0).dX * s, (h + inputData.Geom_SchachtRund.DeckelDicke) * s)
                                Else
                                    g.TranslateTransform(.AnkerLage(0).dX * s, (h + OffsetY) * s)
                                End If
                            ElseIf .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rechteckig Then
                                If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
                                    g.TranslateTransform(.AnkerLage(0).dX * s, (h + inputData.Geom_SchachtRechteckig.DeckelDicke) * s)
                                Else
                                    g.TranslateTransform(.AnkerLage(0).dX * s, (h + OffsetY) * s)
                                End If
                            Else
                                g.TranslateTransform(.AnkerLage(0).dX * s, (h + OffsetY) * s)
                            End If
                            cGraphSymbol_AnchorHook.Draw(1)

                            g.Restore(gsNull)
                            gsNull = g.Save
                            If .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rund Then
                                If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
                                    g.TranslateTransform(.AnkerLage(1).dX * s, (h + inputData.Geom_SchachtRund.DeckelDicke) * s)
                                Else
                                    g.TranslateTransform(.AnkerLage(1).dX * s, (h + OffsetY) * s)
                                End If
                            ElseIf .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rechteckig Then
                                If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
                                    g.TranslateTransform(.AnkerLage(1).dX * s, (h + inputData.Geom_SchachtRechteckig.DeckelDicke) * s)
                                Else
                                    g.TranslateTransform(.AnkerLage(1).dX * s, (h + OffsetY) * s)
                                End If
                            Else
                                g.TranslateTransform(.AnkerLage(1).dX * s, (h + OffsetY) * s)
                            End If
                            cGraphSymbol_AnchorHook.Draw(1)

                        Case cInputData.enTraverseRichtung.Y
                            g.Restore(gsNull)
                            gsNull = g.Save
                            ' Here the order is reversed: the upper beam is the end-on block at
                            ' the centre of gravity, and the lower beam spans anchors 0 and 1.
                            Dim r As Rectangle = New Rectangle(0, 0, CInt(5.0F * s), CInt(AXE_OFFSET * s))
                            If HasSoHlDeckelDicke Then
                                g.TranslateTransform(results.Schwerpunkt.X * s - 2.5 * s, (h + deckelDicke + 0.0F + AXE_OFFSET + 2.0F) * s)
                                If h >= (BauteilDicke - deckelDicke) Then g.FillRectangle(cGraphSymbol_Traverse.brushSymbol, r)
                            Else
                                g.TranslateTransform(results.Schwerpunkt.X * s - 2.5 * s, (h + OffsetY + 0.0F + AXE_OFFSET + 2.0F) * s)
                                g.FillRectangle(cGraphSymbol_Traverse.brushSymbol, r)
                            End If
                            g.DrawRectangle(penSymbol, r)

                            g.Restore(gsNull)
                            gsNull = g.Save
                            ' The long lower beam spans anchors 0 and 1, with AXE_OFFSET overhang,
                            ' and its underside is at hook height. Example: dX 100 and 500 with s
                            ' 0.5 give a width of 200 + 20 = 220.
                            r = New Rectangle(0, 0, CInt((.AnkerLage(1).dX - .AnkerLage(0).dX) * s + 2 * AXE_OFFSET * s), CInt(AXE_OFFSET * s))
                            If HasSoHlDeckelDicke Then
                                g.TranslateTransform(.AnkerLage(0).dX * s - AXE_OFFSET * s, (h + deckelDicke + 0.0F) * s)
                                If h >= (BauteilDicke - deckelDicke) Then g.FillRectangle(cGraphSymbol_Traverse.brushSymbol, r)
                            Else
                                g.TranslateTransform(.AnkerLage(0).dX * s - AXE_OFFSET * s, (h + OffsetY + 0.0F) * s)
                                g.FillRectangle(cGraphSymbol_Traverse.brushSymbol, r)
                            End If
                            g.DrawRectangle(penSymbol, r)

                            g.Restore(gsNull)
                            gsNull = g.Save
                            If HasSoHlDeckelDicke Then
                                ' Only one connector is drawn, because the single upper block
                                ' rests on the middle of the long lower beam.
                                g.TranslateTransform(results.Schwerpunkt.X * s, (h + deckelDicke + 0.0F + AXE_OFFSET) * s)
                            Else
                                g.TranslateTransform(results.Schwerpunkt.X * s, (h + OffsetY + 0.0F + AXE_OFFSET) * s)
                            End If
                            DrawHookConnector(s)

                            g.Restore(gsNull)
                            gsNull = g.Save
                            Dim pSeil0 As New PointF(0, 0)
                            Dim pSeil1 As New PointF(0, 0)
                            ' One vertical rope is drawn per anchor, with the same end-height
                            ' rules as the X case above.
                            For i As Integer = 0 To .AnkerLage.Count - 1
                                pSeil0.X = .AnkerLage(i).dX * s
                                pSeil0.Y = (h + OffsetY) * s
                                If .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rund Then
                                    If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
                                        pSeil0.Y = (h + inputData.Geom_SchachtRund.DeckelDicke) * s
                                    End If
                                ElseIf .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rechteckig Then
                                    If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
                                        pSeil0.Y = (h + inputData.Geom_SchachtRechteckig.DeckelDicke) * s
                                    End If
                                End If

                                pSeil1.X = .AnkerLage(i).dX * s
                                pSeil1.Y = (.AnkerLage(i).dZ + OffsetY) * s
                                If .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rund Or .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rechteckig Then
                                    If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig Then
                                        pSeil1.Y = OffsetY * s
                                    ElseIf .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
                                        pSeil1.Y = .AnkerLage(i).dZ * s
                                    Else
                                        pSeil1.Y = (.AnkerLage(i).dZ + OffsetY) * s
                                    End If
                                Else
                                    pSeil1.Y = (.AnkerLage(i).dZ + OffsetY) * s
                                End If
                                g.DrawLine(cGraphSymbol_Seilen.penSymbol, pSeil0, pSeil1)

                                If .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rund Or .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rechteckig Then
                                    If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig Then
                                        Dim p As New PointF(pSeil1.X, .AnkerLage(i).dZ * s)
                                        g.DrawLine(cGraphSymbol_Seilen.penSymbol, pSeil1, p)
                                    End If
                                End If

                            Next

                            ' The upper block centres on Schwerpunkt.X, but the hooks sit over
                            ' anchors 0 and 1, on top of the vertical ropes.
                            g.Restore(gsNull)
                            gsNull = g.Save
                            If .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rund Then
                                If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
                                    g.TranslateTransform(.AnkerLage(0).dX * s, (h + inputData.Geom_SchachtRund.DeckelDicke) * s)
                                Else
                                    g.TranslateTransform(.AnkerLage(0).dX * s, (h + OffsetY) * s)
                                End If
                            ElseIf .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rechteckig Then
                                If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
                                    g.TranslateTransform(.AnkerLage(0).dX * s, (h + inputData.Geom_SchachtRechteckig.DeckelDicke) * s)
                                Else
                                    g.TranslateTransform(.AnkerLage(0).dX * s, (h + OffsetY) * s)
                                End If
                            Else
                                g.TranslateTransform(.AnkerLage(0).dX * s, (h + OffsetY) * s)
                            End If
                            cGraphSymbol_AnchorHook.Draw(1)

                            g.Restore(gsNull)
                            gsNull = g.Save
                            If .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rund Then
                                If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
                                    g.TranslateTransform(.AnkerLage(1).dX * s, (h + inputData.Geom_SchachtRund.DeckelDicke) * s)
                                Else
                                    g.TranslateTransform(.AnkerLage(1).dX * s, (h + OffsetY) * s)
                                End If
                            ElseIf .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rechteckig Then
                                If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
                                    g.TranslateTransform(.AnkerLage(1).dX * s, (h + inputData.Geom_SchachtRechteckig.DeckelDicke) * s)
                                Else
                                    g.TranslateTransform(.AnkerLage(1).dX * s, (h + OffsetY) * s)
                                End If
                            Else
                                g.TranslateTransform(.AnkerLage(1).dX * s, (h + OffsetY) * s)
                            End If
                            cGraphSymbol_AnchorHook.Draw(1)

                    End Select

            End Select

        End With
    End Sub

    ''' <summary>
    ''' Right view: the same layout as the front view, but horizontal positions come from dY and the
    ''' centre of gravity's Y. In this view the opposite anchor is usually index 2, not 1.
    ''' </summary>
    Protected Shared Sub DrawGehaenge_RightView(ByVal s As Single)
        ' Refreshes the shared fields so that Schwerpunkt.Y and the anchors' dY come from the
        ' current position.
        inputData = MyDataBox.LocalPosition.InputData
        results = MyDataBox.LocalPosition.Results
        With inputData
            Dim h As Single = HookHeight

            Dim p0 As PointF = New PointF(0.0F, 0.0F)
            Dim p1 As PointF = New PointF(0.0F, 0.0F)
            Select Case .GehaengeTyp
                Case cInputData.enGehaengeTyp.SeilKette
                    g.Restore(gsNull)
                    gsNull = g.Save
                    Dim pSeil0 As New PointF(0, 0)
                    Dim pSeil1 As New PointF(0, 0)
                    ' Each rope runs from the centre of gravity's Y to the anchor's dY, mirroring
                    ' the front view's SeilKette loop. An empty AnkerLage still draws the hook.
                    For i As Integer = 0 To .AnkerLage.Count - 1

                        pSeil0.X = results.Schwerpunkt.Y * s
                        pSeil0.Y = (h + OffsetY) * s
                        If .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rund Then
                            If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
                                pSeil0.Y = (h + inputData.Geom_SchachtRund.DeckelDicke) * s
                            End If
                        ElseIf .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rechteckig Then
                            If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
                                pSeil0.Y = (h + inputData.Geom_SchachtRechteckig.DeckelDicke) * s
                            End If
                        End If

                        pSeil1.X = .AnkerLage(i).dY * s
                        If .ElementTyp = cInputData.enElementTyp.Balken_Binder Then
                            pSeil1.Y = .AnkerLage(i).dZ * s
                        ElseIf .ElementTyp = cInputData.enElementTyp.Stuetze AndAlso .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.Stuetze_QuerDurch Then
                            pSeil1.Y = .AnkerLage(i).dZ * s
                        ElseIf .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rund Or .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rechteckig Then
                            If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig Then
                                pSeil1.Y = OffsetY * s
                            ElseIf .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
                                pSeil1.Y = .AnkerLage(i).dZ * s
                            Else
                                pSeil1.Y = (.AnkerLage(i).dZ + OffsetY) * s
                            End If
                        Else
                            pSeil1.Y = (.AnkerLage(i).dZ + OffsetY) * s
                        End If

                        g.DrawLine(cGraphSymbol_Seilen.penSymbol, pSeil0, pSeil1)

                        ' Both shaft shapes get the vertical continuation here, as in the front
                        ' view's SeilKette branch.
                        If .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rund Or .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rechteckig Then
                            If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig Then
                                Dim p As New PointF(pSeil1.X, .AnkerLage(i).dZ * s)
                                g.DrawLine(cGraphSymbol_Seilen.penSymbol, pSeil1, p)
                            End If
                        End If
                    Next

                    ' The hook height follows the rope-top rule: h + DeckelDicke for InSohleInnen
                    ' shafts and h + OffsetY otherwise. Example: Schwerpunkt.Y 300, h 100, OffsetY
                    ' 0 and s 0.5 put it at (150, 50).
                    g.Restore(gsNull)
                    gsNull = g.Save
                    If .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rund Then
                        If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
                            g.TranslateTransform(results.Schwerpunkt.Y * s, (h + inputData.Geom_SchachtRund.DeckelDicke) * s)
                        Else
                            g.TranslateTransform(results.Schwerpunkt.Y * s, (h + OffsetY) * s)
                        End If
                    ElseIf .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rechteckig Then
                        If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
                            g.TranslateTransform(results.Schwerpunkt.Y * s, (h + inputData.Geom_SchachtRechteckig.DeckelDicke) * s)
                        Else
                            g.TranslateTransform(results.Schwerpunkt.Y * s, (h + OffsetY) * s)
                        End If
                    Else
                        g.TranslateTransform(results.Schwerpunkt.Y * s, (h + OffsetY) * s)
                    End If

                    cGraphSymbol_AnchorHook.Draw(1)

                Case cInputData.enGehaengeTyp.Traverse
                    Select Case .TraverseRichtung
                        ' In this view, TraverseRichtung X draws a short end-on block with a
                        ' single hook. Y draws the long beam with hooks at its ends, which is the
                        ' reverse of the front view.
                        Case cInputData.enTraverseRichtung.X
                            ' offsetX is 0 on both paths, so the Wand_Sandwich block below is
                            ' centred on horizontal position 0.
                            Dim offsetX As Single = 0.0F
                            If inputData.ElementTyp = cInputData.enElementTyp.Wand_Sandwich Then
                                offsetX = 0.0F
                            End If
                            ' Traverse
                            g.Restore(gsNull)
                            gsNull = g.Save
                            Dim r As Rectangle = New Rectangle(0, 0, CInt(5.0F * s), CInt(AXE_OFFSET * s))
                            If inputData.ElementTyp = cInputData.enElementTyp.Wand_Sandwich Then
                                ' For Wand_Sandwich, beam, ropes and hook are placed at Y = 0, not
                                ' at the centre of gravity's Y.
                                g.TranslateTransform(offsetX * s - 2.5 * s, (h + OffsetY + 0.0F) * s)
                                g.FillRectangle(cGraphSymbol_Traverse.brushSymbol, r)
                            ElseIf (.ElementTyp = cInputData.enElementTyp.SchachtKasten_Rund) Or .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rechteckig Then
                                If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
                                    Dim deckelDicke As Single = 0.0F
                                    Dim BauteilDicke As Single = 0.0F
                                    If .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rund Then
                                        deckelDicke = .Geom_SchachtRund.DeckelDicke
                                        BauteilDicke = .Geom_SchachtRund.BauteilDicke
                                    End If
                                    If .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rechteckig Then
                                        deckelDicke = .Geom_SchachtRechteckig.DeckelDicke
                                        BauteilDicke = .Geom_SchachtRechteckig.BauteilDicke
                                    End If
                                    g.TranslateTransform(results.Schwerpunkt.Y * s - 2.5 * s, (h + deckelDicke + 0.0F) * s)
                                    If h >= (BauteilDicke - deckelDicke) Then g.FillRectangle(cGraphSymbol_Traverse.brushSymbol, r)
                                Else
                                    g.TranslateTransform(results.Schwerpunkt.Y * s - 2.5 * s, (h + OffsetY + 0.0F) * s)
                                    g.FillRectangle(cGraphSymbol_Traverse.brushSymbol, r)
                                End If
                            Else
                                g.TranslateTransform(results.Schwerpunkt.Y * s - 2.5 * s, (h + OffsetY + 0.0F) * s)
                                g.FillRectangle(cGraphSymbol_Traverse.brushSymbol, r)
                            End If

                            g.DrawRectangle(penSymbol, r)

                            g.Restore(gsNull)
                            gsNull = g.Save
                            Dim pSeil0 As New PointF(0, 0)
                            Dim pSeil1 As New PointF(0, 0)
                            ' All ropes converge on one point: X = 0 for Wand_Sandwich, otherwise
                            ' Schwerpunkt.Y. They then run to each anchor's dY.
                            For i As Integer = 0 To .AnkerLage.Count - 1
                                If inputData.ElementTyp = cInputData.enElementTyp.Wand_Sandwich Then
                                    ' Must stay equal to the hook X used for Wand_Sandwich further
                                    ' down, or the ropes will miss the hook.
                                    pSeil0.X = 0.0F
                                Else
                                    pSeil0.X = results.Schwerpunkt.Y * s
                                End If

                                pSeil0.Y = (h + OffsetY) * s
                                If (.ElementTyp = cInputData.enElementTyp.SchachtKasten_Rund) Then
                                    If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
                                        pSeil0.Y = (h + inputData.Geom_SchachtRund.DeckelDicke) * s
                                    End If
                                ElseIf (.ElementTyp = cInputData.enElementTyp.SchachtKasten_Rechteckig) Then
                                    If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
                                        pSeil0.Y = (h + inputData.Geom_SchachtRechteckig.DeckelDicke) * s
                                    End If
                                End If

                                pSeil1.X = .AnkerLage(i).dY * s
                                ' Binder ends at dZ without OffsetY. As in the front view's
                                ' long-beam branch, the round shaft stops at OffsetY for
                                ' InWaendenWandseitig, while the rectangular one goes straight to
                                ' dZ.
                                If .ElementTyp = cInputData.enElementTyp.Balken_Binder Then
                                    pSeil1.Y = .AnkerLage(i).dZ * s
                                ElseIf .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rund Then
                                    If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig Then
                                        pSeil1.Y = OffsetY * s
                                    ElseIf .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
                                        pSeil1.Y = .AnkerLage(i).dZ * s
                                    Else
                                        pSeil1.Y = (.AnkerLage(i).dZ + OffsetY) * s
                                    End If
                                ElseIf .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rechteckig Then
                                    If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig Then
                                        pSeil1.Y = .AnkerLage(i).dZ * s
                                    ElseIf .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
                                        pSeil1.Y = .AnkerLage(i).dZ * s
                                    Else
                                        pSeil1.Y = (.AnkerLage(i).dZ + OffsetY) * s
                                    End If
                                Else
                                    pSeil1.Y = (.AnkerLage(i).dZ + OffsetY) * s
                                End If
                                g.DrawLine(cGraphSymbol_Seilen.penSymbol, pSeil0, pSeil1)

                                If .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rund Then
                                    If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig Then
                                        Dim p As New PointF(pSeil1.X, .AnkerLage(i).dZ * s)
                                        g.DrawLine(cGraphSymbol_Seilen.penSymbol, pSeil1, p)
                                    End If
                                End If
                            Next

                            g.Restore(gsNull)
                            gsNull = g.Save
                            ' Example for elements other than Wand_Sandwich: Schwerpunkt.Y 300, h
                            ' 100, OffsetY 0 and s 0.5 put the hook at (150, 50), the same point
                            ' the ropes converged on.
                            If .ElementTyp = cInputData.enElementTyp.Wand_Sandwich Then
                                g.TranslateTransform(0.0, (h + OffsetY) * s)
                            ElseIf .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rund Then
                                If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
                                    g.TranslateTransform(results.Schwerpunkt.Y * s, (h + inputData.Geom_SchachtRund.DeckelDicke) * s)
                                Else
                                    g.TranslateTransform(results.Schwerpunkt.Y * s, (h + OffsetY) * s)
                                End If
                            ElseIf .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rechteckig Then
                                If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
                                    g.TranslateTransform(results.Schwerpunkt.Y * s, (h + inputData.Geom_SchachtRechteckig.DeckelDicke) * s)
                                Else
                                    g.TranslateTransform(results.Schwerpunkt.Y * s, (h + OffsetY) * s)
                                End If
                            Else
                                g.TranslateTransform(results.Schwerpunkt.Y * s, (h + OffsetY) * s)
                            End If

                            cGraphSymbol_AnchorHook.Draw(1)

                        Case cInputData.enTraverseRichtung.Y
                            ' Traverse
                            g.Restore(gsNull)
                            gsNull = g.Save
                            Dim r As Rectangle
                            If .ElementTyp = cInputData.enElementTyp.Rohr Then
                                ' Rohr spans anchors 0 and 1 in Y. Every other element spans
                                ' anchors 0 and 2, so at least three anchors are needed and anchor
                                ' 2 is taken as the far one in Y.
                                r = New Rectangle(0, 0, CInt(((.AnkerLage(1).dY - .AnkerLage(0).dY) * s + 2 * AXE_OFFSET * s)), CInt(AXE_OFFSET * s))
                            Else
                                ' Example: dY 0 and 600 for anchors 0 and 2 with s 0.5 give a
                                ' width of 600 * 0.5 + 2 * 20 * 0.5 = 320. The beam starts 10
                                ' pixels before anchor 0.
                                r = New Rectangle(0, 0, CInt(((.AnkerLage(2).dY - .AnkerLage(0).dY) * s + 2 * AXE_OFFSET * s)), CInt(AXE_OFFSET * s))
                            End If
                            ' BauteilDicke is assigned only for the two shaft types. For any other
                            ' element with this arrangement, it keeps the Single default of 0.
                            If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
                                Dim deckelDicke As Single = 0.0F
                                Dim BauteilDicke As Single
                                If .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rund Then
                                    deckelDicke = .Geom_SchachtRund.DeckelDicke
                                    BauteilDicke = .Geom_SchachtRund.BauteilDicke
                                End If
                                If .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rechteckig Then
                                    deckelDicke = .Geom_SchachtRechteckig.DeckelDicke
                                    BauteilDicke = .Geom_SchachtRechteckig.BauteilDicke
                                End If
                                ' Example: AnkerLage(0).dY 200, h 100, DeckelDicke 20 and s 0.5
                                ' give an origin of (200 * 0.5 - 10, 120 * 0.5) = (90, 60).
                                g.TranslateTransform(.AnkerLage(0).dY * s - AXE_OFFSET * s, (h + deckelDicke + 0.0F) * s)
                                If h >= (BauteilDicke - deckelDicke) Then g.FillRectangle(cGraphSymbol_Traverse.brushSymbol, r)
                            Else
                                g.TranslateTransform(.AnkerLage(0).dY * s - AXE_OFFSET * s, (h + OffsetY + 0.0F) * s)
                                g.FillRectangle(cGraphSymbol_Traverse.brushSymbol, r)
                            End If

                            g.DrawRectangle(penSymbol, r)

                            g.Restore(gsNull)
                            gsNull = g.Save
                            Dim pSeil0 As New PointF(0, 0)
                            Dim pSeil1 As New PointF(0, 0)
                            ' Ropes run vertically at each anchor's dY. The Rohr_ImKaempfer rule,
                            ' ending at dZ alone, matches the front view's end-on branch.
                            For i As Integer = 0 To .AnkerLage.Count - 1
                                pSeil0.X = .AnkerLage(i).dY * s
                                pSeil0.Y = (h + OffsetY) * s

                                If .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rund Then
                                    If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
                                        pSeil0.Y = (h + inputData.Geom_SchachtRund.DeckelDicke) * s
                                    End If
                                ElseIf .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rechteckig Then
                                    If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
                                        pSeil0.Y = (h + inputData.Geom_SchachtRechteckig.DeckelDicke) * s
                                    End If
                                End If

                                pSeil1.X = .AnkerLage(i).dY * s
                                pSeil1.Y = (.AnkerLage(i).dZ + OffsetY) * s
                                If .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rund Then
                                    If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig Then
                                        pSeil1.Y = OffsetY * s
                                    ElseIf .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
                                        pSeil1.Y = .AnkerLage(i).dZ * s
                                    Else
                                        pSeil1.Y = (.AnkerLage(i).dZ + OffsetY) * s
                                    End If
                                ElseIf .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rechteckig Then
                                    If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig Then
                                        pSeil1.Y = .AnkerLage(i).dZ * s
                                    ElseIf .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
                                        pSeil1.Y = .AnkerLage(i).dZ * s
                                    Else
                                        pSeil1.Y = (.AnkerLage(i).dZ + OffsetY) * s
                                    End If
                                ElseIf .ElementTyp = cInputData.enElementTyp.Rohr Then
                                    If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.Rohr_ImKaempfer Then
                                        pSeil1.Y = .AnkerLage(i).dZ * s
                                    End If
                                End If
                                g.DrawLine(cGraphSymbol_Seilen.penSymbol, pSeil0, pSeil1)

                                If .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rund Then
                                    If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig Then
                                        Dim p As New PointF(pSeil1.X, .AnkerLage(i).dZ * s)
                                        g.DrawLine(cGraphSymbol_Seilen.penSymbol, pSeil1, p)
                                    End If
                                End If
                            Next

                            ' First hook, over anchor 0, at the same height as the rope tops for
                            ' this element and arrangement.
                            g.Restore(gsNull)
                            gsNull = g.Save
                            If .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rund Then
                                If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
                                    g.TranslateTransform(.AnkerLage(0).dY * s, (h + inputData.Geom_SchachtRund.DeckelDicke) * s)
                                Else
                                    g.TranslateTransform(.AnkerLage(0).dY * s, (h + OffsetY) * s)
                                End If
                            ElseIf .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rechteckig Then
                                If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
                                    g.TranslateTransform(.AnkerLage(0).dY * s, (h + inputData.Geom_SchachtRechteckig.DeckelDicke) * s)
                                Else
                                    g.TranslateTransform(.AnkerLage(0).dY * s, (h + OffsetY) * s)
                                End If
                            Else
                                g.TranslateTransform(.AnkerLage(0).dY * s, (h + OffsetY) * s)
                            End If
                            cGraphSymbol_AnchorHook.Draw(1)

                            ' For both shaft types, the second hook is over anchor 2, so shafts
                            ' need at least three anchors in this branch.
                            g.Restore(gsNull)
                            gsNull = g.Save
                            If .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rund Then
                                If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
                                    g.TranslateTransform(.AnkerLage(2).dY * s, (h + inputData.Geom_SchachtRund.DeckelDicke) * s)
                                Else
                                    g.TranslateTransform(.AnkerLage(2).dY * s, (h + OffsetY) * s)
                                End If
                            ElseIf .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rechteckig Then
                                If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
                                    g.TranslateTransform(.AnkerLage(2).dY * s, (h + inputData.Geom_SchachtRechteckig.DeckelDicke) * s)
                                Else
                                    g.TranslateTransform(.AnkerLage(2).dY * s, (h + OffsetY) * s)
                                End If
                            Else
                                ' The second hook follows the same anchor index as the beam span
                                ' above: 1 for Rohr, 2 otherwise.
                                If .ElementTyp = cInputData.enElementTyp.Rohr Then
                                    g.TranslateTransform(.AnkerLage(1).dY * s, (h + OffsetY) * s)
                                Else
                                    g.TranslateTransform(.AnkerLage(2).dY * s, (h + OffsetY) * s)
                                End If
                            End If
                            cGraphSymbol_AnchorHook.Draw(1)

                    End Select

                Case cInputData.enGehaengeTyp.DoppelTraverse

                    ' The same InSohleInnen setup as the front view's DoppelTraverse.
                    ' HasSoHlDeckelDicke sends every beam and connector height below through
                    ' DeckelDicke.
                    Dim HasSoHlDeckelDicke As Boolean = False
                    Dim deckelDicke As Single = 0.0F
                    Dim BauteilDicke As Single = 0.0F
                    If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
                        If .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rund Then
                            deckelDicke = .Geom_SchachtRund.DeckelDicke
                            BauteilDicke = .Geom_SchachtRund.BauteilDicke
                        End If
                        If .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rechteckig Then
                            deckelDicke = .Geom_SchachtRechteckig.DeckelDicke
                            BauteilDicke = .Geom_SchachtRechteckig.BauteilDicke
                        End If
                        HasSoHlDeckelDicke = True
                    End If

                    ' The right view swaps the front view's roles. X draws an end-on upper block
                    ' over a long lower beam from anchor 0 to anchor 2. Y draws a long upper beam
                    ' over end-on blocks at anchors 0 and 2. Any other value draws nothing.
                    Select Case .TraverseRichtung
                        Case cInputData.enTraverseRichtung.X
                            g.Restore(gsNull)
                            gsNull = g.Save
                            Dim r As Rectangle = New Rectangle(0, 0, CInt(5.0F * s), CInt(AXE_OFFSET * s))
                            If HasSoHlDeckelDicke Then
                                ' The end-on upper block sits at the centre of gravity's Y, raised
                                ' by AXE_OFFSET + 2. The long lower beam below spans anchors 0 and
                                ' 2.
                                g.TranslateTransform(results.Schwerpunkt.Y * s - 2.5 * s, (h + deckelDicke + 0.0F + AXE_OFFSET + 2.0F) * s)
                                If h >= (BauteilDicke - deckelDicke) Then g.FillRectangle(cGraphSymbol_Traverse.brushSymbol, r)
                            Else
                                g.TranslateTransform(results.Schwerpunkt.Y * s - 2.5 * s, (h + OffsetY + 0.0F + AXE_OFFSET + 2.0F) * s)
                                g.FillRectangle(cGraphSymbol_Traverse.brushSymbol, r)
                            End If

                            g.DrawRectangle(penSymbol, r)

                            g.Restore(gsNull)
                            gsNull = g.Save
                            ' Reads AnkerLage(2), so at least three anchors are needed.
                            r = New Rectangle(0, 0, CInt((.AnkerLage(2).dY - .AnkerLage(0).dY) * s + 2 * AXE_OFFSET * s), CInt(AXE_OFFSET * s))
                            If HasSoHlDeckelDicke Then
                                ' Example: dY 100, h 150, DeckelDicke 20 and s 0.5 move the origin
                                ' to (50 - 10, 85) = (40, 85). The beam is filled only if 150
                                ' reaches BauteilDicke - 20.
                                g.TranslateTransform(.AnkerLage(0).dY * s - AXE_OFFSET * s, (h + deckelDicke + 0.0F) * s)
                                If h >= (BauteilDicke - deckelDicke) Then g.FillRectangle(cGraphSymbol_Traverse.brushSymbol, r)
                            Else
                                g.TranslateTransform(.AnkerLage(0).dY * s - AXE_OFFSET * s, (h + OffsetY + 0.0F) * s)
                                g.FillRectangle(cGraphSymbol_Traverse.brushSymbol, r)
                            End If

                            g.DrawRectangle(penSymbol, r)

                            g.Restore(gsNull)
                            gsNull = g.Save
                            ' A single connector is drawn at Schwerpunkt.Y, on top of the long
                            ' lower beam, under the upper block.
                            If HasSoHlDeckelDicke Then
                                g.TranslateTransform(results.Schwerpunkt.Y * s, (h + deckelDicke + 0.0F + AXE_OFFSET) * s)
                            Else
                                g.TranslateTransform(results.Schwerpunkt.Y * s, (h + OffsetY + 0.0F + AXE_OFFSET) * s)
                            End If

                            DrawHookConnector(s)

                            g.Restore(gsNull)
                            gsNull = g.Save
                            Dim pSeil0 As New PointF(0, 0)
                            Dim pSeil1 As New PointF(0, 0)
                            ' One vertical rope is drawn per anchor at its dY. Both shaft shapes
                            ' get the OffsetY stop and the vertical continuation for
                            ' InWaendenWandseitig.
                            For i As Integer = 0 To .AnkerLage.Count - 1
                                pSeil0.X = .AnkerLage(i).dY * s
                                pSeil0.Y = (h + OffsetY) * s
                                If .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rund Then
                                    If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
                                        pSeil0.Y = (h + inputData.Geom_SchachtRund.DeckelDicke) * s
                                    End If
                                ElseIf .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rechteckig Then
                                    If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
                                        pSeil0.Y = (h + inputData.Geom_SchachtRechteckig.DeckelDicke) * s
                                    End If
                                End If

                                pSeil1.X = .AnkerLage(i).dY * s
                                pSeil1.Y = (.AnkerLage(i).dZ + OffsetY) * s
                                If .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rund Or .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rechteckig Then
                                    If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig Then
                                        pSeil1.Y = OffsetY * s
                                    ElseIf .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
                                        pSeil1.Y = .AnkerLage(i).dZ * s
                                    Else
                                        pSeil1.Y = (.AnkerLage(i).dZ + OffsetY) * s
                                    End If
                                Else
                                    pSeil1.Y = (.AnkerLage(i).dZ + OffsetY) * s
                                End If
                                g.DrawLine(cGraphSymbol_Seilen.penSymbol, pSeil0, pSeil1)

                                If .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rund Or .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rechteckig Then
                                    If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig Then
                                        Dim p As New PointF(pSeil1.X, .AnkerLage(i).dZ * s)
                                        g.DrawLine(cGraphSymbol_Seilen.penSymbol, pSeil1, p)
                                    End If
                                End If

                            Next

                            ' Hooks are drawn over anchors 0 and 2, matching the ends of the long
                            ' lower beam.
                            g.Restore(gsNull)
                            gsNull = g.Save
                            If .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rund Then
                                If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
                                    g.TranslateTransform(.AnkerLage(0).dY * s, (h + inputData.Geom_SchachtRund.DeckelDicke) * s)
                                Else
                                    g.TranslateTransform(.AnkerLage(0).dY * s, (h + OffsetY) * s)
                                End If
                            ElseIf .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rechteckig Then
                                If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
                                    g.TranslateTransform(.AnkerLage(0).dY * s, (h + inputData.Geom_SchachtRechteckig.DeckelDicke) * s)
                                Else
                                    g.TranslateTransform(.AnkerLage(0).dY * s, (h + OffsetY) * s)
                                End If
                            Else
                                g.TranslateTransform(.AnkerLage(0).dY * s, (h + OffsetY) * s)
                            End If
                            cGraphSymbol_AnchorHook.Draw(1)

                            g.Restore(gsNull)
                            gsNull = g.Save
                            If .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rund Then
                                If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
                                    g.TranslateTransform(.AnkerLage(2).dY * s, (h + inputData.Geom_SchachtRund.DeckelDicke) * s)
                                Else
                                    g.TranslateTransform(.AnkerLage(2).dY * s, (h + OffsetY) * s)
                                End If
                            ElseIf .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rechteckig Then
                                If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
                                    g.TranslateTransform(.AnkerLage(2).dY * s, (h + inputData.Geom_SchachtRechteckig.DeckelDicke) * s)
                                Else
                                    g.TranslateTransform(.AnkerLage(2).dY * s, (h + OffsetY) * s)
                                End If
                            Else
                                g.TranslateTransform(.AnkerLage(2).dY * s, (h + OffsetY) * s)
                            End If
                            cGraphSymbol_AnchorHook.Draw(1)

                        Case cInputData.enTraverseRichtung.Y
                            g.Restore(gsNull)
                            gsNull = g.Save
                            ' The long upper beam spans anchors 0 and 2 in Y. End-on lower blocks
                            ' then sit under anchors 0 and 2, each with its own connector.
                            Dim r As Rectangle = New Rectangle(0, 0, CInt((.AnkerLage(2).dY - .AnkerLage(0).dY) * s + 2 * AXE_OFFSET * s), CInt(AXE_OFFSET * s))
                            If HasSoHlDeckelDicke Then
                                ' Example with InSohleInnen: h 150, DeckelDicke 20 and s 0.5 give
                                ' Y = (150 + 20 + 20 + 2) * 0.5 = 96. The lower blocks top out at
                                ' 95.
                                g.TranslateTransform(.AnkerLage(0).dY * s - AXE_OFFSET * s, (h + deckelDicke + 0.0F + AXE_OFFSET + 2.0F) * s)
                                If h >= (BauteilDicke - deckelDicke) Then g.FillRectangle(cGraphSymbol_Traverse.brushSymbol, r)
                            Else
                                g.TranslateTransform(.AnkerLage(0).dY * s - AXE_OFFSET * s, (h + OffsetY + 0.0F + AXE_OFFSET + 2.0F) * s)
                                g.FillRectangle(cGraphSymbol_Traverse.brushSymbol, r)
                            End If

                            g.DrawRectangle(penSymbol, r)

                            g.Restore(gsNull)
                            gsNull = g.Save
                            ' One block size serves both lower blocks, at anchors 0 and 2, so r is
                            ' not rebuilt before the second one.
                            r = New Rectangle(0, 0, CInt(5.0F * s), CInt(AXE_OFFSET * s))
                            If HasSoHlDeckelDicke Then
                                g.TranslateTransform(.AnkerLage(0).dY * s - 2.5 * s, (h + deckelDicke + 0.0F) * s)
                                If h >= (BauteilDicke - deckelDicke) Then g.FillRectangle(cGraphSymbol_Traverse.brushSymbol, r)
                            Else
                                g.TranslateTransform(.AnkerLage(0).dY * s - 2.5 * s, (h + OffsetY + 0.0F) * s)
                                g.FillRectangle(cGraphSymbol_Traverse.brushSymbol, r)
                            End If
                            g.DrawRectangle(penSymbol, r)

                            g.Restore(gsNull)
                            gsNull = g.Save
                            If HasSoHlDeckelDicke Then
                                g.TranslateTransform(.AnkerLage(2).dY * s - 2.5 * s, (h + deckelDicke + 0.0F) * s)
                                If h >= (BauteilDicke - deckelDicke) Then g.FillRectangle(cGraphSymbol_Traverse.brushSymbol, r)
                            Else
                                g.TranslateTransform(.AnkerLage(2).dY * s - 2.5 * s, (h + OffsetY + 0.0F) * s)
                                g.FillRectangle(cGraphSymbol_Traverse.brushSymbol, r)
                            End If

                            g.DrawRectangle(penSymbol, r)

                            g.Restore(gsNull)
                            gsNull = g.Save
                            If HasSoHlDeckelDicke Then
                                g.TranslateTransform(.AnkerLage(0).dY * s, (h + deckelDicke + 0.0F + AXE_OFFSET) * s)
                            Else
                                g.TranslateTransform(.AnkerLage(0).dY * s, (h + OffsetY + 0.0F + AXE_OFFSET) * s)
                            End If
                            ' Bridges the 2-unit gap between the lower block at anchor 0 and the
                            ' upper beam. The same is drawn at anchor 2 below.
                            DrawHookConnector(s)

                            g.Restore(gsNull)
                            gsNull = g.Save
                            If HasSoHlDeckelDicke Then
                                g.TranslateTransform(.AnkerLage(2).dY * s, (h + deckelDicke + 0.0F + AXE_OFFSET) * s)
                            Else
                                g.TranslateTransform(.AnkerLage(2).dY * s, (h + OffsetY + 0.0F + AXE_OFFSET) * s)
                            End If
                            DrawHookConnector(s)

                            g.Restore(gsNull)
                            gsNull = g.Save
                            Dim pSeil0 As New PointF(0, 0)
                            Dim pSeil1 As New PointF(0, 0)
                            ' Per-anchor vertical ropes, with the same end rules as the X case
                            ' above.
                            For i As Integer = 0 To .AnkerLage.Count - 1
                                pSeil0.X = .AnkerLage(i).dY * s
                                pSeil0.Y = (h + OffsetY) * s
                                If .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rund Then
                                    If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
                                        pSeil0.Y = (h + inputData.Geom_SchachtRund.DeckelDicke) * s
                                    End If
                                ElseIf .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rechteckig Then
                                    If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
                                        pSeil0.Y = (h + inputData.Geom_SchachtRechteckig.DeckelDicke) * s
                                    End If
                                End If

                                pSeil1.X = .AnkerLage(i).dY * s
                                pSeil1.Y = (.AnkerLage(i).dZ + OffsetY) * s
                                If .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rund Or .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rechteckig Then
                                    If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig Then
                                        pSeil1.Y = OffsetY * s
                                    ElseIf .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
                                        pSeil1.Y = .AnkerLage(i).dZ * s
                                    Else
                                        pSeil1.Y = (.AnkerLage(i).dZ + OffsetY) * s
                                    End If
                                Else
                                    pSeil1.Y = (.AnkerLage(i).dZ + OffsetY) * s
                                End If
                                g.DrawLine(cGraphSymbol_Seilen.penSymbol, pSeil0, pSeil1)

                                If .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rund Or .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rechteckig Then
                                    If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig Then
                                        Dim p As New PointF(pSeil1.X, .AnkerLage(i).dZ * s)
                                        g.DrawLine(cGraphSymbol_Seilen.penSymbol, pSeil1, p)
                                    End If
                                End If

                            Next


                            ' Hooks over anchors 0 and 2 sit on the rope tops and under the two
                            ' lower blocks.
                            g.Restore(gsNull)
                            gsNull = g.Save
                            If .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rund Then
                                If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
                                    g.TranslateTransform(.AnkerLage(0).dY * s, (h + inputData.Geom_SchachtRund.DeckelDicke) * s)
                                Else
                                    g.TranslateTransform(.AnkerLage(0).dY * s, (h + OffsetY) * s)
                                End If
                            ElseIf .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rechteckig Then
                                If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
                                    g.TranslateTransform(.AnkerLage(0).dY * s, (h + inputData.Geom_SchachtRechteckig.DeckelDicke) * s)
                                Else
                                    g.TranslateTransform(.AnkerLage(0).dY * s, (h + OffsetY) * s)
                                End If
                            Else
                                g.TranslateTransform(.AnkerLage(0).dY * s, (h + OffsetY) * s)
                            End If
                            cGraphSymbol_AnchorHook.Draw(1)

                            g.Restore(gsNull)
                            gsNull = g.Save
                            If .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rund Then
                                If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
                                    g.TranslateTransform(.AnkerLage(2).dY * s, (h + inputData.Geom_SchachtRund.DeckelDicke) * s)
                                Else
                                    g.TranslateTransform(.AnkerLage(2).dY * s, (h + OffsetY) * s)
                                End If
                            ElseIf .ElementTyp = cInputData.enElementTyp.SchachtKasten_Rechteckig Then
                                If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
                                    g.TranslateTransform(.AnkerLage(2).dY * s, (h + inputData.Geom_SchachtRechteckig.DeckelDicke) * s)
                                Else
                                    g.TranslateTransform(.AnkerLage(2).dY * s, (h + OffsetY) * s)
                                End If
                            Else
                                g.TranslateTransform(.AnkerLage(2).dY * s, (h + OffsetY) * s)
                            End If
                            cGraphSymbol_AnchorHook.Draw(1)

                    End Select

            End Select

        End With
    End Sub

    ''' <summary>
    ''' Shadows hides the base member of this name, so callers must go through this class. The Top
    ''' view draws no lifting gear.
    ''' </summary>
    Public Shared Shadows Sub Draw(ByVal s As Single, ByVal view As cPreviewBase.enViewType)
        ' Top matches but draws nothing. Any other view value also falls through without drawing.
        Select Case view
            Case cPreviewBase.enViewType.Top
            Case cPreviewBase.enViewType.Front
                ' After a normal return from either draw method, the transform is still translated
                ' to the last hook drawn, and gsNull holds the state saved just before that
                ' translation. A caller that restores gsNull gets the base transform back.
                DrawGehaenge_FrontView(s)
            Case cPreviewBase.enViewType.Right
                DrawGehaenge_RightView(s)
        End Select
    End Sub

#End Region

End Class
