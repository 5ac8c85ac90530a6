Imports System.Drawing.Drawing2D

Public Class ZoomPictureBox

    Inherits PictureBox

    ''' <summary>
    ''' Maps image coordinates to control coordinates; painting, zoom, panning and copy all use it.
    ''' </summary>
    Private mat As New Matrix
    ''' <summary>
    ''' Snapshot of mat at mouse down, so each pan offset is computed from it rather than
    ''' accumulated per move.
    ''' </summary>
    Private matBase As Matrix

    Private _scale As Single = 1.0F
    Private _MaxScale As Single = 50.0F
    Private _MinScale As Single = 0.01F

    Public Property MaxScale() As Single
        Get
            Return Me._MaxScale
        End Get
        Set(ByVal Value As Single)
            ' MaxScale is accepted only between MinScale and 100; other values are silently
            ' ignored.
            If Value >= Me._MinScale And Value <= 100.0F Then
                Me._MaxScale = Value
            End If
        End Set
    End Property

    Public Property MinScale() As Single
        Get
            Return Me._MinScale
        End Get
        Set(ByVal Value As Single)
            ' MinScale must be at least 0.01 and stay below MaxScale.
            If Value >= 0.01 And Value < Me._MaxScale Then
                Me._MinScale = Value
            End If
        End Set
    End Property

    Public Property Scale() As Single
        Get
            Return Me._scale
        End Get

        Set(ByVal Value As Single)

            If Value >= Me.MinScale And Value <= Me.MaxScale Then

                Me._scale = Value

                ' Rebuilding the matrix drops any pan offset and mouse-centered zoom.
                Me.mat = New Matrix
                Me.mat.Scale(Me._scale, Me._scale)
                Me.Invalidate()
            End If

        End Set

    End Property

    Protected Overrides Sub OnPaint(ByVal pe As System.Windows.Forms.PaintEventArgs)


        'Normale Verhalten
        If (Me.SizeMode <> PictureBoxSizeMode.Normal) Then
            ' Other size modes paint as a normal PictureBox, without mat.
            MyBase.OnPaint(pe)
            Exit Sub
        End If

        'Hintergrund löschen
        pe.Graphics.Clear(Me.BackColor)
        'Wenn Kein Bild, Tschüss!
        If Me.Image Is Nothing Then
            Exit Sub
        End If

        'Matrix setzen, dann wird auf der Metafile gezeichnet
        'transponiert und skaliert, wie in der Matrix angegeben
        pe.Graphics.Transform = Me.mat
        'Metafile zeichnen
        pe.Graphics.DrawImage(Me.Image, 0, 0)

    End Sub

    Protected Overrides Sub OnMouseWheel(ByVal e As System.Windows.Forms.MouseEventArgs)

        MyBase.OnMouseWheel(e)

        If Me.Image Is Nothing Then
            Exit Sub
        End If

        ' scale to be added or subtracted
        Dim addscale As Single

        ' find out whether Delta is positive or negative
        'Mausrad nach oben, vergrößern
        If (e.Delta > 0) Then

            addscale = 1.1F

            ' Clamp the step so the scale lands exactly on the limit; e.g. scale 48 would become
            ' 52.8, so the factor becomes 50/48.
            If Me._scale * addscale > Me.MaxScale Then
                addscale = Me.MaxScale / Me._scale
            End If

        Else 'Mausrad nach unten, verkleinern

            addscale = 0.9F

            If Me._scale * addscale < Me.MinScale Then
                addscale = Me.MinScale / Me._scale
            End If

        End If

        'skalierung merken
        Me._scale = addscale * Me._scale

        '- Translation to be added or subtracted
        Dim addtrans As New PointF(e.X, e.Y)

        ' Inverting mat gives the image point under the cursor; e.g. mat scaled 2, mouse at
        ' (100,40) gives (50,20).
        If Me.mat.IsInvertible Then
            'PointF eines Mauszeigers ermitteln (X/Y)
            Dim mm As Matrix = Me.mat.Clone
            mm.Invert()
            Dim pp As New Matrix
            pp.Translate(addtrans.X, addtrans.Y)
            mm.Multiply(pp)
            addtrans.X = mm.OffsetX
            addtrans.Y = mm.OffsetY
        Else
            Exit Sub
        End If

        '- Transponiert bis zur den Point an der die Maus zeigt zum Begin,
        '- Kommt beim skaliren, immer an den Punkt,
        '    an der Die Maus zeigt
        '- Nach der Skallierung wird die Matrix wieder zurück, dadurch wird
        '      anhand der Maus transformiert
        Me.mat.Translate(addtrans.X, addtrans.Y)
        ' These three steps are prepended, so the scale happens about image point addtrans and
        ' that point stays under the cursor.
        Me.mat.Scale(addscale, addscale)
        Me.mat.Translate(-addtrans.X, -addtrans.Y)

        ' Update the screen
        Me.Invalidate()


    End Sub

    Protected Overrides Sub OnMouseEnter(ByVal e As System.EventArgs)

        MyBase.OnMouseEnter(e)

        If Not Me.Focused Then
            ' Focus on enter so wheel and key events reach this control without a click.
            Me.Focus()
        End If

    End Sub

    Private _IsMoving As Boolean = False
    Private _P As PointF = New PointF

    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)

        MyBase.OnMouseDown(e)

        'In folgende Fälle sofort abbrechen:
        If e.Button <> MouseButtons.Left Or _
            Me.Image Is Nothing Then
            Exit Sub
        End If

        Me._IsMoving = True

        'Mauszeigerposition festhalten, als Bezugspunkt
        Me._P.X = e.X
        Me._P.Y = e.Y

        'Matrix zwischenspeichern, darauf basieren das ganze
        Me.matBase = Me.mat.Clone

        'Mausposition ummatrixieren:
        'Damit der Mausposition auf den bestehenden Scrolling-
        'Offsetswert abbgehandelt, erst werden die PictureBox-Matrix
        'mit einander addiert, umgekört, und auf das Movingpoint
        'multipliziert.
        'Das Ergebniss ist, eine Punkk, welches auf den
        'Bild versetzt die Position, wo drüber die Maus gerade schwebt
        If Me.mat.IsInvertible Then
            ' The press position in image coordinates becomes the anchor that later moves follow.
            Dim m As Matrix = Me.mat.Clone
            m.Invert()
            Dim p As New Matrix
            p.Translate(Me._P.X, Me._P.Y)

            m.Multiply(p)

            Me._P.X = m.OffsetX
            Me._P.Y = m.OffsetY
        Else
            Exit Sub
        End If

    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)

        MyBase.OnMouseUp(e)

        ' Releasing any button ends panning.
        Me._IsMoving = False

    End Sub

    Protected Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)

        MyBase.OnMouseMove(e)

        'Wenn moving nicht aktive, dann tschau!
        If Not Me._IsMoving Then
            Exit Sub
        End If

        'Matrix: Maus-Offseting-Matrix
        Dim mR As New Matrix()
        'Vom Mausmove erzeugte Point, wird in die Matrix übernomen
        mR.Translate(e.X, e.Y)

        'Point von Mauszeiger, Invertieren
        Dim mF As New Matrix
        mF.Translate(Me._P.X, Me._P.Y)
        mF.Invert()

        'Von der Base-Matrix kloon n invertern
        Dim mD As Matrix = Me.matBase.Clone
        mD.Invert()
        'Kloon diff-matrix mit Mouse-offset matrix, da Diff-Matrix auch person matrixiert
        mD.Multiply(mR)

        'Ergebniss bilden
        mF.Multiply(mD)
        mR.Dispose()
        mD.Dispose()

        'Ergebniss in die Matrix rüberkopieren
        Me.mat.Dispose()
        Me.mat = Me.matBase.Clone
        ' The offset is the current cursor minus the anchor, both in image coordinates; prepending
        ' it keeps the grabbed point under the cursor.
        Me.mat.Translate(mF.OffsetX, mF.OffsetY)
        mF.Dispose()

        'Refresh
        Me.Invalidate()

    End Sub

    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)

        MyBase.OnKeyDown(e)

        If e.Control Then
            Select Case e.KeyCode
                Case Keys.C 'Bild komplett in die Zwischenablage übertragen
                    If Me.Image Is Nothing Then
                        Exit Sub
                    End If
                    ' Bitmap has control size, so only the visible part at the current zoom and
                    ' pan is copied.
                    Dim b As New Bitmap(Me.Width, Me.Height)
                    Dim g As Graphics = Graphics.FromImage(b)
                    g.Transform = Me.mat
                    g.DrawImage(Me.Image, 0, 0)
                    g.Dispose()
                    If Not b Is Nothing Then
                        ' True keeps the bitmap on the clipboard after the application exits.
                        Clipboard.SetDataObject(b, True)
                    End If
            End Select
        Else
            Select Case e.KeyCode
                Case Keys.F2 'Zurücksetzen
                    ' Back to the identity matrix and scale 1.
                    Me.mat = New Matrix
                    Me._scale = 1.0F
                    Me.Invalidate()
            End Select

        End If

    End Sub

End Class
