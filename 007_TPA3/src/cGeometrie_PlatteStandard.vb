' Holds a slab's plan length and width, thickness, origin offset and three item lists (openings,
' point loads and line loads), and serializes, copies and compares that data. The length and width
' setters clamp negative input to zero and drop any change that IsValid refuses for the items
' currently on the slab. Property writes go through prop, and prop's ValueChanged is passed on as
' this class's ValueChanged while the handlers are attached; the constructor attaches them.
' LoadXML and CloneTo detach the handlers while they write fields directly, then reattach them.
' GetXML and LoadXML use the same element names, so LoadXML can read what GetXML writes.
Imports meldeFen
Imports meldeFen.cGeometrie2D

Public Class cGeometrie_PlatteStandard
    Implements IGeometryBasics

#Region "Declarations"
    ''' <summary>
    ''' cRippenGeometrie.Achse reads a PlattenTyp from its parent: Pi and Kasettendecke limit the
    ''' axis spacing, Kasettendecke also recomputes the axis count, and other values impose neither.
    ''' </summary>
    Public Enum enPlattenTyp
        Standard
        ' Einachsig tragende Platte
        Pi
        Kasettendecke
    End Enum
    Public Delegate Sub ValueChangedEventHandler(sender As Object)


#End Region

#Region "Properties"

    Protected _PlattenTyp As enPlattenTyp = enPlattenTyp.Standard
    ''' <summary>
    ''' These field defaults apply to new objects only; LoadXML uses its own fallbacks of 100, 100,
    ''' 20, 0 and 0 for missing elements.
    ''' </summary>
    Friend _BauteilLaenge As Single = 500
    Friend _BauteilBreite As Single = 250
    Friend _BauteilDicke As Single = 20
    Friend _NullOffset_X As Single = 0
    Friend _NullOffset_Y As Single = 0

    Friend WithEvents _liAussparungen As cOpeningsList = New cOpeningsList
    Private WithEvents _liPunktlasten As cPointLoadList = New cPointLoadList
    Private WithEvents _liLinienLasten As cLinearLoadList = New cLinearLoadList

#End Region

#Region "PublicFunctions"

    Public Property PlattenTyp() As enPlattenTyp
        Get
            Return _PlattenTyp
        End Get
        Set(value As enPlattenTyp)
            _PlattenTyp = value
        End Set
    End Property


    Public Overridable Property BauteilLaenge() As Single Implements IGeometryBasics.BauteilLaenge
        Get
            Return _BauteilLaenge
        End Get
        Set(ByVal value As Single)
            ' Negative input becomes 0 before the fit check, so a request of -5 is tested and
            ' stored as 0.
            If value < 0 Then value = 0
            ' Candidate outline anchored at the origin with the new length and the current width;
            ' if IsValid rejects it, the assignment is dropped without notice and the old length
            ' stays.
            Dim rect As New RectangleF(0, 0, value, _BauteilBreite)
            If IsValid(rect) Then prop.SetProperty(_BauteilLaenge, value)
        End Set
    End Property

    Public Overridable Property BauteilBreite() As Single Implements IGeometryBasics.BauteilBreite
        Get
            Return _BauteilBreite
        End Get
        Set(ByVal value As Single)
            If value < 0 Then value = 0
            ' Same check as for the length, using the current length and the new width.
            Dim rect As New RectangleF(0, 0, _BauteilLaenge, value)
            If IsValid(rect) Then prop.SetProperty(_BauteilBreite, value)
        End Set
    End Property

    Public Overridable Property BauteilDicke() As Single Implements IGeometryBasics.BauteilDicke
        Get
            Return _BauteilDicke
        End Get
        Set(ByVal value As Single)
            If value < 0 Then value = 0
            ' Thickness has no extent in plan, so it is only clamped and never checked against the
            ' items.
            prop.SetProperty(_BauteilDicke, value)
        End Set
    End Property

    Public Property NullOffset_X() As Single
        Get
            Return _NullOffset_X
        End Get
        Set(ByVal value As Single)
            ' Offsets accept any sign and are not checked against the outline or the items.
            prop.SetProperty(_NullOffset_X, value)
        End Set
    End Property

    Public Property NullOffset_Y() As Single
        Get
            Return _NullOffset_Y
        End Get
        Set(ByVal value As Single)
            prop.SetProperty(_NullOffset_Y, value)
        End Set
    End Property

    Public Property Aussparungen() As cOpeningsList Implements IGeometryBasics.Aussparungen
        Get
            Return _liAussparungen
        End Get
        Set(ByVal value As cOpeningsList)
            ' Only this list setter goes through prop; the Punktlasten and Linienlasten setters
            ' store the new list directly, so replacing those raises no ValueChanged.
            prop.SetProperty(_liAussparungen, value)
        End Set
    End Property

    Public Property Punktlasten() As cPointLoadList
        Get
            Return _liPunktlasten
        End Get
        Set(ByVal value As cPointLoadList)
            _liPunktlasten = value
        End Set
    End Property

    Public Property Linienlasten() As cLinearLoadList
        Get
            Return _liLinienLasten
        End Get
        Set(ByVal value As cLinearLoadList)
            _liLinienLasten = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Dimension and offset setters write through this object, and its ValueChanged reaches
    ''' subscribers of this class only while AddEventHandlers is in effect.
    ''' </summary>
    Protected WithEvents prop As cProperty = New cProperty
    Protected Sub Property_ValueChanged(ByVal sender As Object)
        RaiseEvent ValueChanged(sender)
    End Sub

    Public Event ValueChanged As ValueChangedEventHandler
    ''' <summary>
    ''' Each call adds another subscription to prop, so calls must stay paired with
    ''' RemoveEventHandlers or subscribers are notified more than once per change.
    ''' </summary>
    Public Sub AddEventHandlers()
        AddHandler prop.ValueChanged, AddressOf Property_ValueChanged
    End Sub

    Public Sub RemoveEventHandlers()
        RemoveHandler prop.ValueChanged, AddressOf Property_ValueChanged
    End Sub

    Protected Sub FireValueChanged(sender As Object)
        RaiseEvent ValueChanged(sender)
    End Sub

    Private Sub List_ValueChanged(ByVal sender As Object)
        RaiseEvent ValueChanged(sender)
    End Sub

    ''' <summary>
    ''' Tests each opening rectangle (dX, dY, Laenge, Breite), then each point load position, then
    ''' both ends of each line load against rectElement, and stops a loop at the first item that
    ''' does not fit. A list that is Nothing or empty counts as fitting, so a slab without items
    ''' accepts any non-negative size.
    ''' </summary>
    Protected Function IsValid(ByVal rectElement As RectangleF) As Boolean

        Dim myOk As Boolean = True

        Dim ElementChecker As Boolean = True

        Dim pointChecker As Boolean = True
        Dim lineChecker As Boolean = True
        If Me.Aussparungen IsNot Nothing Then
            For Each op In Me.Aussparungen
                ElementChecker = IsRectangleFittingInRectangle(New RectangleF(op.dX, op.dY, op.Laenge, op.Breite), rectElement)

                If ElementChecker = False Then
                    myOk = False
                    Exit For
                End If

            Next

        End If
        ' Loads are examined only when the last opening tested fitted; after an opening fails,
        ' myOk is already False and the load checks are skipped.
        If ElementChecker Then
            If Me.Punktlasten IsNot Nothing Then
                For Each pl In Me.Punktlasten
                    pointChecker = IsPointFittingInRectangle(New PointF(pl.dX, pl.dY), rectElement, True)
                    If pointChecker = False Then
                        myOk = False
                        Exit For
                    End If

                Next

            End If

            If Me.Linienlasten IsNot Nothing Then
                For Each ll In Me.Linienlasten
                    lineChecker = IsPointFittingInRectangle(New PointF(ll.StartPt_dX, ll.StartPt_dY), rectElement, True)
                    If lineChecker = False Then
                        myOk = False
                        Exit For
                    End If
                    lineChecker = IsPointFittingInRectangle(New PointF(ll.EndPt_dX, ll.EndPt_dY), rectElement, True)
                    If lineChecker = False Then
                        myOk = False
                        Exit For
                    End If
                Next

            End If
        End If

        Return myOk

    End Function

    Public Sub New()
        AddEventHandlers()
    End Sub

    ''' <summary>
    ''' Numbers are written in invariant culture, so they carry a point as decimal separator, which
    ''' LoadXML parses back. PlattenTyp is not written. Each list's children come from the items'
    ''' own GetXML, in list order.
    ''' </summary>
    Public Overridable Function GetXML() As String
        Dim tmpXML As String = ""
        tmpXML &= "<Geometry_PlatteStandard>"
        tmpXML &= "<BauteilLaenge value='" & Me.BauteilLaenge.ToString(Globalization.CultureInfo.InvariantCulture) & "'/>"
        tmpXML &= "<BauteilBreite value='" & Me.BauteilBreite.ToString(Globalization.CultureInfo.InvariantCulture) & "'/>"
        tmpXML &= "<BauteilDicke value='" & Me.BauteilDicke.ToString(Globalization.CultureInfo.InvariantCulture) & "'/>"
        tmpXML &= "<NullOffset_X value='" & Me.NullOffset_X.ToString(Globalization.CultureInfo.InvariantCulture) & "'/>"
        tmpXML &= "<NullOffset_Y value='" & Me.NullOffset_Y.ToString(Globalization.CultureInfo.InvariantCulture) & "'/>"

        tmpXML &= "<Opennings>"
        For Each op In Me.Aussparungen
            tmpXML &= op.GetXML()
        Next
        tmpXML &= "</Opennings>"

        tmpXML &= "<PointLoads>"
        For Each pl In Me.Punktlasten
            tmpXML &= pl.GetXML()
        Next
        tmpXML &= "</PointLoads>"

        tmpXML &= "<LinearLoads>"
        For Each ll In Me.Linienlasten
            tmpXML &= ll.GetXML()
        Next
        tmpXML &= "</LinearLoads>"

        tmpXML &= "</Geometry_PlatteStandard>"
        Return tmpXML
    End Function

    ''' <summary>
    ''' Fields are assigned directly, so the clamping and IsValid of the setters are bypassed and
    ''' stored values are taken as read. Commas are replaced by points before parsing, so values
    ''' written with a comma as decimal separator also load. The Opennings, PointLoads and
    ''' LinearLoads elements are looked up and their ChildNodes iterated without a check for
    ''' absence, so all three must be present.
    ''' </summary>
    Public Overridable Sub LoadXML(ByVal node As Xml.XmlNode)
        'Prevent cProperty-Events from firering
        RemoveEventHandlers()
        _BauteilLaenge = Single.Parse(cXMLWorks.GetValue(node.SelectSingleNode("BauteilLaenge"), 100).ToString().Replace(",", "."), Globalization.CultureInfo.InvariantCulture)
        _BauteilBreite = Single.Parse(cXMLWorks.GetValue(node.SelectSingleNode("BauteilBreite"), 100).ToString().Replace(",", "."), Globalization.CultureInfo.InvariantCulture)
        _BauteilDicke = Single.Parse(cXMLWorks.GetValue(node.SelectSingleNode("BauteilDicke"), 20).ToString().Replace(",", "."), Globalization.CultureInfo.InvariantCulture)
        _NullOffset_X = Single.Parse(cXMLWorks.GetValue(node.SelectSingleNode("NullOffset_X"), 0).ToString().Replace(",", "."), Globalization.CultureInfo.InvariantCulture)
        _NullOffset_Y = Single.Parse(cXMLWorks.GetValue(node.SelectSingleNode("NullOffset_Y"), 0).ToString().Replace(",", "."), Globalization.CultureInfo.InvariantCulture)

        ' Each list is cleared before filling, so a load replaces its contents rather than
        ' appending; each new item gets Me as its parent.
        Me.Aussparungen.Clear()
        For Each subnode As Xml.XmlNode In node.SelectSingleNode("Opennings").ChildNodes
            Dim op As New cOpening(Me)
            op.LoadXML(subnode)
            Me.Aussparungen.Add(op)
        Next

        Me.Punktlasten.Clear()
        For Each subnode As Xml.XmlNode In node.SelectSingleNode("PointLoads").ChildNodes
            Dim pl As New cPointLoad(Me)
            pl.LoadXML(subnode)
            Me.Punktlasten.Add(pl)
        Next

        Me.Linienlasten.Clear()
        For Each subnode As Xml.XmlNode In node.SelectSingleNode("LinearLoads").ChildNodes
            Dim ll As New cLinearLoad(Me)
            ll.LoadXML(subnode)
            Me.Linienlasten.Add(ll)
        Next
        AddEventHandlers()
    End Sub


    Public Function Clone() As cGeometrie_PlatteStandard
        Dim obj As New cGeometrie_PlatteStandard
        Me.CloneTo(obj)
        Return obj
    End Function

    ''' <summary>
    ''' Builds new item objects from each source item's values, with CloneObj as their parent, so
    ''' the clone holds none of this object's item instances. Target fields are written directly and
    ''' skip the setters' checks. After each list is filled, its SelectedIndex is set to 0.
    ''' PlattenTyp is not copied.
    ''' </summary>
    Public Sub CloneTo(ByRef CloneObj As cGeometrie_PlatteStandard)
        RemoveEventHandlers()
        With CloneObj
            ._BauteilLaenge = Me.BauteilLaenge
            ._BauteilBreite = Me.BauteilBreite
            ._BauteilDicke = Me.BauteilDicke
            ._NullOffset_X = Me._NullOffset_X
            ._NullOffset_Y = Me._NullOffset_Y

            .Aussparungen.Clear()
            For i As Integer = 0 To Me.Aussparungen.Count - 1
                .Aussparungen.Add(New cOpening(Me.Aussparungen(i).Num, Me.Aussparungen(i).Laenge, Me.Aussparungen(i).Breite, Me.Aussparungen(i).dX, Me.Aussparungen(i).dY, Me.Aussparungen(i).OpeningType, CloneObj))
            Next
            .Aussparungen.SelectedIndex = 0

            .Punktlasten.Clear()
            For i As Integer = 0 To Me.Punktlasten.Count - 1
                .Punktlasten.Add(New cPointLoad(Me.Punktlasten(i).Num, Me.Punktlasten(i).Belastung, Me.Punktlasten(i).dX, Me.Punktlasten(i).dY, Me.Punktlasten(i).SchichtNummer, CloneObj))
            Next
            .Punktlasten.SelectedIndex = 0

            .Linienlasten.Clear()
            For i As Integer = 0 To Me.Linienlasten.Count - 1
                Dim myStartPt As New System.Drawing.PointF(Me.Linienlasten(i).StartPt_dX, Me.Linienlasten(i).StartPt_dY)
                Dim myEndPt As New System.Drawing.PointF(Me.Linienlasten(i).EndPt_dX, Me.Linienlasten(i).EndPt_dY)
                .Linienlasten.Add(New cLinearLoad(Me.Linienlasten(i).Num, Me.Linienlasten(i).Belastung, myStartPt, myEndPt, CloneObj))
            Next
            .Linienlasten.SelectedIndex = 0
        End With
        AddEventHandlers()
    End Sub

    ''' <summary>
    ''' Compares dimensions, offsets and list contents pairwise by index, using exact Single
    ''' equality. Item Num values and PlattenTyp are not compared. Order matters: two slabs holding
    ''' the same two openings in swapped order compare unequal.
    ''' </summary>
    Public Function DataEquals(ByVal data As cGeometrie_PlatteStandard) As Boolean
        If data Is Nothing Then Return False

        If Me.BauteilLaenge <> data.BauteilLaenge Then Return False
        If Me.BauteilBreite <> data.BauteilBreite Then Return False
        If Me.BauteilDicke <> data.BauteilDicke Then Return False
        If Me.NullOffset_X <> data.NullOffset_X Then Return False
        If Me.NullOffset_Y <> data.NullOffset_Y Then Return False

        If Me.Aussparungen.Count <> data.Aussparungen.Count Then Return False
        For i As Integer = 0 To Me.Aussparungen.Count - 1
            If Me.Aussparungen(i).Laenge <> data.Aussparungen(i).Laenge Then Return False
            If Me.Aussparungen(i).Breite <> data.Aussparungen(i).Breite Then Return False
            If Me.Aussparungen(i).dX <> data.Aussparungen(i).dX Then Return False
            If Me.Aussparungen(i).dY <> data.Aussparungen(i).dY Then Return False
            If Me.Aussparungen(i).OpeningType <> data.Aussparungen(i).OpeningType Then Return False
        Next

        If Me.Punktlasten.Count <> data.Punktlasten.Count Then Return False
        For i As Integer = 0 To Me.Punktlasten.Count - 1
            If Me.Punktlasten(i).Belastung <> data.Punktlasten(i).Belastung Then Return False
            If Me.Punktlasten(i).dX <> data.Punktlasten(i).dX Then Return False
            If Me.Punktlasten(i).dY <> data.Punktlasten(i).dY Then Return False
            If Me.Punktlasten(i).SchichtNummer <> data.Punktlasten(i).SchichtNummer Then Return False
        Next

        If Me.Linienlasten.Count <> data.Linienlasten.Count Then Return False
        For i As Integer = 0 To Me.Linienlasten.Count - 1
            If Me.Linienlasten(i).Belastung <> data.Linienlasten(i).Belastung Then Return False
            If Me.Linienlasten(i).StartPt_dX <> data.Linienlasten(i).StartPt_dX Then Return False
            If Me.Linienlasten(i).StartPt_dY <> data.Linienlasten(i).StartPt_dY Then Return False
            If Me.Linienlasten(i).EndPt_dX <> data.Linienlasten(i).EndPt_dX Then Return False
            If Me.Linienlasten(i).EndPt_dY <> data.Linienlasten(i).EndPt_dY Then Return False
        Next

        Return True
    End Function
End Class
