''' <summary>
''' Holds the wall layers of one element and re-raises each hooked layer's ValueChanged as its own
''' event, after recomputing the cached total thickness. It also keeps a selected layer and backups
''' of that layer's origin offsets, which UpdateOpeningOffset uses to shift openings when an origin
''' moves. The congruence routines skip the layer at index 1. SetAussparungenDeckungsgleich and
''' SetWandschichtenDeckungsgleich_bcp first build and validate a cloned list, then ask the user
''' with a Yes/No box, and change this list only on Yes. After openings are moved or replaced,
''' UpdateParentElementsOfOpenings must run again so that each opening lists every layer of this
''' list.
''' </summary>
Public Class cWallList
    Inherits List(Of cWall)

    Public Event ValueChanged(ByVal sender As Object)

    ''' <summary>
    ''' Starts at 0 and is not checked against Count, so it points at a real layer only while the
    ''' list is non-empty.
    ''' </summary>
    Private _SelectedIndex As Integer = 0
    Private _GesamtDicke As Single = 0.0!
    ''' <summary>
    ''' These Friend fields can be written directly, which skips the change check and the
    ''' ValueChanged event in the matching properties.
    ''' </summary>
    Friend _bWandschichtenDeckungsgleich As Boolean = True
    Friend _bAussparungenDeckungsgleich As Boolean = True
    ''' <summary>
    ''' Origin offsets of the layer that was selected last; UpdateOpeningOffset measures an origin
    ''' move as the current offset minus these values.
    ''' </summary>
    Private _NullOffset_X_backup As Single = 0.0!
    Private _NullOffset_Y_backup As Single = 0.0!

    Public Property SelectedIndex() As Integer
        Set(ByVal value As Integer)
            _SelectedIndex = value
            ' Reads Item(value), so the value must be a valid index or List throws. Reassigning
            ' the same index still reloads both backups from that layer's current offsets.
            _NullOffset_X_backup = Me.Item(_SelectedIndex).NullOffset_X
            _NullOffset_Y_backup = Me.Item(_SelectedIndex).NullOffset_Y
        End Set
        Get
            Return _SelectedIndex
        End Get
    End Property

    Public Property GesamtDicke() As Single
        Set(ByVal Value As Single)
            ' Stores the value as given; the next UpdateGesamtDicke call overwrites it with the
            ' sum of the layer thicknesses.
            _GesamtDicke = Value
        End Set
        Get
            Return _GesamtDicke
        End Get
    End Property
    Public Property WandschichtenDeckungsgleich As Boolean
        Get
            Return _bWandschichtenDeckungsgleich
        End Get
        Set(value As Boolean)
            ' Notifies only on a real change, so assigning the current value raises no event.
            If value <> _bWandschichtenDeckungsgleich Then
                _bWandschichtenDeckungsgleich = value
                RaiseEvent ValueChanged(Me)
            End If
        End Set
    End Property
    Public Property AussparungenDeckungsgleich As Boolean
        Get
            Return _bAussparungenDeckungsgleich
        End Get
        Set(value As Boolean)
            If value <> _bAussparungenDeckungsgleich Then
                _bAussparungenDeckungsgleich = value
                RaiseEvent ValueChanged(Me)
            End If
        End Set
    End Property

    Public Property NullOffset_X_backup() As Single
        Set(ByVal value As Single)
            _NullOffset_X_backup = value
        End Set
        Get
            Return _NullOffset_X_backup
        End Get
    End Property
    Public Property NullOffset_Y_backup() As Single
        Set(ByVal value As Single)
            _NullOffset_Y_backup = value
        End Set
        Get
            Return _NullOffset_Y_backup
        End Get
    End Property

    Public Overloads Sub AddWallLayer(ByVal obj As cWall)
        ' Appends only: it neither renumbers Num nor recomputes GesamtDicke. The handler makes
        ' later changes of this layer refresh the total and notify listeners of the list.
        MyBase.Add(obj)
        AddHandler obj.ValueChanged, AddressOf Me.Wall_ValueChanged

        RaiseEvent ValueChanged(Me)

    End Sub

    Public Overloads Sub InsertWallLayer(ByVal index As Integer, ByVal obj As cWall)
        Me.Insert(index, obj)
        AddHandler obj.ValueChanged, AddressOf Me.Wall_ValueChanged

        For i As Integer = 0 To Count - 1
            ' Insert shifts the later layers, so Num is rebuilt as a 1-based position. For
            ' example, inserting into three layers at index 1 gives the former second layer Num 3.
            Me.Item(i).Num = i + 1
        Next
        ' Sets the property, so the offset backups take the inserted layer's origin.
        SelectedIndex = index
        RaiseEvent ValueChanged(Me)
    End Sub
    Public Sub RemoveWallLayerAt(ByVal index As Integer)
        ' At least one layer always remains; with fewer than two layers nothing is removed and no
        ' event is raised.
        If Me.Count < 2 Then
            Return
        End If
        Dim wall As cWall = Me.Item(index)
        ' Unhooked before removal, so the removed layer can no longer recompute the total or raise
        ' this list's event.
        RemoveHandler wall.ValueChanged, AddressOf Me.Wall_ValueChanged
        RemoveAt(index)

        For i As Integer = 0 To Count - 1
            Me.Item(i).Num = i + 1
        Next
        ' If the last layer was removed or the selection is past the end, the selection moves to
        ' the new last layer. Otherwise the index stays.
        If index = Count OrElse _SelectedIndex >= Count Then
            _SelectedIndex = Count - 1
            If _SelectedIndex < 0 Then _SelectedIndex = 0
        End If
        RaiseEvent ValueChanged(Me)
    End Sub
    Public Sub UpdateGesamtDicke()
        ' Sums the raw _BauteilDicke field of every layer; an empty list gives 0.
        _GesamtDicke = 0.0
        For Each l As cWall In Me
            _GesamtDicke += l._BauteilDicke
        Next
    End Sub

    Private Sub Wall_ValueChanged(ByVal sender As Object)
        ' The total is updated before the event, so handlers read the new thickness. The event
        ' passes the changed layer as sender, not this list.
        UpdateGesamtDicke()
        RaiseEvent ValueChanged(sender)

    End Sub
    Public Function ValidateOpenings() As Boolean
        Dim bisOK As Boolean = True
        ' Each opening is validated against its own rectangle (dX, dY, Laenge, Breite). The loops
        ' stop at the first failure; a list without openings returns True.
        For i As Integer = 0 To Me.Count - 1
            For j As Integer = 0 To Me.Item(i).Aussparungen.Count - 1
                Dim o As cOpening = Me.Item(i).Aussparungen.Item(j)
                If Not o.Validate(New RectangleF(o.dX, o.dY, o.Laenge, o.Breite)) Then
                    bisOK = False
                    Exit For
                End If
            Next
            If Not bisOK Then Exit For
        Next
        Return bisOK
    End Function

    Public Sub CopyOpening()
        Dim i2A As Integer
        ' Copies only between the layers at index 0 and 2, in either direction; any other
        ' selection returns without doing anything.
        If Me.SelectedIndex = 0 Then
            i2A = 2
        ElseIf Me.SelectedIndex = 2 Then
            i2A = 0
        Else
            Return
        End If

        If Me.Item(Me.SelectedIndex).Aussparungen.Count = 0 Then Return


        ' vorhandene übernehmen
        If Me.Item(i2A).Aussparungen.Count < 5 Then
            ' Runs only while the target has fewer than five openings; otherwise the method ends
            ' without a message. The copied opening is the selected opening of the selected layer.
            Dim o As cOpening = Me.Item(Me.SelectedIndex).Aussparungen.Item(Me.Item(Me.SelectedIndex).Aussparungen.SelectedIndex)
            ' The new opening is numbered after the target's existing openings, and its parent is
            ' the target layer.
            Dim n As New cOpening(Me.Item(i2A).Aussparungen.Count + 1, o.Laenge, o.Breite, o.dX, o.dY, o.OpeningType, Me.Item(i2A))

            Dim delta As New PointF(0.0, 0.0)
            ' Local positions are relative to each layer's origin. Example: source offset 10,
            ' target offset 4 and dX 20 give the target dX 26, so the absolute position stays 30.
            delta.X = Me.Item(Me.SelectedIndex).NullOffset_X - Me.Item(i2A).NullOffset_X
            delta.Y = Me.Item(Me.SelectedIndex).NullOffset_Y - Me.Item(i2A).NullOffset_Y
            ' Only the upper bounds (layer length or width minus opening size) are tested here; a
            ' negative result is left for Validate below.
            If n.dX + delta.X <= Me.Item(i2A).BauteilLaenge - n.Laenge AndAlso n.dY + delta.Y <= Me.Item(i2A).BauteilBreite - n.Breite Then
                n.dX += delta.X
                n.dY += delta.Y
            Else
                Dim message As String = ""
                message &= My.Resources.frmGeometrie_Message_CopyOpening_Error_Line1

                MessageBox.Show(message, "TPA3")
                ' On this failure nothing is added to the target.
                Exit Sub
            End If
            If n.Validate() Then
                Me.Item(i2A).Aussparungen.AddOpening(n)
                ' Rebuilds ParentElements, so the new opening also lists every layer.
                UpdateParentElementsOfOpenings()
            Else
                Dim message As String = ""
                message &= My.Resources.frmGeometrie_Message_CopyOpening_Error_Line1 + vbCrLf

                MessageBox.Show(message, "TPA3")
            End If

        End If
    End Sub
    Public Function SetAussparungenDeckungsgleich() As Boolean ' check existing & commit: allle openings of this element to all other wallingslayer

        Dim nIndex As Integer = SelectedIndex

        ' collect all openings of the selected element

        Dim List As New cWallList
        ' The layer clones act as a sandbox: this list stays unchanged unless the user confirms
        ' below.
        For i As Integer = 0 To Me.Count - 1
            List.AddWallLayer(Me.Item(i).Clone)
        Next
        List.UpdateParentElementsOfOpenings()
        Dim OpeningsList As cOpeningsList

        OpeningsList = New cOpeningsList
        ' Collects the openings of the selected layer in the clone before every clone layer is
        ' emptied.
        For i As Integer = 0 To List.Item(nIndex).Aussparungen.Count - 1
            Dim Oo As Object = List.Item(nIndex).Aussparungen.Item(i)
            OpeningsList.AddOpening(Oo)
        Next
        For j As Integer = 0 To List.Count - 1
            List.Item(j).Aussparungen.Clear()
        Next

        For j As Integer = 0 To List.Count - 1
            If j = 1 Then Continue For
            For i As Integer = 0 To OpeningsList.Count - 1
                Dim Oo As cOpening = OpeningsList.Item(i)
                ' Each copy keeps Num, size and local dX/dY unchanged, with no origin-offset
                ' conversion, and gets clone layer j as parent. Clone layer 1 stays empty.
                List.Item(j).Aussparungen.AddOpening(New cOpening(Oo.Num, Oo.Laenge, Oo.Breite, Oo.dX, Oo.dY, Oo.OpeningType, List.Item(j)))
            Next
        Next

        List.UpdateParentElementsOfOpenings()
        ' Validation runs on the clone, so rejected openings never reach this list.
        Dim IsOK As Boolean = List.ValidateOpenings()

        If IsOK Then
            Dim message As String = ""
            message = message & My.Resources.frmGeometrie_Message_SetAussparungenDeckungsgleich_Confirmation_Line1 & vbCrLf

            message = message & My.Resources.frmGeometrie_Message_SetAussparungenDeckungsgleich_Confirmation_Line2
            ' Only Yes writes back; No returns False and this list is unchanged.
            Select Case MessageBox.Show(message, "TPA3", MessageBoxButtons.YesNo)
                Case DialogResult.Yes

                    ' remove all openings
                    For j As Integer = 0 To Me.Count - 1
                        ' The layer at index 1 keeps its openings.
                        If j = 1 Then Continue For
                        Me.Item(j).Aussparungen.Clear()
                    Next
                    ' add new openings to all wall layer
                    For j As Integer = 0 To List.Count - 1
                        If j = 1 Then Continue For
                        For i As Integer = 0 To List.Item(j).Aussparungen.Count - 1
                            Dim Oo As cOpening = CType(List.Item(j).Aussparungen.Item(i), cOpening)
                            ' The opening objects are moved from the clone into this list and
                            ' reparented to the real layer; their ParentElements still point at
                            ' clone layers until the rebuild below.
                            Oo.ParentElement = Me.Item(j)
                            Me.Item(j).Aussparungen.AddOpening(Oo)
                        Next
                    Next
                    UpdateParentElementsOfOpenings()
                    Return True
                Case Else
                    Return False
            End Select


        Else
            Dim message As String = ""
            message = message & My.Resources.frmGeometrie_Message_SetAussparungenDeckungsgleich_OpenningNotValid & vbCrLf
            message = message & My.Resources.frmGeometrie_Message_SetAussparungenDeckungsgleich_Error
            MessageBox.Show(message, "TPA3")
            Return False
        End If

    End Function
    Public Function SetWandschichtenDeckungsgleich_bcp() As Boolean ' check existing & commit: all other wall parameters to all wall layers with exception of position, size and openings

        Dim wt As Single = 0.0
        Dim wallColor As Color = Color.Black
        Dim gew As Single = 25.0

        ' Template built from the selected layer; CloneTo copies its parameters onto the other
        ' layers.
        Dim WallBackUp As New cWall(1, Me.Item(SelectedIndex))
        Dim openingsBackup As cOpeningsList = New cOpeningsList
        Dim List As New cWallList

        Dim bAllOpeningsFitting As Boolean
        For i As Integer = 0 To Me.Count - 1
            List.AddWallLayer(Me.Item(i).Clone)
        Next
        List.UpdateParentElementsOfOpenings()

        ' remember the original values of size and wt of all other layers
        For i As Integer = 0 To List.Count - 1
            If i = 1 Then Continue For
            wt = List.Item(i).BauteilDicke
            wallColor = List.Item(i).Farbe
            gew = List.Item(i).SpezGewicht
            openingsBackup.Clear()
            ' Each layer's openings are saved before CloneTo and restored afterwards, so the layer
            ' keeps its own openings.
            For Each o In List.Item(i).Aussparungen
                openingsBackup.AddOpening(o)
            Next
            WallBackUp.CloneTo(List.Item(i))
            List.Item(i).Aussparungen.Clear()
            For Each o In openingsBackup
                List.Item(i).Aussparungen.AddOpening(o)
            Next
            ' Number, thickness, colour and specific weight are put back, so only the other
            ' parameters come from the selected layer.
            List.Item(i)._Num = i + 1

            List.Item(i)._BauteilDicke = wt
            List.Item(i)._Farbe = wallColor
            List.Item(i)._SpezGewicht = gew

        Next

        ' Check for deckungsgleichen HEA
        List.UpdateParentElementsOfOpenings()
        ' Same check as ValidateOpenings, but run on the clone.
        bAllOpeningsFitting = True
        For i As Integer = 0 To List.Count - 1
            For j As Integer = 0 To List.Item(i).Aussparungen.Count - 1
                Dim o As cOpening = List.Item(i).Aussparungen.Item(j)
                If Not o.Validate(New RectangleF(o.dX, o.dY, o.Laenge, o.Breite)) Then
                    bAllOpeningsFitting = False
                    Exit For
                End If
            Next
            If Not bAllOpeningsFitting Then Exit For
        Next

        If bAllOpeningsFitting Then

            Dim message As String = ""
            message = message & My.Resources.frmGeometrie_Message_SetWandschichtenDeckungsgleich_Confirmation_Line1 & vbCrLf

            message = message & My.Resources.frmGeometrie_Message_SetWandschichtenDeckungsgleich_Confirmation_Line2
            Select Case MessageBox.Show(message, "TPA3", MessageBoxButtons.YesNo)
                Case DialogResult.Yes

                    ' On Yes, the layers are replaced by clones of the sandbox layers. Adding them
                    ' through AddWallLayer hooks each new layer's ValueChanged.
                    Me.Clear()
                    For i As Integer = 0 To List.Count - 1
                        Me.AddWallLayer(List.Item(i).Clone)
                    Next
                    UpdateParentElementsOfOpenings()
                    Return True
                Case Else

                    Return False
            End Select


        Else
            Dim message As String = ""
            message = message & My.Resources.frmGeometrie_Message_SetWandschichtenDeckungsgleich_OpenningNotValid & vbCrLf
            message = message & My.Resources.frmGeometrie_Message_SetWandschichtenDeckungsgleich_Error

            MessageBox.Show(message, "TPA3")
            Return False

        End If
    End Function


    Public Sub SetWandschichtenUndAussparungenDeckungsgleich()
        ' Unlike the two Set... functions, this works directly on this list, with no sandbox,
        ' validation or confirmation; it returns at once when layer 1 is selected.
        If Me.SelectedIndex = 1 Then Exit Sub


        Dim wt As Single = 0.0
        Dim wallColor As Color = Color.Black
        Dim gew As Single = 25.0


        Dim WallBackUp As New cWall(1, Me.Item(SelectedIndex))

        ' Copy wall layers; except selected cWand as 1 layer
        For i As Integer = 0 To Me.Count - 1
            If i = 1 Then Continue For

            ' Thickness, colour and specific weight are read before CloneTo overwrites the layer,
            ' then written back afterwards.
            wt = Me.Item(i).BauteilDicke
            wallColor = Me.Item(i).Farbe
            gew = Me.Item(i).SpezGewicht

            WallBackUp.CloneTo(Me.Item(i))

            Me.Item(i)._Num = i + 1
            Me.Item(i)._BauteilDicke = wt
            Me.Item(i)._Farbe = wallColor
            Me.Item(i)._SpezGewicht = gew

            Me.Item(i).Aussparungen.SelectedIndex = WallBackUp.Aussparungen.SelectedIndex

            For Each p As cPointLoad In Me.Item(i).Punktlasten
                ' Point loads take the 0-based layer index (Num is 1-based) and sit at half the
                ' layer thickness; for example, thickness 0.24 gives _dY 0.12.
                p.SchichtNummer = i
                p._dY = Me.Item(i).BauteilDicke / 2.0
            Next
            Me.Item(i).Punktlasten.SelectedIndex = WallBackUp.Punktlasten.SelectedIndex

        Next

        ' Parent lists are rebuilt after the layers were overwritten.
        UpdateParentElementsOfOpenings()

    End Sub

    Public Sub UpdateOpenningBorders(ByVal openingIndex As Integer)

        ' Only the selected layer is checked; every other layer except index 1 must have an
        ' opening at openingIndex, or Item throws.
        If Me.Item(SelectedIndex).Aussparungen.Count = 0 Then Exit Sub
        If WandschichtenDeckungsgleich Then
            Dim i2A As Integer = openingIndex
            Dim openingBackup As cOpening = Me.Item(SelectedIndex).Aussparungen.Item(i2A)
            Dim openingClipboard As New cOpening(Me.Item(SelectedIndex))
            openingClipboard._Laenge = openingBackup.Laenge
            openingClipboard._Breite = openingBackup.Breite
            openingClipboard._dX = openingBackup.dX
            openingClipboard._dY = openingBackup.dY

            ' Absolute position equals local dX plus the layer origin. Example: dX 50 and origin
            ' 10 give 60, so a layer with origin 25 gets dX 35.
            Dim absoluteX As Single = openingBackup.dX + Me.Item(SelectedIndex).NullOffset_X
            Dim absoluteY As Single = openingBackup.dY + Me.Item(SelectedIndex).NullOffset_Y

            For i As Integer = 0 To Me.Count - 1
                If i = 1 Then Continue For ' skip original elem
                ' Skips a layer whose opening at this index Equals the source opening, such as the
                ' selected layer's own entry.
                If Me.Item(i).Aussparungen.Item(i2A).Equals(openingBackup) Then Continue For
                With Me.Item(i).Aussparungen.Item(i2A)
                    ._Laenge = openingClipboard.Laenge
                    ._Breite = openingClipboard.Breite

                    ._dX = absoluteX - Me.Item(i).NullOffset_X
                    ._dY = absoluteY - Me.Item(i).NullOffset_Y
                End With
            Next
        End If
    End Sub
    Public Sub UpdateOpeningOffset(ByVal wallLayerIndex As Integer)

        ' The guard checks the selected layer, while the shift applies to the openings of layer
        ' wallLayerIndex.
        If Me.Item(SelectedIndex).Aussparungen.Count = 0 Then Exit Sub
        If WandschichtenDeckungsgleich Then

            ' Example: backup X 10 and new origin 15 give nOffsetX 5, so each dX drops by 5 and
            ' the openings keep their absolute position.
            Dim nOffsetX As Single = Me.Item(wallLayerIndex).NullOffset_X - _NullOffset_X_backup
            Dim nOffsetY As Single = Me.Item(wallLayerIndex).NullOffset_Y - _NullOffset_Y_backup


            ' check new size
            Dim isOK As Boolean = True

            ' All openings are tested before any is moved, so a move is applied fully or not at
            ' all.
            For Each o As cOpening In Me.Item(wallLayerIndex).Aussparungen
                If nOffsetX <> 0.0 Then
                    Dim newdX As Single = o.dX - nOffsetX
                    Dim rectX As New RectangleF(newdX, o._dY, o._Laenge, o._Breite)
                    ' X and Y are tested separately, each with the other coordinate unchanged,
                    ' against the parent rectangle from 0,0 to BauteilLaenge by BauteilBreite.
                    If Not meldeFen.cGeometrie2D.IsRectangleFittingInRectangle(rectX, New RectangleF(0.0F, 0.0F, o.ParentElement.BauteilLaenge, o.ParentElement.BauteilBreite)) Then
                        isOK = False
                        Exit For
                    End If
                End If
                If nOffsetY <> 0.0 Then
                    Dim newdY As Single = o.dY - nOffsetY
                    Dim rectY As New RectangleF(o._dX, newdY, o._Laenge, o._Breite)
                    If Not meldeFen.cGeometrie2D.IsRectangleFittingInRectangle(rectY, New RectangleF(0.0F, 0.0F, o.ParentElement.BauteilLaenge, o.ParentElement.BauteilBreite)) Then
                        isOK = False
                        Exit For
                    End If
                End If
            Next

            If isOK Then
                For Each o As cOpening In Me.Item(wallLayerIndex).Aussparungen
                    If nOffsetX <> 0.0 Then
                        o._dX -= nOffsetX
                        ' The backup follows the new origin, so the next call measures from here.
                        ' If the layer has no openings, the backups stay unchanged.
                        _NullOffset_X_backup = Me.Item(wallLayerIndex)._NullOffset_X
                    End If
                    If nOffsetY <> 0.0 Then
                        o._dY -= nOffsetY
                        _NullOffset_Y_backup = Me.Item(wallLayerIndex)._NullOffset_Y
                    End If
                Next
            Else
                ' A move that would push an opening outside its layer is rejected by restoring the
                ' layer's origin from the backup.
                If nOffsetX <> 0.0 Then Me.Item(wallLayerIndex)._NullOffset_X = _NullOffset_X_backup
                If nOffsetY <> 0.0 Then Me.Item(wallLayerIndex)._NullOffset_Y = _NullOffset_Y_backup

            End If
        End If
    End Sub


    Public Sub UpdateParentElementsOfOpenings()

        ' Gives every opening a ParentElements list that holds all layers of this list in their
        ' order. Openings taken from another cWallList need this call before their parents are
        ' correct.
        For i As Integer = 0 To Me.Count - 1
            For j As Integer = 0 To Me.Item(i).Aussparungen.Count - 1
                Dim o As cOpening = Me.Item(i).Aussparungen.Item(j)
                o.ParentElements.Clear()
                For k As Integer = 0 To Me.Count - 1
                    o.ParentElements.Add(Me.Item(k))
                Next
            Next
        Next

    End Sub
End Class
