''' <summary>
''' Shared 2D tests on PointF and RectangleF values. Comparisons have no tolerance, except the
''' border case of IsPointFittingInCircle.
''' </summary>
Public Class cGeometrie2D

#Region "cCircle"

    Public Class cCircle
        Private _Center As Drawing.PointF
        Public Property Center() As Drawing.PointF
            Get
                Return _Center
            End Get
            Set(ByVal value As Drawing.PointF)
                ' Negative coordinates are clamped to 0 independently, e.g. (-3, 5) is stored as
                ' (0, 5).
                If value.X < 0 Then
                    value = New Drawing.PointF(0, value.Y)
                End If
                If value.Y < 0 Then
                    value = New Drawing.PointF(value.X, 0)
                End If
                _Center = value
            End Set
        End Property

        Private _Radius As Single
        Public Property Radius() As Single
            Get
                Return _Radius
            End Get
            Set(ByVal value As Single)
                ' A negative radius is stored as 0, so Radius is never below 0.
                If value >= 0 Then
                    _Radius = value
                Else
                    _Radius = 0
                End If
            End Set
        End Property

        Public Sub New()
        End Sub

        Public Sub New(ByVal center As Drawing.PointF, ByVal radius As Single)
            Me.Center = center
            Me.Radius = radius
        End Sub

    End Class

#End Region

#Region "Shared Function"

    ''' <summary>
    ''' Retourne true ou false suivant si la point n appartient pas/appartient au cercle.
    ''' </summary>
    ''' <param name="point">Point a tester</param>
    ''' <param name="circle">Cercle cible.</param>
    ''' <returns></returns>
    ''' <remarks>Correspond à l'équation: (x-Center.X)² + (y-Center.Y)² = (radius)²</remarks>
    Shared Function DoesPointBelongToCircle(ByVal point As PointF, ByVal circle As cCircle) As Boolean
        ' Exact equality of squared distances with no tolerance, e.g. point (3, 4) with a radius 5
        ' circle centred at the origin gives 9 + 16 = 25 and returns True.
        If (point.X - circle.Center.X) ^ 2 + (point.Y - circle.Center.Y) ^ 2 = circle.Radius ^ 2 Then
            Return True
        Else
            DoesPointBelongToCircle = False
        End If
    End Function

    ''' <summary>
    ''' Retourne true ou false suivant si la point se situe/ne se situe pas strictement a l intérieur du cercle.
    ''' </summary>
    ''' <param name="point">Point a tester.</param>
    ''' <param name="circle">Cercle cible.</param>
    ''' <param name="withBorder">True si la bordure est inclue dans le cercle,false sinon.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Shared Function IsPointFittingInCircle(ByVal point As PointF, ByVal circle As cCircle, ByVal withBorder As Boolean) As Boolean

        Select Case withBorder
            Case False 'si le cercle est pris sans la bordure
                ' Strict inequality keeps points lying on the circle out.
                If Math.Pow(point.X - circle.Center.X, 2) + Math.Pow(point.Y - circle.Center.Y, 2) < circle.Radius ^ 2 Then
                    Return True
                End If
            Case True 'si la bordure est comprise dans le cercle.
                If Math.Pow(point.X - circle.Center.X, 2) + Math.Pow(point.Y - circle.Center.Y, 2) <= circle.Radius ^ 2 Then
                    Return True
                End If
                ' Reached only when the point lies outside, so the tolerance widens the circle
                ' outward only. The 0.01 applies to squared values, not distances: with radius 10
                ' it accepts a squared distance up to 100.01, about 10.0005 from the centre.
                Dim a, b As Single
                a = Math.Pow(point.X - circle.Center.X, 2) + Math.Pow(point.Y - circle.Center.Y, 2)
                b = Math.Pow(circle.Radius, 2)
                If Math.Abs(a - b) < 0.01 Then Return True
        End Select
        Return False
    End Function

    ''' <summary>
    ''' Indique si deux slignes se croisent ( ou du moins si leur droite se croisent).
    ''' </summary>
    ''' <param name="L1_startPt">Point de départ de la première droite.</param>
    ''' <param name="L1_endPt">Point de fin de la première droite.</param>
    ''' <param name="L2_startPt">Point de départ de la deuxième ligne.</param>
    ''' <param name="L2_endPt">Point de fin de la deuxième droite.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Shared Function AreLinesCrossing(ByVal L1_startPt As PointF, ByVal L1_endPt As PointF, ByVal L2_startPt As PointF, ByVal L2_endPt As PointF) As Boolean
        'Length of the first line equals zero?
        If L1_endPt.X - L1_startPt.X = 0 AndAlso L1_endPt.Y - L1_startPt.Y = 0 Then
            'If so, _line1_startPt  or _line1_endPt are not on the line and cannot be used to create a line equation.
            Return False
        End If

        'Length of the second line equals zero?
        If L2_endPt.X - L2_startPt.X = 0 AndAlso _
        L2_endPt.Y - L2_startPt.Y = 0 Then
            'If so, _line2_startPt  or _line2_endPt are not on the line and cannot be used to create a line equation.
            Return False
        End If

        Dim interPt As New PointF(0, 0)     'intersection point
        Dim m1 As Single
        Dim m2 As Single
        Dim b1 As Single
        Dim b2 As Single

        ' Two vertical segments return False even when they overlap on the same x.
        If L1_endPt.X - L1_startPt.X = 0 AndAlso _
            L2_endPt.X - L2_startPt.X = 0 Then
            Return False
        End If

        ' One vertical segment: the intersection x is the vertical line's x, and y comes from the
        ' other line's y = m * x + b.
        If (L1_endPt.X - L1_startPt.X = 0) Then    'Vertical Line
            m2 = (L2_endPt.Y - L2_startPt.Y) / (L2_endPt.X - L2_startPt.X)
            b2 = L2_startPt.Y - m2 * L2_startPt.X

            interPt.X = L1_startPt.X
            interPt.Y = m2 * interPt.X + b2
        ElseIf (L2_endPt.X - L2_startPt.X = 0) Then    'Vertical Line
            m1 = (L1_endPt.Y - L1_startPt.Y) / (L1_endPt.X - L1_startPt.X)
            b1 = L1_startPt.Y - m1 * L1_startPt.X

            interPt.X = L2_startPt.X
            interPt.Y = m1 * interPt.X + b1
        Else
            m1 = (L1_endPt.Y - L1_startPt.Y) / (L1_endPt.X - L1_startPt.X)
            b1 = L1_startPt.Y - m1 * L1_startPt.X

            m2 = (L2_endPt.Y - L2_startPt.Y) / (L2_endPt.X - L2_startPt.X)
            b2 = L2_startPt.Y - m2 * L2_startPt.X

            ' Exact slope equality; parallel lines, including collinear overlapping segments,
            ' report no crossing.
            If m1 = m2 Then   'Lines are parallel
                Return False
            End If

            ' Solves m1 * x + b1 = m2 * x + b2, e.g. y = x and y = -x + 2 give x = (2 - 0) / (1 -
            ' (-1)) = 1 and y = 1.
            interPt.X = (b2 - b1) / (m1 - m2)
            interPt.Y = m1 * interPt.X + b1
        End If

        'Check if the intersection point lies between the end points of each line
        If interPt.X >= Math.Min(L1_startPt.X, L1_endPt.X) AndAlso _
                interPt.X <= Math.Max(L1_startPt.X, L1_endPt.X) AndAlso _
                interPt.Y >= Math.Min(L1_startPt.Y, L1_endPt.Y) AndAlso _
                interPt.Y <= Math.Max(L1_startPt.Y, L1_endPt.Y) Then

            ' The point must lie within both segments' bounding boxes. Inclusive bounds make a
            ' touch at an end point count as a crossing.
            If interPt.X >= Math.Min(L2_startPt.X, L2_endPt.X) AndAlso _
                    interPt.X <= Math.Max(L2_startPt.X, L2_endPt.X) AndAlso _
                    interPt.Y >= Math.Min(L2_startPt.Y, L2_endPt.Y) AndAlso _
                    interPt.Y <= Math.Max(L2_startPt.Y, L2_endPt.Y) Then

                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Indique si une ligne traverse ou non une shape.
    ''' </summary>
    ''' <param name="startPt">Point de départ de la ligne.</param>
    ''' <param name="endPt">Point de fin de la ligne.</param>
    ''' <param name="rect">Rectangle cible.</param>
    ''' <returns>True si il croise, false sinon.</returns>
    ''' <remarks></remarks>
    Shared Function IsLineCrossingRectangle(ByVal startPt As PointF, ByVal endPt As PointF, ByVal rect As RectangleF)
        '1er line
        Dim lstartPt As PointF = startPt
        Dim lendPt As PointF = endPt

        Dim rstartPt As PointF
        Dim rendPt As PointF

        ' Edges are tested bottom, right, top, left, and the first crossing returns True. A
        ' segment wholly inside the rectangle crosses no edge and returns False. A segment lying
        ' along an edge is parallel to it and counts only if it meets another edge.
        rstartPt = New PointF(rect.Left, rect.Bottom)
        rendPt = New PointF(rect.Right, rect.Bottom)
        If AreLinesCrossing(lstartPt, lendPt, rstartPt, rendPt) Then
            Return True
        End If

        rstartPt = New PointF(rect.Right, rect.Bottom)
        rendPt = New PointF(rect.Right, rect.Top)
        If AreLinesCrossing(lstartPt, lendPt, rstartPt, rendPt) Then
            Return True
        End If

        rstartPt = New PointF(rect.Right, rect.Top)
        rendPt = New PointF(rect.Left, rect.Top)
        If AreLinesCrossing(lstartPt, lendPt, rstartPt, rendPt) Then
            Return True
        End If

        rstartPt = New PointF(rect.Left, rect.Top)
        rendPt = New PointF(rect.Left, rect.Bottom)
        If AreLinesCrossing(lstartPt, lendPt, rstartPt, rendPt) Then
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Indique si un point est strictement dans ou à l intérieur de la bordure de shape
    ''' </summary>
    ''' <param name="point">point a tester</param>
    ''' <param name="rect">Rectangle cible</param>
    ''' <param name="withBorder">True si le rectangle est pris avec l'extérieur de sa bordure.</param>
    ''' <returns>True si le point se situe strictement à l'intérieur ou sur la bordure de la shape.</returns>
    ''' <remarks></remarks>
    Shared Function IsPointFittingInRectangle(ByVal point As PointF, ByVal rect As RectangleF, ByVal withBorder As Boolean) As Boolean
        ' Top is Y and Bottom is Y + Height. Example: rect (0, 0, 10, 10) and point (10, 5) give
        ' False without border and True with it.
        Select Case withBorder
            Case False
                If point.X > rect.Left AndAlso _
                    point.X < rect.Right AndAlso _
                    point.Y > rect.Top AndAlso _
                    point.Y < rect.Bottom Then
                    Return True
                End If
            Case True
                If point.X >= rect.Left AndAlso _
                    point.X <= rect.Right AndAlso _
                    point.Y >= rect.Top AndAlso _
                    point.Y <= rect.Bottom Then
                    Return True
                End If
        End Select
        Return False
    End Function


    ''' <summary>
    ''' Retourne si un rectangle se situe entierement dans un autre.  
    ''' </summary>
    ''' <param name="rectChild">Rectangle dont il faut verifier la position.</param>
    ''' <param name="rectParent">Rectangle qui ne doit pas etre croisé</param>
    ''' <returns>True si non croisé, false si croisé.</returns>
    ''' <remarks>A utiliser au dblTick pour verifier si l'aimant est toujours dans la shape cible.</remarks>
    Shared Function IsRectangleFittingInRectangle(ByVal rectChild As RectangleF, ByVal rectParent As RectangleF) As Boolean
        ' Coinciding edges still fit, so a child equal to its parent returns True. Any one side
        ' outside the parent returns False.
        If rectChild.Left < rectParent.Left Then
            Return False
        ElseIf (rectChild.Top < rectParent.Top) Then
            Return False
        ElseIf (rectChild.Right > rectParent.Right) Then
            Return False
        ElseIf (rectChild.Bottom > rectParent.Bottom) Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Retourne si deux rectangles ne se chevauchent pas. Des bords communs ne comptent pas comme chevauchement.
    ''' </summary>
    Shared Function AreRectanglesNotOverlapping(ByVal rect1 As RectangleF, ByVal rect2 As RectangleF) As Boolean
        Return rect1.Right <= rect2.Left OrElse rect2.Right <= rect1.Left OrElse rect1.Bottom <= rect2.Top OrElse rect2.Bottom <= rect1.Top
    End Function

#End Region

End Class
