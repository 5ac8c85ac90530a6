' Describes a rectangular opening in a plate or wall element, checks whether it may be placed
' there, and keeps lists of openings and anchors that pass change notifications upward. A cOpening
' holds its offset and size, a parent element and a type, and saves to and loads from a small XML
' fragment. Validate tests the opening against the parent's outline, the parent's other openings,
' and the parent's point and line loads, stopping at the first failure. cOpeningsList keeps each
' opening's Num equal to its 1-based position, tracks a selected index, and re-raises every
' opening's ValueChanged as its own.
Imports meldeFen
Imports SellaVia.StringSplitter

Public Class cOpening

    ''' <summary>
    ''' These fields are Friend so that cOpeningsList can renumber an opening by writing _Num
    ''' directly.
    ''' </summary>
    Friend _Num As Integer = 1
    Friend _Laenge As Single = 0
    Friend _Breite As Single = 0
    Friend _dX As Single = 0
    Friend _dY As Single = 0

    Private _ParentElement As cGeometrie_PlatteStandard
    Private _ParentElements As New List(Of cGeometrie_PlatteStandard)
    Private _OpeningType As enOpeningType = enOpeningType.layer
    Private _IsValid As Boolean = False

    ''' <summary>
    ''' The type is only stored and serialized here; Validate decides whether to check loads from
    ''' the parent's runtime type, not from this value.
    ''' </summary>
    Public Enum enOpeningType
        wall = 0
        layer = 1
    End Enum

    Public Property Num As Integer
        Get
            Return _Num
        End Get
        Set(value As Integer)
            _Num = value
        End Set
    End Property

    Public Property Laenge As Single
        Get
            Return _Laenge
        End Get
        Set(value As Single)
            Dim rect As New RectangleF(_dX, _dY, value, _Breite)
            prop.SetProperty(_Laenge, value)
        End Set
    End Property

    Public Property Breite As Single
        Get
            Return _Breite
        End Get
        Set(value As Single)
            Dim rect As New RectangleF(_dX, _dY, _Laenge, value)
            prop.SetProperty(_Breite, value)
        End Set
    End Property

    ''' <summary>
    ''' A negative value is dropped without any change or event, while zero is accepted.
    ''' </summary>
    Public Property dX As Single
        Get
            Return _dX
        End Get
        Set(value As Single)
            If value < 0 Then
                Exit Property
            End If
            Dim rect As New RectangleF(value, _dY, _Laenge, _Breite)
            ' The change goes through prop.SetProperty rather than a plain assignment, so
            ' cProperty's ValueChanged can reach this class's ValueChanged through
            ' Property_ValueChanged once the handlers are attached.
            prop.SetProperty(_dX, value)
        End Set
    End Property

    Public Property dY As Single
        Get
            Return _dY
        End Get
        Set(value As Single)
            If value < 0 Then
                Exit Property
            End If
            Dim rect As New RectangleF(_dX, value, _Laenge, _Breite)
            prop.SetProperty(_dY, value)
        End Set
    End Property

    Public Property ParentElement As cGeometrie_PlatteStandard
        Get
            Return _ParentElement
        End Get
        Set(value As cGeometrie_PlatteStandard)
            _ParentElement = value
        End Set
    End Property

    Public Property ParentElements As List(Of cGeometrie_PlatteStandard)
        Get
            Return _ParentElements
        End Get
        Set(value As List(Of cGeometrie_PlatteStandard))
            _ParentElements = value
        End Set
    End Property

    Public Property OpeningType As enOpeningType
        Get
            Return _OpeningType
        End Get
        Set(value As enOpeningType)
            _OpeningType = value
        End Set
    End Property

    Public Property IsValid As Boolean
        Get
            Return _IsValid
        End Get
        Set(value As Boolean)
            _IsValid = value
        End Set
    End Property

    ''' <summary>
    ''' Builds the rectangle from the current properties, with Laenge along x and Breite along y;
    ''' for example dX 1, dY 2, Laenge 3 and Breite 0.5 give a rectangle at (1, 2) that is 3 wide
    ''' and 0.5 high.
    ''' </summary>
    Public Overloads Function Validate() As Boolean
        Dim rect As New RectangleF(dX, dY, Laenge, Breite)
        Return Validate(rect)
    End Function

    ''' <summary>
    ''' The checks run from cheapest to most specific and return False on the first one that fails,
    ''' so later checks can assume the earlier ones passed. An opening without a parent element is
    ''' never valid.
    ''' </summary>
    Public Overloads Function Validate(rectOpening As RectangleF) As Boolean
        If ParentElement Is Nothing Then
            Return False
        End If
        Dim binStandardInside As Boolean = False
        Dim binNoOverlapping As Boolean = False
        Dim binLoadsStandardNo As Boolean = False
        Dim binLoadsLinearNoWall As Boolean = False
        Dim binLoadsLinear As Boolean = False
        ' standard-validation (boolean and)
        binStandardInside = meldeFen.cGeometrie2D.IsRectangleFittingInRectangle(rectOpening, New RectangleF(0, 0, ParentElement.BauteilLaenge, ParentElement.BauteilBreite))
        If Not binStandardInside Then ' keine weitere validierung
            Return False
        End If
        ' The parent's own opening list is passed in, so IsNotOverlapping has to skip this
        ' instance, or an opening that is already placed would collide with itself.
        binNoOverlapping = IsNotOverlapping(rectOpening, ParentElement.Aussparungen)
        If Not binNoOverlapping Then ' keine weitere validierung 
            Return False
        End If
        ' loadsNo-validation (boolean and)
        ' punktlasten nur bei element und nicht bei wall 
        If TypeOf (_ParentElement) Is cWall Then
            Return True
        End If
        For Each pkt As cPointLoad In _ParentElement.Punktlasten
            binLoadsStandardNo = cGeometrie2D.IsPointFittingInRectangle(New PointF(pkt.dX, pkt.dY), rectOpening, True)
            If binLoadsStandardNo Then
                ' keine weitere validierung 
                Return False
            End If
        Next
        ' loadsLinear-validation (boolean or)
        binLoadsLinearNoWall = False
        binLoadsLinear = False
        For Each line As cLinearLoad In _ParentElement.Linienlasten
            ' vorpruefung: start-oder end-punkt liegt innerhalb opening, dann definitiv false
            binLoadsLinearNoWall = cGeometrie2D.IsPointFittingInRectangle(New PointF(line.StartPt_dX, line.StartPt_dY), rectOpening, True)
            If binLoadsLinearNoWall Then
                ' keine weitere validierung 
                Return False
            End If
            binLoadsLinearNoWall = cGeometrie2D.IsPointFittingInRectangle(New PointF(line.EndPt_dX, line.EndPt_dY), rectOpening, True)
            If binLoadsLinearNoWall Then
                ' keine weitere validierung 
                Return False
            End If
            ' start- und end-punkt liegen ausserhalb opening, jetzt kreuzungspruefung
            binLoadsLinear = cGeometrie2D.IsLineCrossingRectangle(New PointF(line.StartPt_dX, line.StartPt_dY), New PointF(line.EndPt_dX, line.EndPt_dY), rectOpening)
            If binLoadsLinear Then
                ' keine weitere validierung 
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' This variant does not test line-load endpoints and only runs the crossing test. It also
    ''' records the point-load and line-load results and combines them at the end instead of
    ''' returning inside the loops.
    ''' </summary>
    Public Overloads Function Validate_bcp(rectOpening As RectangleF) As Boolean
        If ParentElement Is Nothing Then
            ' Exit Function without a value returns the Boolean default, False, the same result as
            ' Validate gives for a missing parent.
            Exit Function
        End If
        Dim binStandardInside As Boolean = False
        Dim binNoOverlapping As Boolean = False
        Dim binLoadsStandardNo As Boolean = False
        Dim binLoadsLinearNoWall As Boolean = False
        Dim binLoadsLinear As Boolean = False
        ' standard-validation (boolean and)
        binStandardInside = meldeFen.cGeometrie2D.IsRectangleFittingInRectangle(rectOpening, New RectangleF(0, 0, ParentElement.BauteilLaenge, ParentElement.BauteilBreite))
        If Not binStandardInside Then ' keine weitere validierung
            Return False
        End If
        binNoOverlapping = IsNotOverlapping(rectOpening, ParentElement.Aussparungen)
        If Not binNoOverlapping Then ' keine weitere validierung 
            Return False
        End If
        ' loadsNo-validation (boolean and)
        ' punktlasten nur bei element und nicht bei wall 
        If TypeOf (_ParentElement) Is cWall Then
            Return True
        End If
        For Each pkt As cPointLoad In _ParentElement.Punktlasten
            binLoadsStandardNo = cGeometrie2D.IsPointFittingInRectangle(New PointF(pkt.dX, pkt.dY), rectOpening, True)
            ' Leaving the loop keeps binLoadsStandardNo True so that the final test at the end of
            ' the function rejects the opening.
            If binLoadsStandardNo Then
                ' keine weitere validierung 
                Exit For
            End If
        Next
        ' loadsLinear-validation (boolean or)
        For Each line As cLinearLoad In _ParentElement.Linienlasten
            binLoadsLinear = cGeometrie2D.IsLineCrossingRectangle(New PointF(line.StartPt_dX, line.StartPt_dY), New PointF(line.EndPt_dX, line.EndPt_dY), rectOpening)
            If binLoadsLinear Then
                ' keine weitere validierung 
                Exit For
            End If
        Next
        If Not binLoadsStandardNo AndAlso Not binLoadsLinear Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' testet, ob there is no overlapping of the opening with the neighbour-openings
    ''' </summary>
    Public Function IsNotOverlapping(rectOpening As RectangleF, liOpenings As cOpeningsList) As Boolean
        Dim container As System.Drawing.RectangleF
        For Each opng As cOpening In liOpenings
            ' The comparison is by reference, so a different cOpening with identical values is
            ' still tested.
            If opng Is Me Then
                Continue For
            End If
            container = New RectangleF(opng.dX, opng.dY, opng.Laenge, opng.Breite)
            If Not (meldeFen.cGeometrie2D.AreRectanglesNotOverlapping(rectOpening, container) Or meldeFen.cGeometrie2D.AreRectanglesNotOverlapping(container, rectOpening)) Then
                Return False
            End If
        Next
        Return True
    End Function

#Region "xml"

    ''' <summary>
    ''' The handler is removed first and added again at the end. If the handler were added on every
    ''' load, it would be attached twice and each change would raise ValueChanged twice.
    ''' </summary>
    Public Sub LoadXML(node As Xml.XmlNode)
        RemoveEventHandlers()
        _Num = cXMLWorks.GetValue(node, 1)
        ' The XML element "Breite" feeds _Laenge and "Hoehe" feeds _Breite, matching what GetXML
        ' writes. Commas are turned into dots before an invariant parse, so a value stored as
        ' "2,5" reads as 2.5.
        _Laenge = Single.Parse((cXMLWorks.GetValue(node.SelectSingleNode("Breite"), 0).ToString.Replace(",", ".")), Globalization.CultureInfo.InvariantCulture)
        _Breite = Single.Parse((cXMLWorks.GetValue(node.SelectSingleNode("Hoehe"), 0).ToString.Replace(",", ".")), Globalization.CultureInfo.InvariantCulture)
        _dX = Single.Parse((cXMLWorks.GetValue(node.SelectSingleNode("dX"), 0).ToString.Replace(",", ".")), Globalization.CultureInfo.InvariantCulture)
        _dY = Single.Parse((cXMLWorks.GetValue(node.SelectSingleNode("dY"), 0).ToString.Replace(",", ".")), Globalization.CultureInfo.InvariantCulture)
        ' Enum.Parse expects the name that GetXML writes, "wall" or "layer", and throws if it gets
        ' any other name.
        _OpeningType = [Enum].Parse(GetType(enOpeningType), cXMLWorks.GetValue(node.SelectSingleNode("OpeningType"), enOpeningType.layer))
        AddEventHandlers()
    End Sub

    ''' <summary>
    ''' Builds the fragment by string concatenation, using invariant culture for the Single values
    ''' so that LoadXML can parse them back. The Laenge/Breite swap into the Breite/Hoehe elements
    ''' mirrors LoadXML.
    ''' </summary>
    Public Function GetXML() As String
        Dim str As String = ""
        str &= "<Opening num='" & Num.ToString & "'>"

        ' laenge/breite
        str &= "<Breite value='" & Laenge.ToString(Globalization.CultureInfo.InvariantCulture) & "'/>"
        str &= "<Hoehe value='" & Breite.ToString(Globalization.CultureInfo.InvariantCulture) & "'/>"

        ' dX
        str &= "<dX value='" & dX.ToString(Globalization.CultureInfo.InvariantCulture) & "'/>"
        ' dY
        str &= "<dY value='" & dY.ToString(Globalization.CultureInfo.InvariantCulture) & "'/>"
        ' openingType
        str &= "<OpeningType value='" & OpeningType.ToString & "'/>"

        str &= "</Opening>"

        Return str
    End Function

#End Region

    Public Event ValueChanged(sender As Object)

    ''' <summary>
    ''' The shared cProperty instance through which the size and offset setters report their
    ''' changes.
    ''' </summary>
    Protected WithEvents prop As New cProperty

    Protected Sub Property_ValueChanged(sender As Object)
        RaiseEvent ValueChanged(sender)
    End Sub

    Private Sub AddEventHandlers()
        AddHandler prop.ValueChanged, AddressOf Property_ValueChanged
    End Sub

    Private Sub RemoveEventHandlers()
        RemoveHandler prop.ValueChanged, AddressOf Property_ValueChanged
    End Sub

    ''' <summary>
    ''' Values that are not positive are clamped instead of rejected. For example, New(0, -2, 1.5,
    ''' -1, 3, …) gives Num 1, Laenge 0, Breite 1.5, dX 0 and dY 3.
    ''' </summary>
    Public Sub New(num As Integer, laenge As Single, breite As Single, dx As Single, dy As Single, type As enOpeningType, myParentElement As cGeometrie_PlatteStandard)
        If num > 0 Then
            _Num = num
        Else
            _Num = 1
        End If
        If laenge > 0 Then
            _Laenge = laenge
        Else
            _Laenge = 0
        End If
        If breite > 0 Then
            _Breite = breite
        Else
            _Breite = 0
        End If
        If dx > 0 Then
            _dX = dx
        Else
            _dX = 0
        End If
        If dy > 0 Then
            _dY = dy
        Else
            _dY = 0
        End If
        _OpeningType = type
        _ParentElement = myParentElement
        AddEventHandlers()
    End Sub

    ''' <summary>
    ''' This constructor only sets the parent, so every other field keeps its declared default, such
    ''' as Num 1, zero size and offset, and type layer.
    ''' </summary>
    Public Sub New(myParentElement As cGeometrie_PlatteStandard)
        _ParentElement = myParentElement
    End Sub

End Class

''' <summary>
''' Events coming from openings pass the opening as sender, while changes to the list itself pass
''' the list.
''' </summary>
Public Class cOpeningsList
    Inherits List(Of cOpening)

    Public Event ValueChanged(sender As Object)

    Private _SelectedIndex As Integer = 0
    ''' <summary>
    ''' The setter does not check the value against Count, so callers must keep the index in range
    ''' themselves.
    ''' </summary>
    Public Property SelectedIndex As Integer
        Get
            Return _SelectedIndex
        End Get
        Set(value As Integer)
            If value <> _SelectedIndex Then
                _SelectedIndex = value
            End If
        End Set
    End Property

    Public Sub AddOpening(obj As cOpening)
        Add(obj)
        ' Numbering is taken from Count after the add, so the third opening added to a list
        ' receives Num 3.
        obj._Num = Count
        AddHandler obj.ValueChanged, AddressOf cOpening_ValueChanged
        RaiseEvent ValueChanged(Me)
    End Sub

    Public Sub InsertOpening(index As Integer, obj As cOpening)
        Insert(index, obj)
        AddHandler obj.ValueChanged, AddressOf cOpening_ValueChanged
        ' Every item after the insertion point shifts, so the whole list is renumbered. Inserting
        ' at index 0 into a list of two gives Nums 1, 2 and 3, with the new item as 1. The
        ' inserted item also becomes the selection.
        For i As Integer = 0 To Count - 1
            Me(i).Num = i + 1
        Next
        _SelectedIndex = index
        RaiseEvent ValueChanged(Me)
    End Sub

    Public Sub RemoveOpeningAt(index As Integer)
        Dim removed As cOpening = Me(index)
        ' The handler is removed before the item leaves the list, so that an opening held
        ' elsewhere no longer raises this list's event.
        RemoveHandler removed.ValueChanged, AddressOf cOpening_ValueChanged
        RemoveAt(index)
        For i As Integer = 0 To Count - 1
            Me(i).Num = i + 1
        Next
        ' The selection shifts down when an earlier item is removed, and moves to the new last item
        ' when the removed item was the last one. For example, removing
        ' index 2 of 3 selects index 1, and emptying the list leaves 0.
        If index < _SelectedIndex Then
            _SelectedIndex -= 1
        ElseIf index = Count Then
            _SelectedIndex = Count - 1
            If _SelectedIndex < 0 Then
                _SelectedIndex = 0
            End If
        End If
        RaiseEvent ValueChanged(Me)
    End Sub

    Private Sub cOpening_ValueChanged(sender As Object)
        RaiseEvent ValueChanged(sender)
    End Sub

End Class

Public Class cAnchorsList
    Inherits List(Of cAnchor)

    Public Event ValueChanged(sender As Object)

    Private _SelectedIndex As Integer = 0
    Public Property SelectedIndex As Integer
        Get
            Return _SelectedIndex
        End Get
        Set(value As Integer)
            _SelectedIndex = value
        End Set
    End Property

    ''' <summary>
    ''' cAnchor.ValueChanged is referenced through the type name, so it is a Shared event. Any
    ''' anchor's change is then forwarded by every cAnchorsList that has been constructed, whether
    ''' or not the anchor belongs to that list.
    ''' </summary>
    Public Sub New()
        AddHandler cAnchor.ValueChanged, AddressOf cAnchor_ValueChanged
    End Sub

    Private Sub cAnchor_ValueChanged(sender As Object)
        RaiseEvent ValueChanged(sender)
    End Sub

End Class
