' Keeps one anchor position (dX, dY, dZ, the edge distance Randabstand and a validity flag)
' consistent with its component's geometry and with the other anchors of the same component. The
' coordinate setters do most of the work. They branch on the parent's ElementTyp,
' AnkerAnordnungsModus and AnkerSymetrie, snap or clamp the input, and test candidate points with
' ValidateCoordQuarter and ValidateFitting. Then they either store the value alone or rewrite the
' sibling entries of InputData.AnkerLage so the group stays symmetric about Results.Schwerpunkt.
' IsValid recomputes the stored flag after accepted changes, FindNearestCrossing and
' JumpToNearestAxe snap points to the axis grid of Platte_Kassettendecke, and the coordinate
' setters, both validators and the snapping methods read everything through ParentPosition, so it
' must be assigned before they run.
Imports meldeFen.cGeometrie2D
Imports meldeFen 'um die XML Tools zu nutzen
Imports System.Xml



''' <summary>
''' Each instance is one entry of ParentPosition.InputData.AnkerLage; siblings are reached by index
''' through that list, and its SelectedIndex marks the anchor being edited. For Platte and
''' SchachtKasten types with four anchors the indices follow ValidateCoordQuarter: 0 has smaller X
''' and Y than Schwerpunkt, 1 larger X and smaller Y, 2 smaller X and larger Y, 3 both larger. For
''' the Wand, Balken, Stuetze and Rohr types with four anchors they are ordered along X: 0 and 1
''' left of Schwerpunkt, 2 and 3 right of it.
''' </summary>
Public Class cAnchor

    '------------------------------------------------------------------------------------------------------

    '--> XML Tools:

    Public Sub LoadXML(node As XmlNode)

        ' Both constructors already attach Property_ValueChanged, so detaching first and
        ' re-attaching at the end keeps exactly one subscription. Without the removal every reload
        ' would add one more handler and each change from prop would be forwarded once more.
        RemoveEventHandlers()

        ' Num is read from the node itself, the coordinates from its child elements. Every value
        ' goes straight into its backing field, so none of the setters' parent-dependent rules
        ' run, and an anchor can be loaded before ParentPosition is set.
        Me._Num = CInt(cXMLWorks.GetValue(node, 1))
        'im Dkmal das alte Format wird mit format-tags gespeichert !fehlerhaft!!weil nur punkt aber kein komma im DB System
        _dX = Single.Parse(cXMLWorks.GetValue(node.SelectSingleNode("dX"), 0).ToString().Replace(",", "."), System.Globalization.CultureInfo.InvariantCulture)
        _dY = Single.Parse(cXMLWorks.GetValue(node.SelectSingleNode("dY"), 0).ToString().Replace(",", "."), System.Globalization.CultureInfo.InvariantCulture)
        _dZ = Single.Parse(cXMLWorks.GetValue(node.SelectSingleNode("dZ"), 0).ToString().Replace(",", "."), System.Globalization.CultureInfo.InvariantCulture)
        ' Randabstand is loaded without the non-negative test of its setter. IsValid is not run
        ' during loading, so Valid keeps the stored flag until the next check.
        _Randabstand = Single.Parse(cXMLWorks.GetValue(node.SelectSingleNode("Randabstand"), 15).ToString().Replace(",", "."), System.Globalization.CultureInfo.InvariantCulture)
        ' CBool accepts the True and False text that GetXML writes for this element.
        _Valid = CBool(cXMLWorks.GetValue(node.SelectSingleNode("Valid"), False))

        AddEventHandlers()

    End Sub

    ''' <summary>
    ''' Writes the element names that LoadXML selects, each as a value attribute inside an
    ''' AnchorLocation element that carries num. Numbers use the invariant culture, so the separator
    ''' is always a point: dX = 12.5 becomes &lt;dX value='12.5'/&gt;. Neither ParentPosition nor
    ''' TempLocation is written, so they are not part of the stored state.
    ''' </summary>
    Public Function GetXML() As String

        Dim retval As String = ""

        retval &= "<AnchorLocation num='" & Num.ToString & "'>"

        retval &= "<dX value='" & dX.ToString(System.Globalization.CultureInfo.InvariantCulture) & "'/>"
        retval &= "<dY value='" & dY.ToString(System.Globalization.CultureInfo.InvariantCulture) & "'/>"
        retval &= "<dZ value='" & dZ.ToString(System.Globalization.CultureInfo.InvariantCulture) & "'/>"
        retval &= "<Randabstand value='" & Randabstand.ToString(System.Globalization.CultureInfo.InvariantCulture) & "'/>"
        ' Boolean.ToString gives True or False, the form CBool reads back in LoadXML.
        retval &= "<Valid value='" & Valid.ToString & "'/>"

        retval &= "</AnchorLocation>"
        Return retval

    End Function

    ''' <summary>
    ''' Routes changes reported by this anchor's cProperty helper into the class's ValueChanged
    ''' event. It is called once by each constructor and again at the end of LoadXML.
    ''' </summary>
    Private Sub AddEventHandlers()
        AddHandler prop.ValueChanged, AddressOf Property_ValueChanged
    End Sub

    ''' <summary>
    ''' Counterpart of AddEventHandlers; LoadXML calls it first so the subscription count stays at
    ''' one.
    ''' </summary>
    Private Sub RemoveEventHandlers()
        RemoveHandler prop.ValueChanged, AddressOf Property_ValueChanged
    End Sub

    '------------------------------------------------------------------------------------------------------

    Private _Num As Integer = 1
    ''' <summary>
    ''' The coordinates are Friend so that one anchor's setters can write its siblings' coordinates
    ''' in AnkerLage directly. Going through the siblings' setters would rerun the whole symmetry
    ''' logic for each of them. The direct writes also bypass prop.SetProperty, so siblings report
    ''' nothing, and the editing anchor raises one ValueChanged for the whole group.
    ''' </summary>
    Friend _dX As Single = 0
    Friend _dY As Single = 0
    Friend _dZ As Single = 0
    ''' <summary>
    ''' Minimum distance to edges, openings, neighbours and Schwerpunkt; every check in this class
    ''' shrinks or offsets its test area by it. It starts at 1.0 until a constructor, LoadXML or the
    ''' setter replaces it.
    ''' </summary>
    Private _Randabstand As Single = 1.0F
    ''' <summary>
    ''' Last result of IsValid, or the flag passed to the constructor, loaded from XML or assigned
    ''' through Valid.
    ''' </summary>
    Private _Valid As Boolean = True
    ''' <summary>
    ''' Source of all geometry, of Schwerpunkt and of the sibling list. It is Nothing after the
    ''' parameterless constructor. The coordinate setters, ValidateCoordQuarter, ValidateFitting and
    ''' the snapping methods use it without a test, while IsValid stops early when it is Nothing.
    ''' </summary>
    Private _ParentPosition As cDataElement = Nothing
    ''' <summary>
    ''' Only the SchachtKasten_Rechteckig branches of the dX and dY setters read it. The empty
    ''' PointF (0,0) counts as "no location", and then the input alone drives the snapping.
    ''' Otherwise the other coordinate of TempLocation decides which face the anchor snaps to, or
    ''' whether the input is accepted at all.
    ''' </summary>
    Public TempLocation As PointF = New PointF

    ''' <summary>
    ''' Leaves every field at its default and only subscribes to prop; ParentPosition stays Nothing,
    ''' which LoadXML does not need.
    ''' </summary>
    Public Sub New()

        AddEventHandlers()

    End Sub

    ''' <summary>
    ''' Negative or zero num, dx, dy and dz are stored as 0; dx = -5 gives 0, while dx = 120 stays
    ''' 120. The values go straight into the fields, so none of the snapping or symmetry rules of
    ''' the setters apply and no ValueChanged is raised.
    ''' </summary>
    Public Sub New(num As Integer, dx As Single, dy As Single, dz As Single, randabstand As Single, valid As Boolean, locPosition As cDataElement)
        If num > 0 Then
            Me._Num = num
        Else
            Me._Num = 0
        End If
        If dx > 0 Then
            Me._dX = dx
        Else
            Me._dX = 0
        End If
        If dy > 0 Then
            Me._dY = dy
        Else
            Me._dY = 0
        End If
        If dz > 0 Then
            Me._dZ = dz
        Else
            Me._dZ = 0
        End If
        ' randabstand and valid are stored as passed, without the clamping above. IsValid is not
        ' called, so Valid holds the caller's flag until the next check.
        Me._Randabstand = randabstand
        Me._Valid = valid
        Me._ParentPosition = locPosition
        AddEventHandlers()

    End Sub

    ''' <summary>
    ''' Writes go through prop.SetProperty, so any ValueChanged the helper raises reaches this
    ''' class's listeners via Property_ValueChanged. Num is not compared with the anchor's place in
    ''' AnkerLage.
    ''' </summary>
    Public Property Num As Integer
        Get
            Return Me._Num
        End Get
        Set(value As Integer)
            prop.SetProperty(Me._Num, value)
        End Set
    End Property

    ''' <summary>
    ''' Setting dX rarely stores the input as given. Depending on ElementTyp, on whether
    ''' AnkerAnordnungsModus is manuell, and on AnkerSymetrie, the value is refused, snapped,
    ''' clamped, spread symmetrically onto sibling anchors, or stored alone. A refusal leaves every
    ''' anchor's coordinates unchanged and raises no event; most accepted paths end with IsValid on
    ''' each anchor that was touched.
    ''' </summary>
    Public Property dX As Single
        Get
            Return _dX
        End Get
        Set(ByVal value As Single)
            ' Negative input is dropped silently: dX keeps its old value and nothing is raised.
            ' Zero passes on to the rules below.
            If value < 0 Then
                Exit Property
            End If

            ' The switch on ElementTyp selects the rule set; an element type without a Case here
            ' leaves dX unchanged.
            Select Case _ParentPosition.InputData.ElementTyp

                ' The Platte types share one path: a quarter check in manual mode, grid snapping
                ' for Platte_Kassettendecke, then the symmetry rules about Schwerpunkt.
                Case cInputData.enElementTyp.Platte_Standard, cInputData.enElementTyp.Platte_Pi, cInputData.enElementTyp.Platte_Kassettendecke

                    ' In manual mode the new X is tested together with the current Y by
                    ' ValidateCoordQuarter. With four anchors a point outside the selected
                    ' anchor's quarter, or nearer than Randabstand to Schwerpunkt, ends the
                    ' setter.
                    If _ParentPosition.InputData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.manuell Then
                        'nur prüfen wenn von Hand gezeichnet! (bei manueller Eingabe lassen!)

                        If ValidateCoordQuarter(New PointF(value, Me._dY)) = False Then
                            Exit Property
                        End If
                    End If

                    ' For Platte_Kassettendecke, FindNearestCrossing moves the input to the
                    ' nearest grid crossing, and only the crossing's X is kept; its Y is ignored
                    ' here.
                    If _ParentPosition.InputData.ElementTyp = cInputData.enElementTyp.Platte_Kassettendecke Then

                        Dim Point As PointF = FindNearestCrossing(New PointF(value, Me._dY), _ParentPosition)
                        ' The empty PointF is FindNearestCrossing's signal that the nearest
                        ' crossing failed the quarter check. Exit Select then leaves the
                        ' ElementTyp switch, so nothing is stored.
                        If Point <> New PointF Then
                            value = Point.X
                        Else
                            Exit Select
                        End If

                    End If


                    ' Full symmetry: one input defines a rectangle of four anchors centred on
                    ' Schwerpunkt.
                    If _ParentPosition.InputData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.manuell AndAlso _ParentPosition.InputData.AnkerSymetrie = cInputData.enAnkerSymetrie.Voll Then

                        Dim schw As cPoint3D = Me._ParentPosition.Results.Schwerpunkt
                        Dim nCount As Integer = Me._ParentPosition.InputData.AnkerAnzahl
                        Dim nLageIsSwt As Integer = Me._ParentPosition.InputData.AnkerLage.SelectedIndex

                        ' Only four anchors form the rectangle. With three anchors the value is
                        ' stored alone below, and with any other count nothing is stored.
                        If nCount = 4 Then

                            ' The corners are computed into this scratch list and all four are
                            ' validated before any is written. A single corner outside the
                            ' component therefore leaves every anchor as it was.
                            Dim neueDaten As New List(Of cPoint3D) '1. eine Liste

                            For i As Integer = 0 To nCount - 1 '2. hinzufügen der Empty Elemente
                                neueDaten.Add(New cPoint3D)
                            Next

                            'beim Eintragen nur dX-Wert vom Eingabefeld holen:
                            Dim wdi As Single = Math.Abs(schw.X - value)
                            ' The half-height dti comes from this anchor's current Y for
                            ' Platte_Standard and Kassettendecke. For Platte_Pi it is half of
                            ' RippenGeometrie_Y.Achse(0): a value of 240 puts the rows 120 on either
                            ' side of the Schwerpunkt.
                            Dim dti As Single = 0
                            If _ParentPosition.InputData.ElementTyp = cInputData.enElementTyp.Platte_Standard Then
                                dti = Math.Abs(schw.Y - Me._dY)
                            ElseIf _ParentPosition.InputData.ElementTyp = cInputData.enElementTyp.Platte_Pi Then
                                dti = _ParentPosition.InputData.Geom_PlattePi.RippenGeometrie_Y.Achse(0) / 2
                            ElseIf _ParentPosition.InputData.ElementTyp = cInputData.enElementTyp.Platte_Kassettendecke Then
                                dti = Math.Abs(schw.Y - Me._dY)
                            End If

                            ' A column nearer than Randabstand to Schwerpunkt is refused. With
                            ' Schwerpunkt.X = 300, Randabstand = 15 and input 290, wdi = 10 and
                            ' the setter ends.
                            If wdi < Me._Randabstand Then
                                Exit Property
                            End If
                            ' Corners follow the quarter order 0, 1, 2, 3 around Schwerpunkt.
                            ' Example: Schwerpunkt (300, 200), input 220 and current Y 150 give
                            ' wdi = 80 and dti = 50, so the corners are (220,150), (380,150),
                            ' (220,250) and (380,250), whichever anchor was edited.
                            neueDaten(0).X = schw.X - wdi
                            neueDaten(0).Y = schw.Y - dti

                            neueDaten(1).X = schw.X + wdi
                            neueDaten(1).Y = neueDaten(0).Y

                            neueDaten(2).X = neueDaten(0).X
                            neueDaten(2).Y = schw.Y + dti

                            neueDaten(3).X = neueDaten(1).X
                            neueDaten(3).Y = neueDaten(2).Y

                            ' ValidateFitting tests each corner against the component's outline;
                            ' the first failure stops the loop.
                            Dim allesOK As Boolean = True
                            For i As Integer = 0 To nCount - 1
                                If ValidateFitting(New PointF(neueDaten(i).X, neueDaten(i).Y)) = False Then
                                    allesOK = False
                                    Exit For
                                End If
                            Next

                            ' Each sibling's fields are written directly and then revalidated.
                            ' This anchor's own _dX changes here only if it is one of the
                            ' AnkerLage entries, since the branch never assigns it otherwise.
                            If allesOK Then
                                For i As Integer = 0 To nCount - 1
                                    Me._ParentPosition.InputData.AnkerLage(i)._dX = neueDaten(i).X
                                    Me._ParentPosition.InputData.AnkerLage(i)._dY = neueDaten(i).Y
                                    Me._ParentPosition.InputData.AnkerLage(i).IsValid()
                                Next
                                ' Listeners get one event for the whole group. The argument is the
                                ' current _dX value, not the anchor itself.
                                RaiseEvent ValueChanged(Me._dX)
                                Me.IsValid()
                            End If
                        ElseIf ParentPosition.InputData.AnkerAnzahl = 3 Then

                            ' Three anchors have no mirrored layout, so the input is stored alone
                            ' through prop.
                            prop.SetProperty(Me._dX, value)
                            Me.IsValid()

                        End If  'ende nCount Abfrage bei symetrie manuell

                    ElseIf Me._ParentPosition.InputData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.manuell AndAlso Me._ParentPosition.InputData.AnkerSymetrie = cInputData.enAnkerSymetrie.Richtung_X Then 'ende Vollsymetrie

                        'Symetrie in X-Richtung bei manueller Eingabe:
                        Dim schw As cPoint3D = Me._ParentPosition.Results.Schwerpunkt
                        ' X-direction symmetry: the edited anchor and the anchor sharing its
                        ' column (0 with 2, 1 with 3) get the same X. Each keeps its Y, and the
                        ' other column stays where it is.
                        Dim nCount As Integer = Me._ParentPosition.InputData.AnkerAnzahl
                        Dim nLageIsSwt As Integer = Me._ParentPosition.InputData.AnkerLage.SelectedIndex

                        If nCount = 4 Then
                            Dim neueDaten As New List(Of cPoint3D) '1. eine Liste
                            For i As Integer = 0 To nCount - 1 '2. hinzufügen der Empty Elemente
                                neueDaten.Add(New cPoint3D)
                            Next
                            'beim Eintragen nur dX-Wert vom Eingabefeld holen: in X-Richtung:
                            Dim wdi As Single = Math.Abs(schw.X - value)

                            ' The same minimum distance to Schwerpunkt as under full symmetry is
                            ' enforced before anything is computed.
                            If wdi < Me._Randabstand Then
                                Exit Property
                            End If

                            Dim Isok As Boolean = True

                            ' SelectedIndex picks the column: 0 or 2 moves anchors 0 and 2 to
                            ' Schwerpunkt.X - wdi, and 1 or 3 moves anchors 1 and 3 to
                            ' Schwerpunkt.X + wdi. Example: Schwerpunkt.X 300 and anchor 1 edited
                            ' to 380 give wdi 80, so anchors 1 and 3 get X 380. Any other index
                            ' changes nothing.
                            Select Case nLageIsSwt

                                Case 0, 2

                                    neueDaten(0).X = schw.X - wdi
                                    ' Y values are copied from the current anchors, so the column
                                    ' keeps its rows.
                                    neueDaten(0).Y = Me._ParentPosition.InputData.AnkerLage(0)._dY

                                    neueDaten(2).X = neueDaten(0).X
                                    neueDaten(2).Y = Me._ParentPosition.InputData.AnkerLage(2)._dY

                                    For i As Integer = 0 To nCount - 1

                                        ' Skips the other column, so only the two moved anchors
                                        ' are validated here and written below.
                                        If i <> 0 And i <> 2 Then
                                            Continue For
                                        End If

                                        If ValidateFitting(New PointF(neueDaten(i).X, neueDaten(i).Y)) = False Then
                                            Isok = False
                                            Exit For
                                        End If

                                    Next

                                    ' Only X of the column's two anchors is written; their Y stays
                                    ' as it was.
                                    If Isok Then

                                        For i As Integer = 0 To nCount - 1
                                            If i <> 0 And i <> 2 Then
                                                Continue For
                                            End If

                                            Me._ParentPosition.InputData.AnkerLage(i)._dX = neueDaten(i).X
                                            Me._ParentPosition.InputData.AnkerLage(i).IsValid()

                                        Next
                                        RaiseEvent ValueChanged(Me._dX)
                                        Me.IsValid()

                                    End If

                                ' Right column: anchors 1 and 3 go to Schwerpunkt.X + wdi with
                                ' their own Y.
                                Case 1, 3

                                    neueDaten(1).X = schw.X + wdi
                                    neueDaten(1).Y = Me._ParentPosition.InputData.AnkerLage(1)._dY

                                    neueDaten(3).X = neueDaten(1).X
                                    neueDaten(3).Y = Me._ParentPosition.InputData.AnkerLage(3)._dY

                                    For i As Integer = 0 To nCount - 1

                                        If i <> 1 And i <> 3 Then
                                            Continue For
                                        End If

                                        If ValidateFitting(New PointF(neueDaten(i).X, neueDaten(i).Y)) = False Then
                                            Isok = False
                                            Exit For
                                        End If

                                    Next

                                    If Isok Then

                                        For i As Integer = 0 To nCount - 1
                                            If i <> 1 And i <> 3 Then
                                                Continue For
                                            End If

                                            Me._ParentPosition.InputData.AnkerLage(i)._dX = neueDaten(i).X
                                            Me._ParentPosition.InputData.AnkerLage(i).IsValid()

                                        Next
                                        RaiseEvent ValueChanged(Me._dX)
                                        Me.IsValid()

                                    End If

                            End Select

                        End If  'ende nCount Abfrage

                    ElseIf Me._ParentPosition.InputData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.manuell AndAlso Me._ParentPosition.InputData.AnkerSymetrie = cInputData.enAnkerSymetrie.Richtung_Y Then 'ende Symetrie in X-Richtung

                        'Symetrie in Y-Richtung bei manueller Eingabe:
                        Dim schw As cPoint3D = Me._ParentPosition.Results.Schwerpunkt
                        ' Under Richtung_Y the X input sets both columns symmetric about
                        ' Schwerpunkt.X. Anchors 0 and 2 go to Schwerpunkt.X - wdi and anchors 1
                        ' and 3 to Schwerpunkt.X + wdi, each keeping its Y.
                        Dim nCount As Integer = Me._ParentPosition.InputData.AnkerAnzahl
                        Dim nLageIsSwt As Integer = Me._ParentPosition.InputData.AnkerLage.SelectedIndex

                        If nCount = 4 Then
                            Dim neueDaten As New List(Of cPoint3D) '1. eine Liste
                            For i As Integer = 0 To nCount - 1 '2. hinzufügen der Empty Elemente
                                neueDaten.Add(New cPoint3D)
                            Next
                            Dim wdi As Single = Math.Abs(schw.X - value)

                            If wdi < Me._Randabstand Then
                                Exit Property
                            End If

                            Dim Isok As Boolean = True

                            ' Example: Schwerpunkt.X 300 and input 240 give wdi 60, so the left
                            ' column goes to 240 and the right column to 360.
                            neueDaten(0).X = schw.X - wdi
                            neueDaten(0).Y = Me._ParentPosition.InputData.AnkerLage(0)._dY

                            neueDaten(2).X = neueDaten(0).X
                            neueDaten(2).Y = Me._ParentPosition.InputData.AnkerLage(2)._dY

                            neueDaten(1).X = schw.X + wdi
                            neueDaten(1).Y = Me._ParentPosition.InputData.AnkerLage(1)._dY

                            neueDaten(3).X = neueDaten(1).X
                            neueDaten(3).Y = Me._ParentPosition.InputData.AnkerLage(3)._dY


                            ' All four anchors must fit before any of them is written.
                            For i As Integer = 0 To nCount - 1

                                If ValidateFitting(New PointF(neueDaten(i).X, neueDaten(i).Y)) = False Then
                                    Isok = False
                                    Exit For
                                End If

                            Next

                            If Isok Then

                                For i As Integer = 0 To nCount - 1

                                    Me._ParentPosition.InputData.AnkerLage(i)._dX = neueDaten(i).X
                                    Me._ParentPosition.InputData.AnkerLage(i).IsValid()

                                Next
                                RaiseEvent ValueChanged(Me._dX)
                                Me.IsValid()

                            End If


                        End If  'ende nCount Abfrage

                    Else

                        ' Every other combination stores the input alone through prop and
                        ' revalidates this anchor, for example when the mode is not manuell or the
                        ' symmetry is none of Voll, Richtung_X and Richtung_Y.
                        prop.SetProperty(Me._dX, value)
                        Me.IsValid()

                    End If  'ende Vollsysmetrie

                ' For these types the symmetry rules move anchors along X only; in these branches
                ' Y of the siblings is never written.
                Case cInputData.enElementTyp.Wand_Standard, cInputData.enElementTyp.Wand_Sandwich, cInputData.enElementTyp.Balken_Rechteck,
                     cInputData.enElementTyp.Balken_Doppel_T_Traeger, cInputData.enElementTyp.Balken_Binder, cInputData.enElementTyp.Rohr

                    ' ValidateCoordQuarter compares X alone for these types: left or right of
                    ' Schwerpunkt with two anchors, and between the neighbouring anchors with
                    ' four.
                    If _ParentPosition.InputData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.manuell Then

                        If ValidateCoordQuarter(New PointF(value, Me._dY)) = False Then
                            Exit Property
                        End If

                    End If

                    Dim schw As cPoint3D = Me._ParentPosition.Results.Schwerpunkt
                    Dim nCount As Integer = Me._ParentPosition.InputData.AnkerAnzahl
                    Dim nLageIsSwt As Integer = Me._ParentPosition.InputData.AnkerLage.SelectedIndex

                    ' Full symmetry here spreads X symmetrically about Schwerpunkt and leaves Y
                    ' untouched.
                    If _ParentPosition.InputData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.manuell AndAlso _ParentPosition.InputData.AnkerSymetrie = cInputData.enAnkerSymetrie.Voll Then

                        Select Case nCount

                            ' A single anchor has no partner; it is stored when the point with the
                            ' current Y fits the component.
                            Case 1

                                If ValidateFitting(New PointF(value, Me._dY)) Then

                                    prop.SetProperty(Me._dX, value)
                                    Me.IsValid()

                                End If

                            ' Two anchors are placed at equal distance left and right of
                            ' Schwerpunkt. Example: Schwerpunkt.X = 500 and input 350 give wdi =
                            ' 150, so anchors 0 and 1 get X 350 and 650.
                            Case 2
                                'in X_Richtung:

                                Dim neueDaten As New List(Of cPoint3D) '1. eine Liste
                                For i As Integer = 0 To nCount - 1 '2. hinzufügen der Empty Elemente
                                    neueDaten.Add(New cPoint3D)
                                Next

                                Dim wdi As Single = Math.Abs(schw.X - value)

                                If wdi < Me._Randabstand Then
                                    Exit Property
                                End If
                                Dim Isok As Boolean = True

                                neueDaten(0).X = schw.X - wdi
                                ' The test uses the new X with the Y of a freshly created
                                ' cPoint3D, not the anchor's stored Y.
                                If ValidateFitting(New PointF(neueDaten(0).X, neueDaten(0).Y)) = False Then
                                    Isok = False
                                End If

                                ' The right-hand point is only tested if the left one passed.
                                If Isok Then

                                    neueDaten(1).X = schw.X + wdi
                                    If ValidateFitting(New PointF(neueDaten(1).X, neueDaten(1).Y)) = False Then
                                        Isok = False
                                    End If

                                End If


                                If Isok Then

                                    ' Only X is written; both anchors keep their Y.
                                    Me._ParentPosition.InputData.AnkerLage(0)._dX = neueDaten(0).X
                                    Me._ParentPosition.InputData.AnkerLage(1)._dX = neueDaten(1).X
                                    Me._ParentPosition.InputData.AnkerLage(0).IsValid()
                                    Me._ParentPosition.InputData.AnkerLage(1).IsValid()
                                    RaiseEvent ValueChanged(Me._dX)
                                    Me.IsValid()

                                End If

                            ' Four anchors form an outer pair (0 and 3) and an inner pair (1 and
                            ' 2), each pair symmetric about Schwerpunkt. SelectedIndex decides
                            ' which pair the input moves.
                            Case 4
                                Dim neueDaten As New List(Of cPoint3D) '1. eine Liste
                                For i As Integer = 0 To nCount - 1 '2. hinzufügen der Empty Elemente
                                    neueDaten.Add(New cPoint3D)
                                Next

                                Dim wdi As Single = Math.Abs(schw.X - value)

                                If wdi < Me._Randabstand Then
                                    Exit Property
                                End If
                                Dim Isok As Boolean = True

                                ' Outer pair: anchor 0 goes to Schwerpunkt.X - wdi and anchor 3 to
                                ' Schwerpunkt.X + wdi.
                                If nLageIsSwt = 0 Or nLageIsSwt = 3 Then

                                    neueDaten(0).X = schw.X - wdi
                                    If ValidateFitting(New PointF(neueDaten(0).X, neueDaten(0).Y)) = False Then
                                        Isok = False
                                    End If

                                    If Isok Then
                                        neueDaten(3).X = schw.X + wdi
                                        If ValidateFitting(New PointF(neueDaten(3).X, neueDaten(3).Y)) = False Then
                                            Isok = False
                                        End If
                                    End If

                                    ' The moved outer pair may not cross the inner pair: anchor 0
                                    ' must stay at or left of anchor 1, and anchor 3 at or right
                                    ' of anchor 2. With inner anchors at 300 and 700, anchor 0 may
                                    ' reach at most 300 and anchor 3 no less than 700.
                                    If neueDaten(0).X > Me._ParentPosition.InputData.AnkerLage(1)._dX Or neueDaten(3).X < Me._ParentPosition.InputData.AnkerLage(2)._dX Then
                                        Isok = False
                                    End If

                                    If Isok Then

                                        Me._ParentPosition.InputData.AnkerLage(0)._dX = neueDaten(0).X
                                        Me._ParentPosition.InputData.AnkerLage(3)._dX = neueDaten(3).X
                                        Me._ParentPosition.InputData.AnkerLage(0).IsValid()
                                        Me._ParentPosition.InputData.AnkerLage(3).IsValid()
                                        RaiseEvent ValueChanged(Me._dX)
                                        Me.IsValid()

                                    End If


                                ElseIf nLageIsSwt = 1 Or nLageIsSwt = 2 Then

                                    neueDaten(1).X = schw.X - wdi
                                    If ValidateFitting(New PointF(neueDaten(1).X, neueDaten(1).Y)) = False Then
                                        Isok = False
                                    End If

                                    If Isok Then
                                        neueDaten(2).X = schw.X + wdi
                                        If ValidateFitting(New PointF(neueDaten(2).X, neueDaten(2).Y)) = False Then
                                            Isok = False
                                        End If
                                    End If

                                    ' The inner pair must stay within the outer pair. Example:
                                    ' Schwerpunkt.X 500, outer anchors at 100 and 900, input 350
                                    ' for anchor 1: wdi 150 puts anchors 1 and 2 at 350 and 650,
                                    ' both inside, so they are written.
                                    If neueDaten(1).X < Me._ParentPosition.InputData.AnkerLage(0)._dX Or neueDaten(2).X > Me._ParentPosition.InputData.AnkerLage(3)._dX Then
                                        Isok = False
                                    End If

                                    If Isok Then

                                        Me._ParentPosition.InputData.AnkerLage(1)._dX = neueDaten(1).X
                                        Me._ParentPosition.InputData.AnkerLage(2)._dX = neueDaten(2).X
                                        Me._ParentPosition.InputData.AnkerLage(1).IsValid()
                                        Me._ParentPosition.InputData.AnkerLage(2).IsValid()
                                        RaiseEvent ValueChanged(Me._dX)
                                        Me.IsValid()

                                    End If


                                End If

                        End Select

                        'ende Vollsymetrie

                    ElseIf _ParentPosition.InputData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.manuell AndAlso _ParentPosition.InputData.AnkerSymetrie = cInputData.enAnkerSymetrie.Frei AndAlso _ParentPosition.InputData.GehaengeTyp = cInputData.enGehaengeTyp.Traverse AndAlso _ParentPosition.InputData.AnkerAnzahl = 4 Then

                        ' With free symmetry, GehaengeTyp Traverse and four anchors, the pairs 0/1
                        ' and 2/3 move as rigid units. The edited anchor takes the input and its
                        ' partner follows at the spacing wdi.
                        Dim Isok As Boolean = True
                        Dim newValue As Single = 0
                        ' wdi is the gap between anchors 0 and 1 as it stands before this edit.
                        ' The same gap is used for the pair 2/3.
                        Dim wdi As Single = ParentPosition.InputData.AnkerLage(1).dX - ParentPosition.InputData.AnkerLage(0).dX

                        Select Case nLageIsSwt

                            ' Example: anchors 0 and 1 at 100 and 250 give wdi 150. Input 120 for
                            ' anchor 0 moves anchor 1 to 270, which is accepted while 270 does not
                            ' exceed Schwerpunkt.X - Randabstand.
                            Case 0

                                newValue = value + wdi

                                ' The right anchor of the left pair must stay at least Randabstand
                                ' left of Schwerpunkt.
                                If newValue > schw.X - Me._Randabstand Then
                                    Isok = False
                                Else
                                    Me._ParentPosition.InputData.AnkerLage(1)._dX = newValue
                                End If

                            Case 1

                                newValue = value - wdi

                                ' The left anchor of the left pair must keep at least Randabstand
                                ' from X = 0.
                                If newValue < Me._Randabstand Then
                                    Isok = False
                                Else
                                    Me._ParentPosition.InputData.AnkerLage(0)._dX = newValue
                                End If

                            ' The right pair is bounded by the component's end. len is
                            ' BauteilLaenge for Wand_Standard and the three Balken types; for the
                            ' other types in this group it keeps its start value 0.
                            Case 2

                                newValue = value + wdi

                                Dim len As Single = 0
                                If _ParentPosition.InputData.ElementTyp = cInputData.enElementTyp.Wand_Standard Then
                                    len = _ParentPosition.InputData.Geom_WandStd.Wand.BauteilLaenge
                                ElseIf _ParentPosition.InputData.ElementTyp = cInputData.enElementTyp.Balken_Rechteck Then
                                    len = _ParentPosition.InputData.Geom_BalkenRechteck.BauteilLaenge
                                ElseIf _ParentPosition.InputData.ElementTyp = cInputData.enElementTyp.Balken_Doppel_T_Traeger Then
                                    len = _ParentPosition.InputData.Geom_BalkenDoppelTtraeger.BauteilLaenge
                                ElseIf _ParentPosition.InputData.ElementTyp = cInputData.enElementTyp.Balken_Binder Then
                                    len = _ParentPosition.InputData.Geom_BalkenBinder.BauteilLaenge
                                End If

                                ' Anchor 3 may come no nearer than Randabstand to the end; length
                                ' 1000 with Randabstand 15 allows up to 985.
                                If newValue > len - Me._Randabstand Then
                                    Isok = False
                                Else
                                    Me._ParentPosition.InputData.AnkerLage(3)._dX = newValue
                                End If

                            Case 3

                                newValue = value - wdi

                                ' The left anchor of the right pair must stay at least Randabstand
                                ' right of Schwerpunkt.
                                If newValue < schw.X + Me._Randabstand Then
                                    Isok = False
                                Else
                                    Me._ParentPosition.InputData.AnkerLage(2)._dX = newValue
                                End If

                        End Select

                        ' The partner was written above only when its bound held; now the edited
                        ' anchor is stored and revalidated. The partner's field is written
                        ' directly, so its Valid flag is not recomputed here.
                        If Isok Then
                            prop.SetProperty(Me._dX, value)
                            Me.IsValid()

                        End If

                    Else

                        ' All other cases store the input alone.
                        prop.SetProperty(Me._dX, value)
                        Me.IsValid()

                    End If

                Case cInputData.enElementTyp.Stuetze
                    Dim n As Integer = _ParentPosition.InputData.AnkerAnzahl
                    Dim nl As Integer = _ParentPosition.InputData.AnkerLage.SelectedIndex
                    Select Case n
                        Case 1
                        Case 2
                    End Select

                ' For SchachtKasten_Rechteckig the input is first snapped according to
                ' AnkerAnordnungsPrinzip. The symmetry may then be switched automatically, and the
                ' symmetry rules run with the snapped value.
                Case cInputData.enElementTyp.SchachtKasten_Rechteckig
                    Dim p As cInputData = Me._ParentPosition.InputData

                    ' As for the Platte types, the quarter test uses the unsnapped input with the
                    ' current Y.
                    If p.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.manuell Then

                        If ValidateCoordQuarter(New PointF(value, Me._dY)) = False Then
                            Exit Property
                        End If

                    End If

                    ' Without a TempLocation the input alone decides the snapping.
                    If TempLocation = New PointF Then

                        Select Case p.AnkerAnordnungsPrinzip

                            ' Under InWaendenStirnseitig, an input within WandDicke of X = 0 snaps
                            ' to WandDicke/2, and one within WandDicke of BauteilLaenge snaps to
                            ' BauteilLaenge - WandDicke/2. Example: length 400 and WandDicke 20:
                            ' 12 becomes 10, 385 becomes 390, and 200 is left as it is.
                            Case cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenStirnseitig

                                If value <= p.Geom_SchachtRechteckig.WandDicke Then
                                    'auf mindest-randabstand einrasten:
                                    value = p.Geom_SchachtRechteckig.WandDicke / 2
                                ElseIf value >= p.Geom_SchachtRechteckig.BauteilLaenge - p.Geom_SchachtRechteckig.WandDicke AndAlso
                            value <= p.Geom_SchachtRechteckig.BauteilLaenge Then
                                    'auf Mindest-Randabstand einrasten:
                                    value = p.Geom_SchachtRechteckig.BauteilLaenge - p.Geom_SchachtRechteckig.WandDicke / 2
                                End If

                            ' Under InWaendenWandseitig an anchor that already sits at X 0 or at
                            ' BauteilLaenge stays there whatever the input; elsewhere the input
                            ' passes unchanged.
                            Case cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig

                                If _dX = 0 Then
                                    value = 0
                                End If
                                If _dX = p.Geom_SchachtRechteckig.BauteilLaenge Then
                                    value = p.Geom_SchachtRechteckig.BauteilLaenge
                                End If

                            ' Under InSohleInnen the input is clamped to [WandDicke, BauteilLaenge
                            ' - WandDicke]; length 400 and WandDicke 20 turn 5 into 20 and 395
                            ' into 380.
                            Case cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen

                                If value < p.Geom_SchachtRechteckig.WandDicke Then
                                    'auf mindest-randabstand einrasten:
                                    value = p.Geom_SchachtRechteckig.WandDicke
                                End If
                                If value > p.Geom_SchachtRechteckig.BauteilLaenge - p.Geom_SchachtRechteckig.WandDicke Then
                                    'auf mindest-randabstand einrasten:
                                    value = p.Geom_SchachtRechteckig.BauteilLaenge - p.Geom_SchachtRechteckig.WandDicke
                                End If

                            ' InSohleAussen applies no snapping.
                            Case cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleAussen

                        End Select

                    Else

                        ' With a TempLocation set, its Y also takes part in the decision.
                        Select Case p.AnkerAnordnungsPrinzip

                            Case cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenStirnseitig

                                If value <= p.Geom_SchachtRechteckig.WandDicke Then
                                    'auf mindest-randabstand einrasten:
                                    value = p.Geom_SchachtRechteckig.WandDicke / 2
                                ElseIf value >= p.Geom_SchachtRechteckig.BauteilLaenge - p.Geom_SchachtRechteckig.WandDicke AndAlso
                            value <= p.Geom_SchachtRechteckig.BauteilLaenge Then
                                    'auf Mindest-Randabstand einrasten:
                                    value = p.Geom_SchachtRechteckig.BauteilLaenge - p.Geom_SchachtRechteckig.WandDicke / 2
                                Else
                                    'Neues Eintragen in Y-Richtung ermöglichen:

                                    If Me.TempLocation.Y <= p.Geom_SchachtRechteckig.WandDicke Or (Me.TempLocation.Y >= p.Geom_SchachtRechteckig.BauteilBreite - p.Geom_SchachtRechteckig.WandDicke AndAlso Me.TempLocation.Y <= p.Geom_SchachtRechteckig.BauteilBreite) Then
                                    Else
                                        ' An input that lies within WandDicke of neither end is
                                        ' accepted only if TempLocation.Y lies within WandDicke of
                                        ' Y = 0 or of BauteilBreite. Otherwise the setter returns
                                        ' without storing; with BauteilBreite 300 and WandDicke
                                        ' 20, TempLocation.Y 150 refuses an input of 200.
                                        Return
                                    End If

                                End If

                            ' Under InWaendenWandseitig the anchor snaps to whichever of its two
                            ' faces is nearer. Its X face is 0 for Num 1 and 3 and BauteilLaenge
                            ' for Num 2 and 4, and it is compared with its Y face (0 for Num 1 and
                            ' 2, BauteilBreite for Num 3 and 4), measured from TempLocation.Y.
                            Case cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig

                                Dim distNew As Single = 0
                                Dim rand As Single = 0

                                ' Example for Num 1: input 30 with TempLocation.Y 50 gives distNew
                                ' 30 < rand 50, so X becomes 0. With TempLocation.Y 10 the input
                                ' 30 is kept.
                                If _Num = 1 Then

                                    distNew = Math.Abs(value - 0)
                                    rand = Math.Abs(Me.TempLocation.Y - 0)

                                    If distNew < rand Then
                                        'einrasten auf nächste Position:
                                        value = 0
                                    End If

                                ElseIf _Num = 3 Then

                                    ' Num 3 shares the X face at 0 with Num 1 but measures its Y
                                    ' distance from BauteilBreite.
                                    distNew = Math.Abs(value - 0)
                                    rand = Math.Abs(Me.TempLocation.Y - p.Geom_SchachtRechteckig.BauteilBreite)

                                    If distNew < rand Then
                                        'einrasten auf nächste Position:
                                        value = 0
                                    End If

                                ElseIf _Num = 2 Then

                                    ' Num 2 and 4 snap to X = BauteilLaenge.
                                    distNew = Math.Abs(value - p.Geom_SchachtRechteckig.BauteilLaenge)
                                    rand = Math.Abs(Me.TempLocation.Y - 0)

                                    If distNew < rand Then
                                        'einrasten auf nächste Position:
                                        value = p.Geom_SchachtRechteckig.BauteilLaenge
                                    End If

                                ElseIf _Num = 4 Then

                                    distNew = Math.Abs(value - p.Geom_SchachtRechteckig.BauteilLaenge)
                                    rand = Math.Abs(Me.TempLocation.Y - p.Geom_SchachtRechteckig.BauteilBreite)

                                    If distNew < rand Then
                                        'einrasten auf nächste Position:
                                        value = p.Geom_SchachtRechteckig.BauteilLaenge
                                    End If

                                End If

                            ' Same clamp as in the branch without TempLocation.
                            Case cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen

                                If value < p.Geom_SchachtRechteckig.WandDicke Then
                                    'auf mindest-randabstand einrasten:
                                    value = p.Geom_SchachtRechteckig.WandDicke
                                End If
                                If value > p.Geom_SchachtRechteckig.BauteilLaenge - p.Geom_SchachtRechteckig.WandDicke Then
                                    'auf mindest-randabstand einrasten:
                                    value = p.Geom_SchachtRechteckig.BauteilLaenge - p.Geom_SchachtRechteckig.WandDicke
                                End If

                            Case cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleAussen

                        End Select

                    End If

                    ' Offset of Schwerpunkt from the centre of the plan in each direction.
                    Dim difX As Single = Math.Abs(p.Geom_SchachtRechteckig.BauteilLaenge / 2 - Me._ParentPosition.Results.Schwerpunkt.X)
                    Dim difY As Single = Math.Abs(p.Geom_SchachtRechteckig.BauteilBreite / 2 - Me._ParentPosition.Results.Schwerpunkt.Y)
                    If p.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.manuell Then

                        ' The code picks the symmetry itself only when Schwerpunkt is off centre
                        ' by more than 0.01 in X or Y; a centred Schwerpunkt keeps the chosen
                        ' symmetry.
                        If difX > 0.01 Or difY > 0.01 Then

                            Select Case p.AnkerAnordnungsPrinzip

                                ' An anchor snapped to its WandDicke/2 position selects
                                ' Richtung_X, any other position Richtung_Y. Num 1 and 3 sit at
                                ' WandDicke/2 and Num 2 and 4 at BauteilLaenge - WandDicke/2. The
                                ' assignment runs before the symmetry branches below, so it also
                                ' replaces Voll.
                                Case cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenStirnseitig
                                    If (_Num = 1 And value = p.Geom_SchachtRechteckig.WandDicke / 2) Or (_Num = 2 And value = p.Geom_SchachtRechteckig.BauteilLaenge - p.Geom_SchachtRechteckig.WandDicke / 2) Or (_Num = 3 And value = p.Geom_SchachtRechteckig.WandDicke / 2) Or (_Num = 4 And value = p.Geom_SchachtRechteckig.BauteilLaenge - p.Geom_SchachtRechteckig.WandDicke / 2) Then
                                        _ParentPosition.InputData.AnkerSymetrie = cInputData.enAnkerSymetrie.Richtung_X
                                    Else
                                        _ParentPosition.InputData.AnkerSymetrie = cInputData.enAnkerSymetrie.Richtung_Y
                                    End If

                                ' The same rule applies under InWaendenWandseitig, with the faces
                                ' X = 0 and X = BauteilLaenge as snapped positions.
                                Case cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig '25.09.2016
                                    If (_Num = 1 And value = 0) Or (_Num = 2 And value = p.Geom_SchachtRechteckig.BauteilLaenge) Or (_Num = 3 And value = 0) Or (_Num = 4 And value = p.Geom_SchachtRechteckig.BauteilLaenge) Then
                                        ParentPosition.InputData.AnkerSymetrie = cInputData.enAnkerSymetrie.Richtung_X
                                    Else
                                        _ParentPosition.InputData.AnkerSymetrie = cInputData.enAnkerSymetrie.Richtung_Y
                                    End If

                            End Select

                        End If

                    End If

                    ' Full symmetry as for the Platte types; here dti always comes from the
                    ' anchor's current Y.
                    If Me._ParentPosition.InputData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.manuell AndAlso Me._ParentPosition.InputData.AnkerSymetrie = cInputData.enAnkerSymetrie.Voll Then  'nur bei manueller Eingabe

                        Dim schw As cPoint3D = Me._ParentPosition.Results.Schwerpunkt
                        Dim nCount As Integer = Me._ParentPosition.InputData.AnkerAnzahl
                        Dim nLageIsSwt As Integer = Me._ParentPosition.InputData.AnkerLage.SelectedIndex

                        If nCount = 4 Then

                            Dim neueDaten As New List(Of cPoint3D) '1. eine Liste

                            For i As Integer = 0 To nCount - 1 '2. hinzufügen der Empty Elemente
                                neueDaten.Add(New cPoint3D)
                            Next

                            'beim Eintragen nur dX-Wert vom Eingabefeld holen:
                            Dim wdi As Single = Math.Abs(schw.X - value)
                            Dim dti As Single = Math.Abs(schw.Y - Me._dY)

                            If wdi < Me._Randabstand Then
                                Exit Property
                            End If
                            neueDaten(0).X = schw.X - wdi
                            neueDaten(0).Y = schw.Y - dti

                            neueDaten(1).X = schw.X + wdi
                            neueDaten(1).Y = neueDaten(0).Y

                            neueDaten(2).X = neueDaten(0).X
                            neueDaten(2).Y = schw.Y + dti

                            neueDaten(3).X = neueDaten(1).X
                            neueDaten(3).Y = neueDaten(2).Y

                            Dim allesOK As Boolean = True
                            For i As Integer = 0 To nCount - 1
                                If ValidateFitting(New PointF(neueDaten(i).X, neueDaten(i).Y)) = False Then
                                    allesOK = False
                                    Exit For
                                End If
                            Next

                            If allesOK Then
                                For i As Integer = 0 To nCount - 1
                                    Me._ParentPosition.InputData.AnkerLage(i)._dX = neueDaten(i).X
                                    Me._ParentPosition.InputData.AnkerLage(i)._dY = neueDaten(i).Y
                                    Me._ParentPosition.InputData.AnkerLage(i).IsValid()
                                Next
                                RaiseEvent ValueChanged(Me._dX)
                                Me.IsValid()
                            End If


                        ElseIf _ParentPosition.InputData.AnkerAnzahl = 3 Then

                            ' Three anchors: stored alone.
                            prop.SetProperty(Me._dX, value)
                            Me.IsValid()

                        End If  'ende nCount Abfrage bei symetrie manuell

                    ElseIf Me._ParentPosition.InputData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.manuell AndAlso Me._ParentPosition.InputData.AnkerSymetrie = cInputData.enAnkerSymetrie.Richtung_X Then 'ende Vollsymetrie

                        'Symetrie in X-Richtung bei manueller Eingabe:
                        Dim schw As cPoint3D = Me._ParentPosition.Results.Schwerpunkt
                        ' dim_y is the smaller distance of anchors 0 and 2 from Schwerpunkt.Y.
                        ' Example: Schwerpunkt.Y 150 with anchors at Y 100 and 210 gives 50 and
                        ' 60, so dim_y = 50 and the rows below go to 100 and 200.
                        Dim dim_y As Single = Math.Min(Math.Abs(schw.Y - p.AnkerLage(0).dY), Math.Abs(schw.Y - p.AnkerLage(2).dY))

                        Select Case p.AnkerAnordnungsPrinzip

                            Case cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenStirnseitig 'neu 08.03.2019

                                ' If the snapped input sits at a WandDicke/2 position, all four
                                ' anchors are laid out at once. The columns go to WandDicke/2 and
                                ' BauteilLaenge - WandDicke/2, and the rows go to Schwerpunkt.Y
                                ' -/+ dim_y; length 400 and WandDicke 20 give columns at 10 and
                                ' 390.
                                If (_Num = 1 And value = p.Geom_SchachtRechteckig.WandDicke / 2) Or (_Num = 2 And value = p.Geom_SchachtRechteckig.BauteilLaenge - p.Geom_SchachtRechteckig.WandDicke / 2) Or (_Num = 3 And value = p.Geom_SchachtRechteckig.WandDicke / 2) Or (_Num = 4 And value = p.Geom_SchachtRechteckig.BauteilLaenge - p.Geom_SchachtRechteckig.WandDicke / 2) Then


                                    p.AnkerLage(0)._dX = p.Geom_SchachtRechteckig.WandDicke / 2
                                    p.AnkerLage(1)._dX = p.Geom_SchachtRechteckig.BauteilLaenge - p.Geom_SchachtRechteckig.WandDicke / 2

                                    p.AnkerLage(2)._dX = p.AnkerLage(0)._dX
                                    p.AnkerLage(3)._dX = p.AnkerLage(1)._dX

                                    p.AnkerLage(0)._dY = schw.Y - dim_y
                                    p.AnkerLage(1)._dY = p.AnkerLage(0)._dY

                                    p.AnkerLage(2)._dY = schw.Y + dim_y
                                    p.AnkerLage(3)._dY = p.AnkerLage(2)._dY

                                    ' The layout is complete, so the setter leaves here and the
                                    ' column logic below does not run; all four fields were
                                    ' written directly.
                                    Exit Property

                                End If

                            Case cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig '25.09.2016
                                ' The same layout applies under InWaendenWandseitig, with columns
                                ' at X = 0 and X = BauteilLaenge.
                                If (_Num = 1 And value = 0) Or (_Num = 2 And value = p.Geom_SchachtRechteckig.BauteilLaenge) Or (_Num = 3 And value = 0) Or (_Num = 4 And value = p.Geom_SchachtRechteckig.BauteilLaenge) Then


                                    p.AnkerLage(0)._dX = 0
                                    p.AnkerLage(1)._dX = p.Geom_SchachtRechteckig.BauteilLaenge

                                    p.AnkerLage(2)._dX = p.AnkerLage(0)._dX
                                    p.AnkerLage(3)._dX = p.AnkerLage(1)._dX

                                    p.AnkerLage(0)._dY = schw.Y - dim_y
                                    p.AnkerLage(1)._dY = p.AnkerLage(0)._dY

                                    p.AnkerLage(2)._dY = schw.Y + dim_y
                                    p.AnkerLage(3)._dY = p.AnkerLage(2)._dY

                                    Exit Property

                                End If

                        End Select

                        ' Otherwise the column rule for Richtung_X applies, as for the Platte
                        ' types.
                        Dim nCount As Integer = Me._ParentPosition.InputData.AnkerAnzahl
                        Dim nLageIsSwt As Integer = Me._ParentPosition.InputData.AnkerLage.SelectedIndex

                        If nCount = 4 Then
                            Dim neueDaten As New List(Of cPoint3D) '1. eine Liste
                            For i As Integer = 0 To nCount - 1 '2. hinzufügen der Empty Elemente
                                neueDaten.Add(New cPoint3D)
                            Next
                            'beim Eintragen nur dX-Wert vom Eingabefeld holen: in X-Richtung:
                            Dim wdi As Single = Math.Abs(schw.X - value)

                            If wdi < Me._Randabstand Then
                                Exit Property
                            End If

                            Dim Isok As Boolean = True

                            ' SelectedIndex 0 or 2 moves the left column and 1 or 3 the right one;
                            ' any other index changes nothing.
                            Select Case nLageIsSwt

                                Case 0, 2

                                    neueDaten(0).X = schw.X - wdi
                                    neueDaten(0).Y = Me._ParentPosition.InputData.AnkerLage(0)._dY

                                    neueDaten(2).X = neueDaten(0).X
                                    neueDaten(2).Y = Me._ParentPosition.InputData.AnkerLage(2)._dY

                                    For i As Integer = 0 To nCount - 1
                                        If i <> 0 And i <> 2 Then
                                            Continue For
                                        End If

                                        If ValidateFitting(New PointF(neueDaten(i).X, neueDaten(i).Y)) = False Then
                                            Isok = False
                                            Exit For
                                        End If

                                    Next

                                    If Isok Then

                                        For i As Integer = 0 To nCount - 1
                                            If i <> 0 And i <> 2 Then
                                                Continue For
                                            End If

                                            Me._ParentPosition.InputData.AnkerLage(i)._dX = neueDaten(i).X
                                            Me._ParentPosition.InputData.AnkerLage(i).IsValid()

                                        Next
                                        RaiseEvent ValueChanged(Me._dX)
                                        Me.IsValid()

                                    End If

                                Case 1, 3

                                    neueDaten(1).X = schw.X + wdi
                                    neueDaten(1).Y = Me._ParentPosition.InputData.AnkerLage(1)._dY

                                    neueDaten(3).X = neueDaten(1).X
                                    neueDaten(3).Y = Me._ParentPosition.InputData.AnkerLage(3)._dY

                                    For i As Integer = 0 To nCount - 1
                                        If i <> 1 And i <> 3 Then
                                            Continue For
                                        End If

                                        If ValidateFitting(New PointF(neueDaten(i).X, neueDaten(i).Y)) = False Then
                                            Isok = False
                                            Exit For
                                        End If

                                    Next

                                    If Isok Then

                                        For i As Integer = 0 To nCount - 1
                                            If i <> 1 And i <> 3 Then
                                                Continue For
                                            End If

                                            Me._ParentPosition.InputData.AnkerLage(i)._dX = neueDaten(i).X
                                            Me._ParentPosition.InputData.AnkerLage(i).IsValid()

                                        Next
                                        RaiseEvent ValueChanged(Me._dX)
                                        Me.IsValid()

                                    End If

                            End Select

                        End If  'ende nCount Abfrage

                    ElseIf Me._ParentPosition.InputData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.manuell AndAlso Me._ParentPosition.InputData.AnkerSymetrie = cInputData.enAnkerSymetrie.Richtung_Y Then 'ende Symetrie in X-Richtung

                        'Symetrie in Y-Richtung bei manueller Eingabe:
                        Dim schw As cPoint3D = Me._ParentPosition.Results.Schwerpunkt
                        ' Richtung_Y: both columns are set symmetric about Schwerpunkt.X from the
                        ' one input, as for the Platte types.
                        Dim nCount As Integer = Me._ParentPosition.InputData.AnkerAnzahl
                        Dim nLageIsSwt As Integer = Me._ParentPosition.InputData.AnkerLage.SelectedIndex

                        If nCount = 4 Then
                            Dim neueDaten As New List(Of cPoint3D) '1. eine Liste
                            For i As Integer = 0 To nCount - 1 '2. hinzufügen der Empty Elemente
                                neueDaten.Add(New cPoint3D)
                            Next
                            Dim wdi As Single = Math.Abs(schw.X - value)

                            If wdi < Me._Randabstand Then
                                Exit Property
                            End If

                            Dim Isok As Boolean = True

                            neueDaten(0).X = schw.X - wdi
                            neueDaten(0).Y = Me._ParentPosition.InputData.AnkerLage(0)._dY

                            neueDaten(2).X = neueDaten(0).X
                            neueDaten(2).Y = Me._ParentPosition.InputData.AnkerLage(2)._dY

                            neueDaten(1).X = schw.X + wdi
                            neueDaten(1).Y = Me._ParentPosition.InputData.AnkerLage(1)._dY

                            neueDaten(3).X = neueDaten(1).X
                            neueDaten(3).Y = Me._ParentPosition.InputData.AnkerLage(3)._dY


                            For i As Integer = 0 To nCount - 1

                                If ValidateFitting(New PointF(neueDaten(i).X, neueDaten(i).Y)) = False Then
                                    Isok = False
                                    Exit For
                                End If

                            Next

                            If Isok Then

                                For i As Integer = 0 To nCount - 1

                                    Me._ParentPosition.InputData.AnkerLage(i)._dX = neueDaten(i).X
                                    Me._ParentPosition.InputData.AnkerLage(i).IsValid()

                                Next
                                RaiseEvent ValueChanged(Me._dX)
                                Me.IsValid()

                            End If

                        End If  'ende nCount Abfrage

                    Else

                        ' Other combinations store the input alone.
                        prop.SetProperty(Me._dX, value)
                        Me.IsValid()

                    End If  'ende Vollsysmetrie


                ' SchachtKasten_Rund follows the Platte rules without snapping.
                Case cInputData.enElementTyp.SchachtKasten_Rund
                    Dim p As cInputData = Me._ParentPosition.InputData
                    ' Under the two InWaenden principles this setter returns at once, so dX keeps
                    ' its value.
                    If p.AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenStirnseitig Or p.AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig Then
                        'nur per Eingabe erlaubt
                        Exit Property
                    End If


                    ' Quarter check with the current Y, as for the Platte types.
                    If p.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.manuell Then
                        'nur prüfen wenn von Hand gezeichnet! (bei manueller Eingabe lassen!

                        If ValidateCoordQuarter(New PointF(value, Me._dY)) = False Then
                            Exit Property
                        End If

                    End If


                    ' With full symmetry and four anchors the centred rectangle is built as for
                    ' the Platte types.
                    If _ParentPosition.InputData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.manuell AndAlso _ParentPosition.InputData.AnkerSymetrie = cInputData.enAnkerSymetrie.Voll Then  'nur bei manueller Eingabe

                        Dim schw As cPoint3D = Me._ParentPosition.Results.Schwerpunkt
                        Dim nCount As Integer = Me._ParentPosition.InputData.AnkerAnzahl
                        Dim nLageIsSwt As Integer = Me._ParentPosition.InputData.AnkerLage.SelectedIndex

                        If nCount = 4 Then

                            Dim neueDaten As New List(Of cPoint3D) '1. eine Liste

                            For i As Integer = 0 To nCount - 1 '2. hinzufügen der Empty Elemente
                                neueDaten.Add(New cPoint3D)
                            Next

                            'beim Eintragen nur dX-Wert vom Eingabefeld holen:
                            Dim wdi As Single = Math.Abs(schw.X - value)
                            Dim dti As Single = Math.Abs(schw.Y - Me._dY)

                            If wdi < Me._Randabstand Then
                                Exit Property
                            End If
                            neueDaten(0).X = schw.X - wdi
                            neueDaten(0).Y = schw.Y - dti

                            neueDaten(1).X = schw.X + wdi
                            neueDaten(1).Y = neueDaten(0).Y

                            neueDaten(2).X = neueDaten(0).X
                            neueDaten(2).Y = schw.Y + dti

                            neueDaten(3).X = neueDaten(1).X
                            neueDaten(3).Y = neueDaten(2).Y

                            Dim allesOK As Boolean = True
                            For i As Integer = 0 To nCount - 1
                                If ValidateFitting(New PointF(neueDaten(i).X, neueDaten(i).Y)) = False Then
                                    allesOK = False
                                    Exit For
                                End If
                            Next

                            If allesOK Then
                                For i As Integer = 0 To nCount - 1
                                    Me._ParentPosition.InputData.AnkerLage(i)._dX = neueDaten(i).X
                                    Me._ParentPosition.InputData.AnkerLage(i)._dY = neueDaten(i).Y
                                    Me._ParentPosition.InputData.AnkerLage(i).IsValid()
                                Next
                                RaiseEvent ValueChanged(Me._dX)
                                Me.IsValid()
                            End If


                        ElseIf ParentPosition.InputData.AnkerAnzahl = 3 Then

                            ' Three anchors: stored alone.
                            prop.SetProperty(Me._dX, value)
                            Me.IsValid()

                        End If  'ende nCount Abfrage bei symetrie manuell

                    ElseIf Me._ParentPosition.InputData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.manuell AndAlso Me._ParentPosition.InputData.AnkerSymetrie = cInputData.enAnkerSymetrie.Richtung_X Then 'ende Vollsymetrie

                        'Symetrie in X-Richtung bei manueller Eingabe:
                        Dim schw As cPoint3D = Me._ParentPosition.Results.Schwerpunkt
                        Dim dim_y As Single = Math.Min(Math.Abs(schw.Y - p.AnkerLage(0).dY), Math.Abs(schw.Y - p.AnkerLage(2).dY))

                        Dim nCount As Integer = Me._ParentPosition.InputData.AnkerAnzahl
                        Dim nLageIsSwt As Integer = Me._ParentPosition.InputData.AnkerLage.SelectedIndex

                        ' Column rule for Richtung_X as for the Platte types.
                        If nCount = 4 Then
                            Dim neueDaten As New List(Of cPoint3D) '1. eine Liste
                            For i As Integer = 0 To nCount - 1 '2. hinzufügen der Empty Elemente
                                neueDaten.Add(New cPoint3D)
                            Next
                            'beim Eintragen nur dX-Wert vom Eingabefeld holen: in X-Richtung:
                            Dim wdi As Single = Math.Abs(schw.X - value)

                            If wdi < Me._Randabstand Then
                                Exit Property
                            End If

                            Dim Isok As Boolean = True

                            ' 0 and 2 form the column left of Schwerpunkt, 1 and 3 the one right
                            ' of it.
                            Select Case nLageIsSwt

                                Case 0, 2

                                    neueDaten(0).X = schw.X - wdi
                                    neueDaten(0).Y = Me._ParentPosition.InputData.AnkerLage(0)._dY

                                    neueDaten(2).X = neueDaten(0).X
                                    neueDaten(2).Y = Me._ParentPosition.InputData.AnkerLage(2)._dY

                                    For i As Integer = 0 To nCount - 1
                                        If i <> 0 And i <> 2 Then
                                            Continue For
                                        End If

                                        If ValidateFitting(New PointF(neueDaten(i).X, neueDaten(i).Y)) = False Then
                                            Isok = False
                                            Exit For
                                        End If

                                    Next

                                    If Isok Then

                                        For i As Integer = 0 To nCount - 1
                                            If i <> 0 And i <> 2 Then
                                                Continue For
                                            End If

                                            Me._ParentPosition.InputData.AnkerLage(i)._dX = neueDaten(i).X
                                            Me._ParentPosition.InputData.AnkerLage(i).IsValid()

                                        Next
                                        RaiseEvent ValueChanged(Me._dX)
                                        Me.IsValid()

                                    End If

                                Case 1, 3

                                    neueDaten(1).X = schw.X + wdi
                                    neueDaten(1).Y = Me._ParentPosition.InputData.AnkerLage(1)._dY

                                    neueDaten(3).X = neueDaten(1).X
                                    neueDaten(3).Y = Me._ParentPosition.InputData.AnkerLage(3)._dY

                                    For i As Integer = 0 To nCount - 1
                                        If i <> 1 And i <> 3 Then
                                            Continue For
                                        End If

                                        If ValidateFitting(New PointF(neueDaten(i).X, neueDaten(i).Y)) = False Then
                                            Isok = False
                                            Exit For
                                        End If

                                    Next

                                    If Isok Then

                                        For i As Integer = 0 To nCount - 1
                                            If i <> 1 And i <> 3 Then
                                                Continue For
                                            End If

                                            Me._ParentPosition.InputData.AnkerLage(i)._dX = neueDaten(i).X
                                            Me._ParentPosition.InputData.AnkerLage(i).IsValid()

                                        Next
                                        RaiseEvent ValueChanged(Me._dX)
                                        Me.IsValid()

                                    End If

                            End Select

                        End If  'ende nCount Abfrage

                    ElseIf Me._ParentPosition.InputData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.manuell AndAlso Me._ParentPosition.InputData.AnkerSymetrie = cInputData.enAnkerSymetrie.Richtung_Y Then 'ende Symetrie in X-Richtung

                        'Symetrie in Y-Richtung bei manueller Eingabe:
                        Dim schw As cPoint3D = Me._ParentPosition.Results.Schwerpunkt
                        Dim nCount As Integer = Me._ParentPosition.InputData.AnkerAnzahl
                        Dim nLageIsSwt As Integer = Me._ParentPosition.InputData.AnkerLage.SelectedIndex

                        ' Richtung_Y: both columns are set symmetric about Schwerpunkt.X from the
                        ' one input.
                        If nCount = 4 Then
                            Dim neueDaten As New List(Of cPoint3D) '1. eine Liste
                            For i As Integer = 0 To nCount - 1 '2. hinzufügen der Empty Elemente
                                neueDaten.Add(New cPoint3D)
                            Next
                            Dim wdi As Single = Math.Abs(schw.X - value)

                            If wdi < Me._Randabstand Then
                                Exit Property
                            End If

                            Dim Isok As Boolean = True

                            neueDaten(0).X = schw.X - wdi
                            neueDaten(0).Y = Me._ParentPosition.InputData.AnkerLage(0)._dY

                            neueDaten(2).X = neueDaten(0).X
                            neueDaten(2).Y = Me._ParentPosition.InputData.AnkerLage(2)._dY

                            neueDaten(1).X = schw.X + wdi
                            neueDaten(1).Y = Me._ParentPosition.InputData.AnkerLage(1)._dY

                            neueDaten(3).X = neueDaten(1).X
                            neueDaten(3).Y = Me._ParentPosition.InputData.AnkerLage(3)._dY


                            For i As Integer = 0 To nCount - 1

                                If ValidateFitting(New PointF(neueDaten(i).X, neueDaten(i).Y)) = False Then
                                    Isok = False
                                    Exit For
                                End If

                            Next

                            If Isok Then

                                For i As Integer = 0 To nCount - 1

                                    Me._ParentPosition.InputData.AnkerLage(i)._dX = neueDaten(i).X
                                    Me._ParentPosition.InputData.AnkerLage(i).IsValid()

                                Next
                                RaiseEvent ValueChanged(Me._dX)
                                Me.IsValid()

                            End If

                        End If  'ende nCount Abfrage

                    Else

                        ' All other combinations store the input alone.
                        prop.SetProperty(Me._dX, value)
                        Me.IsValid()

                    End If  'ende Vollsysmetrie

            End Select

        End Set
    End Property

    ''' <summary>
    ''' Counterpart of dX for the Y axis. The Platte and SchachtKasten types use the same symmetry
    ''' rules with rows instead of columns. Most Wand, Balken, Stuetze and Rohr cases replace the
    ''' input with a fixed Y taken from the cross-section. A refusal leaves every anchor unchanged
    ''' and raises nothing.
    ''' </summary>
    Public Property dY As Single
        Get
            Return Me._dY

        End Get
        Set(ByVal value As Single)
            ' Negative Y is ignored without notice.
            If value < 0 Then
                Exit Property
            End If

            Select Case Me._ParentPosition.InputData.ElementTyp

                ' Platte_Standard and Platte_Kassettendecke share the row rules; each step matches
                ' the dX setter with X and Y swapped.
                Case cInputData.enElementTyp.Platte_Standard, cInputData.enElementTyp.Platte_Kassettendecke

                    ' In manual mode the current X with the new Y must lie in the selected
                    ' anchor's quarter.
                    If _ParentPosition.InputData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.manuell Then
                        'nur prüfen wenn von Hand gezeichnet! (bei manueller Eingabe lassen!)

                        If ValidateCoordQuarter(New PointF(Me._dX, value)) = False Then
                            Exit Property
                        End If

                    End If

                    ' For Platte_Kassettendecke only the Y of the nearest valid grid crossing is
                    ' kept.
                    If _ParentPosition.InputData.ElementTyp = cInputData.enElementTyp.Platte_Kassettendecke Then

                        Dim Point As PointF = FindNearestCrossing(New PointF(Me._dX, value), _ParentPosition)
                        ' The empty PointF means no valid crossing; Exit Select leaves the type
                        ' switch and nothing is stored.
                        If Point <> New PointF Then
                            value = Point.Y
                        Else
                            Exit Select
                        End If

                    End If


                    ' Full symmetry: the new Y sets the half-height dti and the current X the
                    ' half-width wdi.
                    If Me._ParentPosition.InputData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.manuell AndAlso Me._ParentPosition.InputData.AnkerSymetrie = cInputData.enAnkerSymetrie.Voll Then  'nur bei manueller Eingabe

                        Dim schw As cPoint3D = Me._ParentPosition.Results.Schwerpunkt
                        Dim nCount As Integer = Me._ParentPosition.InputData.AnkerAnzahl
                        Dim nLageIsSwt As Integer = Me._ParentPosition.InputData.AnkerLage.SelectedIndex

                        If nCount = 4 Then

                            Dim neueDaten As New List(Of cPoint3D) '1. eine Liste

                            For i As Integer = 0 To nCount - 1 '2. hinzufügen der Empty Elemente
                                neueDaten.Add(New cPoint3D)
                            Next

                            'beim Eintragen nur dY-Wert vom Eingabefeld holen:

                            Dim wdi As Single = Math.Abs(schw.X - Me._dX)
                            Dim dti As Single = Math.Abs(schw.Y - value)

                            ' Rows nearer than Randabstand to Schwerpunkt are refused. With
                            ' Schwerpunkt.Y 200, Randabstand 15 and input 190, dti is 10 and the
                            ' setter ends.
                            If dti < Me._Randabstand Then
                                Exit Property
                            End If
                            ' Example: Schwerpunkt (300, 200), current X 220 and input 130 give
                            ' wdi 80 and dti 70. The corners are (220,130), (380,130), (220,270)
                            ' and (380,270).
                            neueDaten(0).X = schw.X - wdi
                            neueDaten(0).Y = schw.Y - dti

                            neueDaten(1).X = schw.X + wdi
                            neueDaten(1).Y = neueDaten(0).Y

                            neueDaten(2).X = neueDaten(0).X
                            neueDaten(2).Y = schw.Y + dti

                            neueDaten(3).X = neueDaten(1).X
                            neueDaten(3).Y = neueDaten(2).Y

                            Dim allesOK As Boolean = True
                            For i As Integer = 0 To nCount - 1
                                If ValidateFitting(New PointF(neueDaten(i).X, neueDaten(i).Y)) = False Then
                                    allesOK = False
                                    Exit For
                                End If
                            Next

                            ' All four corners passed; each sibling gets both coordinates and is
                            ' revalidated.
                            If allesOK Then
                                For i As Integer = 0 To nCount - 1
                                    Me._ParentPosition.InputData.AnkerLage(i)._dY = neueDaten(i).Y
                                    Me._ParentPosition.InputData.AnkerLage(i)._dX = neueDaten(i).X
                                    Me._ParentPosition.InputData.AnkerLage(i).IsValid()
                                Next
                                ' The event argument is the current _dY value.
                                RaiseEvent ValueChanged(Me._dY)
                                Me.IsValid()
                            End If

                        ElseIf ParentPosition.InputData.AnkerAnzahl = 3 Then

                            ' Three anchors: stored alone.
                            prop.SetProperty(Me._dY, value)
                            Me.IsValid()

                        End If  'ende nCount Abfrage bei symetrie manuell

                    ElseIf Me._ParentPosition.InputData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.manuell AndAlso Me._ParentPosition.InputData.AnkerSymetrie = cInputData.enAnkerSymetrie.Richtung_Y Then 'ende Vollsymetrie

                        'Symetrie in Y-Richtung bei manueller Eingabe:
                        Dim schw As cPoint3D = Me._ParentPosition.Results.Schwerpunkt
                        ' Richtung_Y: only the row of the edited anchor moves, and both of its
                        ' anchors get the same Y; X stays.
                        Dim nCount As Integer = Me._ParentPosition.InputData.AnkerAnzahl
                        Dim nLageIsSwt As Integer = Me._ParentPosition.InputData.AnkerLage.SelectedIndex

                        If nCount = 4 Then
                            Dim neueDaten As New List(Of cPoint3D) '1. eine Liste
                            For i As Integer = 0 To nCount - 1 '2. hinzufügen der Empty Elemente
                                neueDaten.Add(New cPoint3D)
                            Next
                            'beim Eintragen nur dY-Wert vom Eingabefeld holen: in Y-Richtung:
                            Dim dti As Single = Math.Abs(schw.Y - value)

                            If dti < Me._Randabstand Then
                                Exit Property
                            End If

                            Dim Isok As Boolean = True

                            ' SelectedIndex 0 or 1 moves anchors 0 and 1 to Schwerpunkt.Y - dti,
                            ' and 2 or 3 moves anchors 2 and 3 to Schwerpunkt.Y + dti. Example:
                            ' Schwerpunkt.Y 200 with anchor 0 edited to 130 gives dti 70, so
                            ' anchors 0 and 1 get Y 130.
                            Select Case nLageIsSwt

                                Case 0, 1

                                    ' X values are copied from the current anchors, so the row
                                    ' keeps its columns.
                                    neueDaten(0).X = Me._ParentPosition.InputData.AnkerLage(0)._dX
                                    neueDaten(0).Y = schw.Y - dti

                                    neueDaten(1).X = Me._ParentPosition.InputData.AnkerLage(1)._dX
                                    neueDaten(1).Y = neueDaten(0).Y

                                    For i As Integer = 0 To nCount - 1
                                        If i <> 0 And i <> 1 Then
                                            Continue For
                                        End If

                                        If ValidateFitting(New PointF(neueDaten(i).X, neueDaten(i).Y)) = False Then
                                            Isok = False
                                            Exit For
                                        End If

                                    Next

                                    If Isok Then

                                        For i As Integer = 0 To nCount - 1
                                            If i <> 0 And i <> 1 Then
                                                Continue For
                                            End If

                                            Me._ParentPosition.InputData.AnkerLage(i)._dY = neueDaten(i).Y
                                            Me._ParentPosition.InputData.AnkerLage(i).IsValid()

                                        Next
                                        RaiseEvent ValueChanged(Me._dY)
                                        Me.IsValid()

                                    End If

                                ' Upper row: anchors 2 and 3 go to Schwerpunkt.Y + dti.
                                Case 2, 3

                                    neueDaten(2).X = Me._ParentPosition.InputData.AnkerLage(2)._dX
                                    neueDaten(2).Y = schw.Y + dti

                                    neueDaten(3).X = Me._ParentPosition.InputData.AnkerLage(3)._dX
                                    neueDaten(3).Y = neueDaten(2).Y

                                    For i As Integer = 0 To nCount - 1
                                        If i <> 2 And i <> 3 Then
                                            Continue For
                                        End If

                                        If ValidateFitting(New PointF(neueDaten(i).X, neueDaten(i).Y)) = False Then
                                            Isok = False
                                            Exit For
                                        End If

                                    Next

                                    If Isok Then

                                        For i As Integer = 0 To nCount - 1
                                            If i <> 2 And i <> 3 Then
                                                Continue For
                                            End If

                                            Me._ParentPosition.InputData.AnkerLage(i)._dY = neueDaten(i).Y
                                            Me._ParentPosition.InputData.AnkerLage(i).IsValid()

                                        Next
                                        RaiseEvent ValueChanged(Me._dY)
                                        Me.IsValid()

                                    End If

                            End Select

                        End If  'ende nCount Abfrage

                    ElseIf Me._ParentPosition.InputData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.manuell AndAlso Me._ParentPosition.InputData.AnkerSymetrie = cInputData.enAnkerSymetrie.Richtung_X Then 'ende Symetrie in Y-Richtung

                        'Symetrie in X-Richtung bei manueller Eingabe:
                        Dim schw As cPoint3D = Me._ParentPosition.Results.Schwerpunkt
                        ' Under Richtung_X the Y input sets both rows symmetric about
                        ' Schwerpunkt.Y, and each anchor keeps its X.
                        Dim nCount As Integer = Me._ParentPosition.InputData.AnkerAnzahl
                        Dim nLageIsSwt As Integer = Me._ParentPosition.InputData.AnkerLage.SelectedIndex

                        If nCount = 4 Then
                            Dim neueDaten As New List(Of cPoint3D) '1. eine Liste
                            For i As Integer = 0 To nCount - 1 '2. hinzufügen der Empty Elemente
                                neueDaten.Add(New cPoint3D)
                            Next
                            Dim dti As Single = Math.Abs(schw.Y - value)

                            If dti < Me._Randabstand Then
                                Exit Property
                            End If

                            Dim Isok As Boolean = True

                            ' Example: Schwerpunkt.Y 200 and input 150 give dti 50, putting the
                            ' lower row at 150 and the upper row at 250.
                            neueDaten(0).X = Me._ParentPosition.InputData.AnkerLage(0)._dX
                            neueDaten(0).Y = schw.Y - dti

                            neueDaten(1).X = Me._ParentPosition.InputData.AnkerLage(1)._dX
                            neueDaten(1).Y = neueDaten(0).Y

                            neueDaten(2).X = Me._ParentPosition.InputData.AnkerLage(2)._dX
                            neueDaten(2).Y = schw.Y + dti

                            neueDaten(3).X = Me._ParentPosition.InputData.AnkerLage(3)._dX
                            neueDaten(3).Y = neueDaten(2).Y

                            For i As Integer = 0 To nCount - 1

                                If ValidateFitting(New PointF(neueDaten(i).X, neueDaten(i).Y)) = False Then
                                    Isok = False
                                    Exit For
                                End If

                            Next

                            If Isok Then

                                For i As Integer = 0 To nCount - 1

                                    Me._ParentPosition.InputData.AnkerLage(i)._dY = neueDaten(i).Y
                                    Me._ParentPosition.InputData.AnkerLage(i).IsValid()

                                Next
                                RaiseEvent ValueChanged(Me._dY)
                                Me.IsValid()

                            End If

                        End If  'ende nCount Abfrage


                    Else

                        ' Other combinations store the input alone.
                        prop.SetProperty(Me._dY, value)
                        Me.IsValid()

                    End If

                ' dY is not stored for Platte_Pi. Its Y rows come from RippenGeometrie_Y.Achse(0) in the
                ' dX setter, under Voll symmetry with four anchors.
                Case cInputData.enElementTyp.Platte_Pi

                ' For Wand_Standard any input is replaced by BauteilDicke / 2, so thickness 24
                ' gives Y 12 whatever was typed. That fixed value is stored and revalidated.
                Case cInputData.enElementTyp.Wand_Standard

                    If value = Me._ParentPosition.InputData.Geom_WandStd.Wand.BauteilDicke / 2 Then

                        'nur bei richtigem Wert übernehmen:
                    Else
                        'sonst selbst reparieren:
                        value = Me._ParentPosition.InputData.Geom_WandStd.Wand.BauteilDicke / 2

                    End If

                    prop.SetProperty(Me._dY, value)
                    Me.IsValid()

                ' Balken_Rechteck: Y always becomes half of BauteilBreite.
                Case cInputData.enElementTyp.Balken_Rechteck

                    If value = Me._ParentPosition.InputData.Geom_BalkenRechteck.BauteilBreite / 2 Then

                        'nur bei richtigem Wert übernehmen:

                    Else
                        'sonst selbst reparieren:
                        value = Me._ParentPosition.InputData.Geom_BalkenRechteck.BauteilBreite / 2


                    End If

                    prop.SetProperty(Me._dY, value)
                    Me.IsValid()

                ' Balken_Doppel_T_Traeger: Y becomes half the larger of BreiteOben and
                ' BreiteUnten, so 40 and 30 give 20.
                Case cInputData.enElementTyp.Balken_Doppel_T_Traeger
                    Dim t As cGeometrie_BalkenDoppelTtraeger = Me._ParentPosition.InputData.Geom_BalkenDoppelTtraeger
                    Dim dim_y As Single = Math.Max(t.BreiteOben, t.BreiteUnten)

                    If value = dim_y / 2 Then

                        'nur bei richtigem Wert übernehmen:
                    Else
                        'sonst selbst reparieren:
                        value = dim_y / 2

                    End If
                    t = Nothing

                    prop.SetProperty(Me._dY, value)
                    Me.IsValid()

                ' Balken_Binder follows the same rule as the previous case.
                Case cInputData.enElementTyp.Balken_Binder

                    Dim b As cGeometrie_BalkenBinder = Me._ParentPosition.InputData.Geom_BalkenBinder
                    Dim dim_y As Single = Math.Max(b.BreiteOben, b.BreiteUnten)

                    If value = dim_y / 2 Then

                        'nur bei richtigem Wert übernehmen:
                    Else
                        'sonst selbst reparieren:
                        value = dim_y / 2

                    End If
                    b = Nothing

                    prop.SetProperty(Me._dY, value)
                    Me.IsValid()

                ' Stuetze: Y becomes half of BauteilBreite.
                Case cInputData.enElementTyp.Stuetze

                    If value = Me._ParentPosition.InputData.Geom_Stuetze.BauteilBreite / 2 Then

                        'nur bei richtigem Wert übernehmen:
                    Else
                        'sonst selbst reparieren:
                        value = Me._ParentPosition.InputData.Geom_Stuetze.BauteilBreite / 2

                    End If

                    prop.SetProperty(Me._dY, value)
                    Me.IsValid()

                ' For Rohr, Y depends on AnkerAnordnungsPrinzip; under any principle other than
                ' the two handled below nothing is stored.
                Case cInputData.enElementTyp.Rohr
                    ' Under Rohr_ImScheitel, Y becomes half the outer diameter, e.g. 60 for
                    ' DurchmesserAussen 120.
                    If _ParentPosition.InputData.AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.Rohr_ImScheitel Then

                        If value = Me._ParentPosition.InputData.Geom_Rohr.DurchmesserAussen / 2 Then

                            'nur bei richtigem Wert übernehmen:
                        Else
                            'sonst selbst reparieren:
                            value = Me._ParentPosition.InputData.Geom_Rohr.DurchmesserAussen / 2

                        End If

                        prop.SetProperty(Me._dY, value)
                        Me.IsValid()

                    ElseIf _ParentPosition.InputData.AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.Rohr_ImKaempfer Then

                        ' Under Rohr_ImKaempfer, index 0 is forced to Y 0 and index 1 to the full
                        ' outer diameter. Any other SelectedIndex keeps the input.
                        If _ParentPosition.InputData.AnkerLage.SelectedIndex = 0 Then

                            If value = 0 Then
                                'ok
                            Else
                                value = 0
                            End If

                        ElseIf _ParentPosition.InputData.AnkerLage.SelectedIndex = 1 Then

                            If value = _ParentPosition.InputData.Geom_Rohr.DurchmesserAussen Then
                                'ok
                            Else
                                value = _ParentPosition.InputData.Geom_Rohr.DurchmesserAussen
                            End If

                        End If

                        ' The forced or kept value is stored and revalidated.
                        prop.SetProperty(Me._dY, value)
                        Me.IsValid()
                    End If

                ' SchachtKasten_Rechteckig follows the dX setter with BauteilBreite in place of
                ' BauteilLaenge and the roles of X and Y swapped.
                Case cInputData.enElementTyp.SchachtKasten_Rechteckig 'Schacht Kasten Rechteckig
                    Dim p As cInputData = Me._ParentPosition.InputData

                    If p.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.manuell Then

                        If ValidateCoordQuarter(New PointF(Me._dX, value)) = False Then
                            Exit Property
                        End If

                    End If

                    ' Without a TempLocation the input alone decides the snapping.
                    If TempLocation = New PointF Then

                        Select Case p.AnkerAnordnungsPrinzip

                            Case cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenStirnseitig

                                If value <= p.Geom_SchachtRechteckig.WandDicke Then
                                    'auf mindest-randabstand einrasten:
                                    value = p.Geom_SchachtRechteckig.WandDicke / 2
                                ElseIf value >= p.Geom_SchachtRechteckig.BauteilBreite - p.Geom_SchachtRechteckig.WandDicke AndAlso
                            value <= p.Geom_SchachtRechteckig.BauteilBreite Then
                                    'auf Mindest-Randabstand einrasten:
                                    value = p.Geom_SchachtRechteckig.BauteilBreite - p.Geom_SchachtRechteckig.WandDicke / 2
                                End If

                            ' Anchors already at Y 0 or at BauteilBreite stay there whatever the
                            ' input.
                            Case cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig

                                If _dY = 0 Then
                                    value = 0
                                End If

                                If _dY = p.Geom_SchachtRechteckig.BauteilBreite Then
                                    value = p.Geom_SchachtRechteckig.BauteilBreite
                                End If

                            Case cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen

                                If value < p.Geom_SchachtRechteckig.WandDicke Then
                                    'auf mindest-randabstand einrasten:
                                    value = p.Geom_SchachtRechteckig.WandDicke
                                End If
                                If value > p.Geom_SchachtRechteckig.BauteilBreite - p.Geom_SchachtRechteckig.WandDicke Then
                                    'auf mindest-randabstand einrasten:
                                    value = p.Geom_SchachtRechteckig.BauteilBreite - p.Geom_SchachtRechteckig.WandDicke
                                End If

                            Case cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleAussen

                        End Select

                    Else

                        Select Case p.AnkerAnordnungsPrinzip

                            Case cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenStirnseitig

                                If value <= p.Geom_SchachtRechteckig.WandDicke Then
                                    'auf mindest-randabstand einrasten:
                                    value = p.Geom_SchachtRechteckig.WandDicke / 2
                                ElseIf value >= p.Geom_SchachtRechteckig.BauteilBreite - p.Geom_SchachtRechteckig.WandDicke AndAlso
                                    value <= p.Geom_SchachtRechteckig.BauteilBreite Then
                                    'auf Mindest-Randabstand einrasten:
                                    value = p.Geom_SchachtRechteckig.BauteilBreite - p.Geom_SchachtRechteckig.WandDicke / 2
                                Else
                                    'Neues Eintragen in X-Richtung ermöglichen:

                                    If TempLocation.X <= p.Geom_SchachtRechteckig.WandDicke Or (TempLocation.X >= p.Geom_SchachtRechteckig.BauteilLaenge - p.Geom_SchachtRechteckig.WandDicke AndAlso TempLocation.X <= p.Geom_SchachtRechteckig.BauteilLaenge) Then
                                    Else
                                        ' An input within WandDicke of neither Y = 0 nor
                                        ' BauteilBreite is accepted only if TempLocation.X lies
                                        ' within WandDicke of X = 0 or of BauteilLaenge. Otherwise
                                        ' the setter returns without storing.
                                        Return
                                    End If

                                End If

                            ' Under InWaendenWandseitig the Y face (0 for Num 1 and 2,
                            ' BauteilBreite for Num 3 and 4) is compared with the X face measured
                            ' from TempLocation.X (0 for Num 1 and 3, BauteilLaenge for Num 2 and
                            ' 4). Y snaps to its face when that one is nearer.
                            Case cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig

                                Dim rand As Single = 0
                                Dim distNew As Single = 0

                                ' Example for Num 1: input 20 with TempLocation.X 35 gives 20 <
                                ' 35, so Y becomes 0.
                                If _Num = 1 Then

                                    rand = Math.Abs(TempLocation.X - 0)
                                    distNew = Math.Abs(value - 0)

                                    If distNew < rand Then
                                        'einrasten auf nächste Position:
                                        value = 0
                                    End If

                                ElseIf _Num = 2 Then

                                    rand = Math.Abs(TempLocation.X - p.Geom_SchachtRechteckig.BauteilLaenge)
                                    distNew = Math.Abs(value - 0)

                                    If distNew < rand Then
                                        'einrasten auf nächste Position:
                                        value = 0
                                    End If

                                ElseIf _Num = 3 Then

                                    rand = Math.Abs(TempLocation.X - 0)
                                    distNew = Math.Abs(value - p.Geom_SchachtRechteckig.BauteilBreite)

                                    If distNew < rand Then
                                        'einrasten auf nächste Position:
                                        value = p.Geom_SchachtRechteckig.BauteilBreite
                                    End If

                                ElseIf _Num = 4 Then

                                    rand = Math.Abs(TempLocation.X - p.Geom_SchachtRechteckig.BauteilLaenge)
                                    distNew = Math.Abs(value - p.Geom_SchachtRechteckig.BauteilBreite)

                                    If distNew < rand Then
                                        'einrasten auf nächste Position:
                                        value = p.Geom_SchachtRechteckig.BauteilBreite
                                    End If

                                End If

                            Case cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen

                                If value < p.Geom_SchachtRechteckig.WandDicke Then
                                    'auf mindest-randabstand einrasten:
                                    value = p.Geom_SchachtRechteckig.WandDicke
                                End If
                                If value > p.Geom_SchachtRechteckig.BauteilBreite - p.Geom_SchachtRechteckig.WandDicke Then
                                    'auf mindest-randabstand einrasten:
                                    value = p.Geom_SchachtRechteckig.BauteilBreite - p.Geom_SchachtRechteckig.WandDicke
                                End If

                            Case cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleAussen

                        End Select

                    End If

                    ' Same eccentricity test as in the dX setter.
                    Dim difX As Single = Math.Abs(p.Geom_SchachtRechteckig.BauteilLaenge / 2 - _ParentPosition.Results.Schwerpunkt.X)
                    Dim difY As Single = Math.Abs(p.Geom_SchachtRechteckig.BauteilBreite / 2 - _ParentPosition.Results.Schwerpunkt.Y)
                    If p.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.manuell Then

                        If difX > 0.01 Or difY > 0.01 Then

                            Select Case p.AnkerAnordnungsPrinzip

                                Case cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenStirnseitig

                                    ' An anchor at its WandDicke/2 row position selects
                                    ' Richtung_Y, any other position Richtung_X. Num 1 and 2 sit
                                    ' at WandDicke/2 and Num 3 and 4 at BauteilBreite -
                                    ' WandDicke/2. The assignment precedes the symmetry branches
                                    ' below.
                                    If (_Num = 1 And value = p.Geom_SchachtRechteckig.WandDicke / 2) Or (_Num = 2 And value = p.Geom_SchachtRechteckig.WandDicke / 2) Or
                                        (_Num = 3 And value = p.Geom_SchachtRechteckig.BauteilBreite - p.Geom_SchachtRechteckig.WandDicke / 2) Or (_Num = 4 And
                                    value = p.Geom_SchachtRechteckig.BauteilBreite - p.Geom_SchachtRechteckig.WandDicke / 2) Then
                                        _ParentPosition.InputData.AnkerSymetrie = cInputData.enAnkerSymetrie.Richtung_Y
                                    Else
                                        _ParentPosition.InputData.AnkerSymetrie = cInputData.enAnkerSymetrie.Richtung_X
                                    End If

                                Case cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig '25.09.2016

                                    ' The same rule applies under InWaendenWandseitig, with the
                                    ' faces Y = 0 and Y = BauteilBreite.
                                    If (_Num = 1 And value = 0) Or (_Num = 2 And value = 0) Or (_Num = 3 And value = p.Geom_SchachtRechteckig.BauteilBreite) Or (_Num = 4 And
                                    value = p.Geom_SchachtRechteckig.BauteilBreite) Then
                                        _ParentPosition.InputData.AnkerSymetrie = cInputData.enAnkerSymetrie.Richtung_Y
                                    Else
                                        _ParentPosition.InputData.AnkerSymetrie = cInputData.enAnkerSymetrie.Richtung_X
                                    End If

                            End Select

                        End If

                    End If

                    ' Full symmetry as for the Platte types.
                    If _ParentPosition.InputData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.manuell AndAlso _ParentPosition.InputData.AnkerSymetrie = cInputData.enAnkerSymetrie.Voll Then  'nur bei manueller Eingabe

                        Dim schw As cPoint3D = Me._ParentPosition.Results.Schwerpunkt
                        Dim nCount As Integer = Me._ParentPosition.InputData.AnkerAnzahl
                        Dim nLageIsSwt As Integer = Me._ParentPosition.InputData.AnkerLage.SelectedIndex

                        If nCount = 4 Then

                            Dim neueDaten As New List(Of cPoint3D) '1. eine Liste

                            For i As Integer = 0 To nCount - 1 '2. hinzufügen der Empty Elemente
                                neueDaten.Add(New cPoint3D)
                            Next

                            'beim Eintragen nur dY-Wert vom Eingabefeld holen:
                            Dim wdi As Single = Math.Abs(schw.X - Me._dX)
                            Dim dti As Single = Math.Abs(schw.Y - value)

                            If dti < Me._Randabstand Then
                                Exit Property
                            End If
                            neueDaten(0).X = schw.X - wdi
                            neueDaten(0).Y = schw.Y - dti

                            neueDaten(1).X = schw.X + wdi
                            neueDaten(1).Y = neueDaten(0).Y

                            neueDaten(2).X = neueDaten(0).X
                            neueDaten(2).Y = schw.Y + dti

                            neueDaten(3).X = neueDaten(1).X
                            neueDaten(3).Y = neueDaten(2).Y

                            Dim allesOK As Boolean = True
                            For i As Integer = 0 To nCount - 1
                                If ValidateFitting(New PointF(neueDaten(i).X, neueDaten(i).Y)) = False Then
                                    allesOK = False
                                    Exit For
                                End If
                            Next

                            If allesOK Then
                                For i As Integer = 0 To nCount - 1
                                    Me._ParentPosition.InputData.AnkerLage(i)._dY = neueDaten(i).Y
                                    Me._ParentPosition.InputData.AnkerLage(i)._dX = neueDaten(i).X
                                    Me._ParentPosition.InputData.AnkerLage(i).IsValid()
                                Next
                                RaiseEvent ValueChanged(Me._dY)
                                Me.IsValid()
                            End If

                        ElseIf ParentPosition.InputData.AnkerAnzahl = 3 Then

                            prop.SetProperty(Me._dY, value)
                            Me.IsValid()

                        End If  'ende nCount Abfrage bei symetrie manuell

                    ElseIf Me._ParentPosition.InputData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.manuell AndAlso Me._ParentPosition.InputData.AnkerSymetrie = cInputData.enAnkerSymetrie.Richtung_Y Then 'ende Vollsymetrie

                        'Symetrie in Y-Richtung bei manueller Eingabe:
                        Dim schw As cPoint3D = Me._ParentPosition.Results.Schwerpunkt
                        ' dim_y holds the smaller X distance of anchors 0 and 1 from Schwerpunkt.X
                        ' and serves as the half-width of the rebuilt columns.
                        Dim dim_y As Single = Math.Min(Math.Abs(schw.X - p.AnkerLage(0).dX), Math.Abs(schw.X - p.AnkerLage(1).dX))

                        Select Case p.AnkerAnordnungsPrinzip

                            Case cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenStirnseitig

                                If (_Num = 1 And value = p.Geom_SchachtRechteckig.WandDicke / 2) Or (_Num = 2 And value = p.Geom_SchachtRechteckig.WandDicke / 2) Or
                                    (_Num = 3 And value = p.Geom_SchachtRechteckig.BauteilBreite - p.Geom_SchachtRechteckig.WandDicke / 2) Or (_Num = 4 And
                                value = p.Geom_SchachtRechteckig.BauteilBreite - p.Geom_SchachtRechteckig.WandDicke / 2) Then

                                    ' On a snapped position all four anchors are laid out: rows at
                                    ' WandDicke/2 and BauteilBreite - WandDicke/2, columns at
                                    ' Schwerpunkt.X -/+ dim_y. BauteilBreite 300 and WandDicke 20
                                    ' give rows at 10 and 290.
                                    p.AnkerLage(0)._dY = p.Geom_SchachtRechteckig.WandDicke / 2
                                    p.AnkerLage(1)._dY = p.AnkerLage(0)._dY

                                    p.AnkerLage(2)._dY = p.Geom_SchachtRechteckig.BauteilBreite - p.Geom_SchachtRechteckig.WandDicke / 2
                                    p.AnkerLage(3)._dY = p.AnkerLage(2)._dY

                                    p.AnkerLage(0)._dX = schw.X - dim_y
                                    p.AnkerLage(1)._dX = schw.X + dim_y

                                    p.AnkerLage(2)._dX = p.AnkerLage(0)._dX
                                    p.AnkerLage(3)._dX = p.AnkerLage(1)._dX
                                    ' Layout done; the row logic below is skipped.
                                    Exit Property

                                End If

                            Case cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig '25.09.2016

                                ' The same layout applies under InWaendenWandseitig, with rows at
                                ' Y = 0 and Y = BauteilBreite.
                                If (_Num = 1 And value = 0) Or (_Num = 2 And value = 0) Or (_Num = 3 And value = p.Geom_SchachtRechteckig.BauteilBreite) Or (_Num = 4 And value = p.Geom_SchachtRechteckig.BauteilBreite) Then

                                    p.AnkerLage(0)._dY = 0
                                    p.AnkerLage(1)._dY = p.AnkerLage(0)._dY

                                    p.AnkerLage(2)._dY = p.Geom_SchachtRechteckig.BauteilBreite
                                    p.AnkerLage(3)._dY = p.AnkerLage(2)._dY

                                    p.AnkerLage(0)._dX = schw.X - dim_y
                                    p.AnkerLage(1)._dX = schw.X + dim_y

                                    p.AnkerLage(2)._dX = p.AnkerLage(0)._dX
                                    p.AnkerLage(3)._dX = p.AnkerLage(1)._dX
                                    Exit Property

                                End If

                        End Select

                        Dim nCount As Integer = Me._ParentPosition.InputData.AnkerAnzahl
                        Dim nLageIsSwt As Integer = Me._ParentPosition.InputData.AnkerLage.SelectedIndex

                        If nCount = 4 Then
                            Dim neueDaten As New List(Of cPoint3D) '1. eine Liste
                            For i As Integer = 0 To nCount - 1 '2. hinzufügen der Empty Elemente
                                neueDaten.Add(New cPoint3D)
                            Next
                            'beim Eintragen nur dY-Wert vom Eingabefeld holen: in Y-Richtung:
                            Dim wdi As Single = Math.Abs(schw.Y - value)

                            ' wdi holds a Y distance here; rows nearer than Randabstand to
                            ' Schwerpunkt.Y are refused.
                            If wdi < Me._Randabstand Then
                                Exit Property
                            End If

                            Dim Isok As Boolean = True

                            ' 0 or 1 moves the row of anchors 0 and 1; 2 or 3 moves the row of
                            ' anchors 2 and 3.
                            Select Case nLageIsSwt

                                Case 0, 1

                                    neueDaten(0).X = Me._ParentPosition.InputData.AnkerLage(0)._dX
                                    neueDaten(0).Y = schw.Y - wdi

                                    neueDaten(1).X = Me._ParentPosition.InputData.AnkerLage(1)._dX
                                    neueDaten(1).Y = neueDaten(0).Y

                                    For i As Integer = 0 To nCount - 1

                                        If i <> 0 And i <> 1 Then
                                            Continue For
                                        End If

                                        If ValidateFitting(New PointF(neueDaten(i).X, neueDaten(i).Y)) = False Then
                                            Isok = False
                                            Exit For
                                        End If

                                    Next

                                    If Isok Then

                                        For i As Integer = 0 To nCount - 1

                                            If i <> 0 And i <> 1 Then
                                                Continue For
                                            End If

                                            Me._ParentPosition.InputData.AnkerLage(i)._dY = neueDaten(i).Y
                                            Me._ParentPosition.InputData.AnkerLage(i).IsValid()

                                        Next
                                        RaiseEvent ValueChanged(Me._dY)
                                        Me.IsValid()

                                    End If

                                Case 2, 3

                                    neueDaten(2).X = Me._ParentPosition.InputData.AnkerLage(2)._dX
                                    neueDaten(2).Y = schw.Y + wdi

                                    neueDaten(3).X = Me._ParentPosition.InputData.AnkerLage(3)._dX
                                    neueDaten(3).Y = neueDaten(2).Y

                                    For i As Integer = 0 To nCount - 1
                                        If i <> 2 And i <> 3 Then
                                            Continue For
                                        End If

                                        If ValidateFitting(New PointF(neueDaten(i).X, neueDaten(i).Y)) = False Then
                                            Isok = False
                                            Exit For
                                        End If

                                    Next

                                    If Isok Then

                                        For i As Integer = 0 To nCount - 1
                                            If i <> 2 And i <> 3 Then
                                                Continue For
                                            End If

                                            Me._ParentPosition.InputData.AnkerLage(i)._dY = neueDaten(i).Y
                                            Me._ParentPosition.InputData.AnkerLage(i).IsValid()

                                        Next
                                        RaiseEvent ValueChanged(Me._dY)
                                        Me.IsValid()

                                    End If

                            End Select

                        End If  'ende nCount Abfrage

                    ElseIf Me._ParentPosition.InputData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.manuell AndAlso Me._ParentPosition.InputData.AnkerSymetrie = cInputData.enAnkerSymetrie.Richtung_X Then 'ende Symetrie in Y-Richtung

                        'Symetrie in X-Richtung bei manueller Eingabe:
                        Dim schw As cPoint3D = Me._ParentPosition.Results.Schwerpunkt
                        ' Richtung_X: both rows are set symmetric about Schwerpunkt.Y from the one
                        ' input.
                        Dim nCount As Integer = Me._ParentPosition.InputData.AnkerAnzahl
                        Dim nLageIsSwt As Integer = Me._ParentPosition.InputData.AnkerLage.SelectedIndex

                        If nCount = 4 Then
                            Dim neueDaten As New List(Of cPoint3D) '1. eine Liste
                            For i As Integer = 0 To nCount - 1 '2. hinzufügen der Empty Elemente
                                neueDaten.Add(New cPoint3D)
                            Next
                            Dim dti As Single = Math.Abs(schw.Y - value)

                            If dti < Me._Randabstand Then
                                Exit Property
                            End If

                            Dim Isok As Boolean = True

                            neueDaten(0).X = Me._ParentPosition.InputData.AnkerLage(0)._dX
                            neueDaten(0).Y = schw.Y - dti

                            neueDaten(1).X = Me._ParentPosition.InputData.AnkerLage(1)._dX
                            neueDaten(1).Y = neueDaten(0).Y

                            neueDaten(2).X = Me._ParentPosition.InputData.AnkerLage(2)._dX
                            neueDaten(2).Y = schw.Y + dti

                            neueDaten(3).X = Me._ParentPosition.InputData.AnkerLage(3)._dX
                            neueDaten(3).Y = neueDaten(2).Y

                            For i As Integer = 0 To nCount - 1

                                If ValidateFitting(New PointF(neueDaten(i).X, neueDaten(i).Y)) = False Then
                                    Isok = False
                                    Exit For
                                End If

                            Next

                            If Isok Then

                                For i As Integer = 0 To nCount - 1

                                    Me._ParentPosition.InputData.AnkerLage(i)._dY = neueDaten(i).Y
                                    Me._ParentPosition.InputData.AnkerLage(i).IsValid()

                                Next
                                RaiseEvent ValueChanged(Me._dY)
                                Me.IsValid()

                            End If


                        End If  'ende nCount Abfrage


                    Else

                        ' Other combinations store the input alone.
                        prop.SetProperty(Me._dY, value)
                        Me.IsValid()

                    End If

                ' SchachtKasten_Rund follows the Platte rules without snapping.
                Case cInputData.enElementTyp.SchachtKasten_Rund
                    Dim p As cInputData = Me._ParentPosition.InputData
                    ' Under the two InWaenden principles this setter returns at once, so dY keeps
                    ' its value.
                    If p.AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenStirnseitig Or p.AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig Then
                        'nur per Eingabe erlaubt
                        Exit Property
                    End If


                    If p.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.manuell Then
                        'nur prüfen wenn von Hand gezeichnet! (bei manueller Eingabe lassen!

                        If ValidateCoordQuarter(New PointF(Me._dX, value)) = False Then
                            Exit Property
                        End If

                    End If


                    ' Full symmetry with four anchors rebuilds the centred rectangle from the
                    ' current X and the new Y.
                    If _ParentPosition.InputData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.manuell AndAlso _ParentPosition.InputData.AnkerSymetrie = cInputData.enAnkerSymetrie.Voll Then  'nur bei manueller Eingabe

                        Dim schw As cPoint3D = Me._ParentPosition.Results.Schwerpunkt
                        Dim nCount As Integer = Me._ParentPosition.InputData.AnkerAnzahl
                        Dim nLageIsSwt As Integer = Me._ParentPosition.InputData.AnkerLage.SelectedIndex

                        If nCount = 4 Then

                            Dim neueDaten As New List(Of cPoint3D) '1. eine Liste

                            For i As Integer = 0 To nCount - 1 '2. hinzufügen der Empty Elemente
                                neueDaten.Add(New cPoint3D)
                            Next

                            'beim Eintragen nur dY-Wert vom Eingabefeld holen:

                            Dim wdi As Single = Math.Abs(schw.X - Me._dX)
                            Dim dti As Single = Math.Abs(schw.Y - value)

                            If dti < Me._Randabstand Then
                                Exit Property
                            End If
                            neueDaten(0).X = schw.X - wdi
                            neueDaten(0).Y = schw.Y - dti

                            neueDaten(1).X = schw.X + wdi
                            neueDaten(1).Y = neueDaten(0).Y

                            neueDaten(2).X = neueDaten(0).X
                            neueDaten(2).Y = schw.Y + dti

                            neueDaten(3).X = neueDaten(1).X
                            neueDaten(3).Y = neueDaten(2).Y

                            Dim allesOK As Boolean = True
                            For i As Integer = 0 To nCount - 1
                                If ValidateFitting(New PointF(neueDaten(i).X, neueDaten(i).Y)) = False Then
                                    allesOK = False
                                    Exit For
                                End If
                            Next

                            If allesOK Then
                                For i As Integer = 0 To nCount - 1
                                    Me._ParentPosition.InputData.AnkerLage(i)._dY = neueDaten(i).Y
                                    Me._ParentPosition.InputData.AnkerLage(i)._dX = neueDaten(i).X
                                    Me._ParentPosition.InputData.AnkerLage(i).IsValid()
                                Next
                                RaiseEvent ValueChanged(Me._dY)
                                Me.IsValid()
                            End If

                        ElseIf _ParentPosition.InputData.AnkerAnzahl = 3 Then

                            prop.SetProperty(Me._dY, value)
                            Me.IsValid()

                        End If  'ende nCount Abfrage bei symetrie manuell

                    ElseIf Me._ParentPosition.InputData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.manuell AndAlso Me._ParentPosition.InputData.AnkerSymetrie = cInputData.enAnkerSymetrie.Richtung_Y Then 'ende Vollsymetrie

                        'Symetrie in Y-Richtung bei manueller Eingabe:
                        Dim schw As cPoint3D = Me._ParentPosition.Results.Schwerpunkt
                        Dim dim_y As Single = Math.Min(Math.Abs(schw.X - p.AnkerLage(0).dX), Math.Abs(schw.X - p.AnkerLage(1).dX))


                        Dim nCount As Integer = Me._ParentPosition.InputData.AnkerAnzahl
                        Dim nLageIsSwt As Integer = Me._ParentPosition.InputData.AnkerLage.SelectedIndex

                        ' Row rule for Richtung_Y, with wdi holding the Y distance.
                        If nCount = 4 Then
                            Dim neueDaten As New List(Of cPoint3D) '1. eine Liste
                            For i As Integer = 0 To nCount - 1 '2. hinzufügen der Empty Elemente
                                neueDaten.Add(New cPoint3D)
                            Next
                            'beim Eintragen nur dY-Wert vom Eingabefeld holen: in Y-Richtung:
                            Dim wdi As Single = Math.Abs(schw.Y - value)

                            If wdi < Me._Randabstand Then
                                Exit Property
                            End If

                            Dim Isok As Boolean = True

                            Select Case nLageIsSwt

                                Case 0, 1

                                    neueDaten(0).X = Me._ParentPosition.InputData.AnkerLage(0)._dX
                                    neueDaten(0).Y = schw.Y - wdi

                                    neueDaten(1).X = Me._ParentPosition.InputData.AnkerLage(1)._dX
                                    neueDaten(1).Y = neueDaten(0).Y

                                    For i As Integer = 0 To nCount - 1

                                        If i <> 0 And i <> 1 Then
                                            Continue For
                                        End If

                                        If ValidateFitting(New PointF(neueDaten(i).X, neueDaten(i).Y)) = False Then
                                            Isok = False
                                            Exit For
                                        End If

                                    Next

                                    If Isok Then

                                        For i As Integer = 0 To nCount - 1

                                            If i <> 0 And i <> 1 Then
                                                Continue For
                                            End If

                                            Me._ParentPosition.InputData.AnkerLage(i)._dY = neueDaten(i).Y
                                            Me._ParentPosition.InputData.AnkerLage(i).IsValid()

                                        Next
                                        RaiseEvent ValueChanged(Me._dY)
                                        Me.IsValid()

                                    End If

                                Case 2, 3

                                    neueDaten(2).X = Me._ParentPosition.InputData.AnkerLage(2)._dX
                                    neueDaten(2).Y = schw.Y + wdi

                                    neueDaten(3).X = Me._ParentPosition.InputData.AnkerLage(3)._dX
                                    neueDaten(3).Y = neueDaten(2).Y

                                    For i As Integer = 0 To nCount - 1
                                        If i <> 2 And i <> 3 Then
                                            Continue For
                                        End If

                                        If ValidateFitting(New PointF(neueDaten(i).X, neueDaten(i).Y)) = False Then
                                            Isok = False
                                            Exit For
                                        End If

                                    Next

                                    If Isok Then

                                        For i As Integer = 0 To nCount - 1
                                            If i <> 2 And i <> 3 Then
                                                Continue For
                                            End If

                                            Me._ParentPosition.InputData.AnkerLage(i)._dY = neueDaten(i).Y
                                            Me._ParentPosition.InputData.AnkerLage(i).IsValid()

                                        Next
                                        RaiseEvent ValueChanged(Me._dY)
                                        Me.IsValid()

                                    End If

                            End Select

                        End If  'ende nCount Abfrage

                    ElseIf Me._ParentPosition.InputData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.manuell AndAlso Me._ParentPosition.InputData.AnkerSymetrie = cInputData.enAnkerSymetrie.Richtung_X Then 'ende Symetrie in Y-Richtung

                        'Symetrie in X-Richtung bei manueller Eingabe:
                        Dim schw As cPoint3D = Me._ParentPosition.Results.Schwerpunkt
                        Dim nCount As Integer = Me._ParentPosition.InputData.AnkerAnzahl
                        Dim nLageIsSwt As Integer = Me._ParentPosition.InputData.AnkerLage.SelectedIndex

                        ' Richtung_X: both rows are set symmetric about Schwerpunkt.Y.
                        If nCount = 4 Then
                            Dim neueDaten As New List(Of cPoint3D) '1. eine Liste
                            For i As Integer = 0 To nCount - 1 '2. hinzufügen der Empty Elemente
                                neueDaten.Add(New cPoint3D)
                            Next
                            Dim dti As Single = Math.Abs(schw.Y - value)

                            If dti < Me._Randabstand Then
                                Exit Property
                            End If

                            Dim Isok As Boolean = True

                            neueDaten(0).X = Me._ParentPosition.InputData.AnkerLage(0)._dX
                            neueDaten(0).Y = schw.Y - dti

                            neueDaten(1).X = Me._ParentPosition.InputData.AnkerLage(1)._dX
                            neueDaten(1).Y = neueDaten(0).Y

                            neueDaten(2).X = Me._ParentPosition.InputData.AnkerLage(2)._dX
                            neueDaten(2).Y = schw.Y + dti

                            neueDaten(3).X = Me._ParentPosition.InputData.AnkerLage(3)._dX
                            neueDaten(3).Y = neueDaten(2).Y

                            For i As Integer = 0 To nCount - 1

                                If ValidateFitting(New PointF(neueDaten(i).X, neueDaten(i).Y)) = False Then
                                    Isok = False
                                    Exit For
                                End If

                            Next

                            If Isok Then

                                For i As Integer = 0 To nCount - 1

                                    Me._ParentPosition.InputData.AnkerLage(i)._dY = neueDaten(i).Y
                                    Me._ParentPosition.InputData.AnkerLage(i).IsValid()

                                Next
                                RaiseEvent ValueChanged(Me._dY)
                                Me.IsValid()

                            End If


                        End If  'ende nCount Abfrage


                    Else

                        ' Other combinations store the input alone.
                        prop.SetProperty(Me._dY, value)
                        Me.IsValid()

                    End If

            End Select

        End Set

    End Property

    ''' <summary>
    ''' dZ is a depth checked against BauteilDicke. For Stuetze with two anchors and for both
    ''' SchachtKasten types, an accepted depth is copied to every anchor. For Stuetze with other
    ''' counts and for types without a Case, dZ becomes 0 whatever the input.
    ''' </summary>
    Public Property dZ As Single
        Get
            Return Me._dZ
        End Get
        Set(ByVal value As Single)
            Dim nCount As Integer = Me._ParentPosition.InputData.AnkerAnzahl
            Dim nLageIsSwt As Integer = Me._ParentPosition.InputData.AnkerLage.SelectedIndex

            Select Case Me._ParentPosition.InputData.ElementTyp

                Case cInputData.enElementTyp.Balken_Binder
                    Me._dZ = Me._dZ

                Case cInputData.enElementTyp.Stuetze

                    If _ParentPosition.InputData.AnkerAnzahl = 2 Then

                        ' The accepted range runs from 0.667 * BauteilDicke up to BauteilDicke -
                        ' Randabstand. With BauteilDicke 30 and Randabstand 5, 22 is taken, while
                        ' 20 (below 20.01) and 26 (above 25) are refused without notice.
                        If value > _ParentPosition.InputData.Geom_Stuetze.BauteilDicke - Me._Randabstand OrElse value < 0.667 * _ParentPosition.InputData.Geom_Stuetze.BauteilDicke Then
                            Exit Property
                        Else

                            ' The depth is written to every anchor's field directly, this one
                            ' included if it is an AnkerLage entry; no IsValid runs here.
                            For i As Integer = 0 To _ParentPosition.InputData.AnkerAnzahl - 1
                                _ParentPosition.InputData.AnkerLage(i)._dZ = value
                            Next
                            ' The event carries this anchor's _dZ after the loop.
                            RaiseEvent ValueChanged(Me._dZ)

                        End If
                    Else
                        ' With any count other than two, the depth is reset to 0.
                        Me._dZ = 0
                    End If

                ' Same range and copy rule, with the Geom_SchachtRechteckig thickness.
                Case cInputData.enElementTyp.SchachtKasten_Rechteckig
                    'aus ankerlagen_addLocations

                    If value > _ParentPosition.InputData.Geom_SchachtRechteckig.BauteilDicke - Me._Randabstand OrElse value < 0.667 * _ParentPosition.InputData.Geom_SchachtRechteckig.BauteilDicke Then
                        Exit Property
                    Else

                        For i As Integer = 0 To _ParentPosition.InputData.AnkerAnzahl - 1
                            _ParentPosition.InputData.AnkerLage(i)._dZ = value
                        Next
                        RaiseEvent ValueChanged(Me._dZ)

                    End If

                ' Same range and copy rule, with the Geom_SchachtRund thickness.
                Case cInputData.enElementTyp.SchachtKasten_Rund

                    If value > _ParentPosition.InputData.Geom_SchachtRund.BauteilDicke - Me._Randabstand OrElse value < 0.667 * _ParentPosition.InputData.Geom_SchachtRund.BauteilDicke Then
                        Exit Property
                    Else

                        For i As Integer = 0 To _ParentPosition.InputData.AnkerAnzahl - 1
                            _ParentPosition.InputData.AnkerLage(i)._dZ = value
                        Next
                        RaiseEvent ValueChanged(Me._dZ)

                    End If


                ' Every type without a Case here has dZ forced to 0.
                Case Else
                    Me._dZ = 0

            End Select

        End Set
    End Property


    ''' <summary>
    ''' Changing Randabstand widens or narrows every allowed area at once, so the anchor is
    ''' revalidated right after the write. Negative values are ignored.
    ''' </summary>
    Public Property Randabstand As Single
        Get
            Return Me._Randabstand
        End Get
        Set(ByVal value As Single)
            If value < 0 Then
                Exit Property
            End If

            prop.SetProperty(Me._Randabstand, value)
            Me.IsValid()

        End Set
    End Property

    ''' <summary>
    ''' Stores the flag as given; the next IsValid call overwrites it.
    ''' </summary>
    Public Property Valid As Boolean
        Get
            Return Me._Valid
        End Get
        Set(ByVal value As Boolean)
            prop.SetProperty(Me._Valid, value)
        End Set
    End Property

    ''' <summary>
    ''' Assigning a parent recomputes Valid against that parent's geometry at once; assigning
    ''' Nothing leaves Valid as it was, since IsValid stops early then.
    ''' </summary>
    Public Property ParentPosition As cDataElement
        Get
            Return Me._ParentPosition
        End Get
        Set(value As cDataElement)
            Me._ParentPosition = value
            Me.IsValid()
        End Set
    End Property

    ''' <summary>
    ''' One cProperty per anchor. Its event is attached and detached by AddEventHandlers and
    ''' RemoveEventHandlers, not by a Handles clause.
    ''' </summary>
    Protected WithEvents prop As New cProperty
    ''' <summary>
    ''' Re-raises the helper's event with the helper's sender unchanged.
    ''' </summary>
    Protected Sub Property_ValueChanged(sender As Object)
        RaiseEvent ValueChanged(sender)
    End Sub

    ''' <summary>
    ''' Shared, so one event serves all anchors and a listener hears every anchor's changes. The
    ''' argument is a coordinate value or the helper's sender, never the anchor itself.
    ''' </summary>
    Public Shared Event ValueChanged(sender As Object)

    '-------------------Methoden-------------------'---------------------------------------------------
    ' ''' anchor coord check
    Public Function ValidateCoordQuarter(ptAnchor As PointF) As Boolean

        'dimensions & coordinates
        Dim eIP As cInputData = _ParentPosition.InputData

        ' Tests whether a candidate point lies on the correct side of Schwerpunkt, and of
        ' neighbouring anchors, for the anchor at AnkerLage.SelectedIndex, with Randabstand as the
        ' minimum gap. Combinations of ElementTyp and AnkerAnzahl without a rule fall through to
        ' True. Unlisted element types and indices give False, and nothing is changed.
        Dim Schwerp As cPoint3D = Me._ParentPosition.Results.Schwerpunkt

        Dim AnchorLageIst As Integer = Me._ParentPosition.InputData.AnkerLage.SelectedIndex
        Dim AnchorCount As Integer = Me._ParentPosition.InputData.AnkerAnzahl

        Select Case eIP.ElementTyp

            Case cInputData.enElementTyp.Platte_Standard, cInputData.enElementTyp.Platte_Pi, cInputData.enElementTyp.Platte_Kassettendecke, cInputData.enElementTyp.SchachtKasten_Rund, cInputData.enElementTyp.SchachtKasten_Rechteckig

                ' The Platte and SchachtKasten types are tested only with four anchors; any other
                ' count falls through to True.
                If AnchorCount = 4 Then

                    Select Case AnchorLageIst

                        ' Example: Schwerpunkt (300, 200) and Randabstand 15. For index 0 the
                        ' point (220, 150) passes because 220 < 285 and 150 < 185, while (290,
                        ' 150) fails.
                        Case 0 'unten links
                            If ptAnchor.X < Schwerp.X - Me._Randabstand AndAlso ptAnchor.Y < Schwerp.Y - Me._Randabstand Then
                                Return True
                            Else
                                Return False
                            End If

                        ' Index 1 needs a larger X and a smaller Y, index 2 a smaller X and a
                        ' larger Y, and index 3 both larger, each by more than Randabstand.
                        Case 1 'rechts unten
                            If ptAnchor.X > Schwerp.X + Me._Randabstand AndAlso ptAnchor.Y < Schwerp.Y - Me._Randabstand Then
                                Return True
                            Else
                                Return False
                            End If

                        Case 2 'links oben
                            If ptAnchor.X < Schwerp.X - Me._Randabstand AndAlso ptAnchor.Y > Schwerp.Y + Me._Randabstand Then
                                Return True
                            Else
                                Return False
                            End If

                        Case 3 'rechts oben
                            If ptAnchor.X > Schwerp.X + Me._Randabstand AndAlso ptAnchor.Y > Schwerp.Y + Me._Randabstand Then
                                Return True
                            Else
                                Return False
                            End If

                        Case Else
                            Return False
                    End Select


                End If


            Case cInputData.enElementTyp.Wand_Standard, cInputData.enElementTyp.Balken_Rechteck, cInputData.enElementTyp.Balken_Doppel_T_Traeger, cInputData.enElementTyp.Balken_Binder, cInputData.enElementTyp.Stuetze, cInputData.enElementTyp.Rohr

                ' A single anchor is not restricted; the empty branch falls through to True.
                If AnchorCount = 1 Then
                    'wenn nur ein Anker, muss er bei Eintrag per Eingabe immer passen --> deshalb immer true

                ElseIf AnchorCount = 2 Then

                    ' With two anchors, index 0 must lie more than Randabstand left of
                    ' Schwerpunkt.X and index 1 more than Randabstand right of it.
                    Select Case AnchorLageIst

                        Case 0 'links
                            If ptAnchor.X < Schwerp.X - Me._Randabstand Then
                                Return True
                            Else
                                Return False
                            End If

                        Case 1 'rechts
                            If ptAnchor.X > Schwerp.X + Me._Randabstand Then
                                Return True
                            Else
                                Return False
                            End If

                        Case Else
                            Return False

                    End Select
                ElseIf AnchorCount = 4 Then

                    ' Four anchors are ordered along X using the neighbours' current dX: 0 and 1
                    ' lie left of Schwerpunkt, 2 and 3 right, each at least Randabstand from its
                    ' neighbour.
                    Select Case AnchorLageIst

                        Case 0 'lu
                            If ptAnchor.X < _ParentPosition.InputData.AnkerLage(1).dX - Me._Randabstand Then
                                Return True
                            Else
                                Return False
                            End If

                        ' Example: anchor 0 at 100, Schwerpunkt.X 500 and Randabstand 15 let index
                        ' 1 take X strictly between 115 and 485.
                        Case 1 'ru
                            If ptAnchor.X > _ParentPosition.InputData.AnkerLage(0).dX + Me._Randabstand Then
                                If ptAnchor.X < Schwerp.X - Me._Randabstand Then
                                    Return True
                                Else
                                    Return False
                                End If

                            Else
                                Return False
                            End If

                        Case 2 'lo
                            If ptAnchor.X < _ParentPosition.InputData.AnkerLage(3).dX - Me._Randabstand Then
                                If ptAnchor.X > Schwerp.X + Me._Randabstand Then
                                    Return True

                                Else
                                    Return False
                                End If
                            Else
                                Return False
                            End If

                        Case 3 'ro
                            If ptAnchor.X > _ParentPosition.InputData.AnkerLage(2).dX + Me._Randabstand Then
                                Return True
                            Else
                                Return False
                            End If

                        Case Else
                            Return False


                    End Select

                Else 'count = 0
                    ' Any count other than 1, 2 or 4 fails.
                    Return False

                End If

            ' Wand_Sandwich tests two anchors as in the group above; other counts fall through to
            ' True.
            Case cInputData.enElementTyp.Wand_Sandwich

                If AnchorCount = 2 Then

                    Select Case AnchorLageIst

                        Case 0 'links
                            If ptAnchor.X < Schwerp.X - Me._Randabstand Then
                                Return True
                            Else
                                Return False
                            End If

                        Case 1 'rechts
                            If ptAnchor.X > Schwerp.X + Me._Randabstand Then
                                Return True
                            Else
                                Return False
                            End If

                        Case Else
                            Return False

                    End Select

                End If

            ' Other element types fail.
            Case Else
                Return False

        End Select

        ' Reached by every combination that has no rule above.
        Return True

    End Function

    ''' <summary>
    ''' Recomputes _Valid from the stored coordinates, not a candidate, against the parent's outline
    ''' shrunk by Randabstand. Some types also test openings or a dZ range. The result is stored and
    ''' returned, and setters call this method after most accepted changes, including on siblings
    ''' they rewrote.
    ''' </summary>
    Public Function IsValid() As Boolean

        ' Without a parent there is nothing to test against: the Nothing returned converts to
        ' False, and _Valid keeps its previous value.
        If Me.ParentPosition Is Nothing Then
            Return Nothing
        End If

        Dim eP As cDataElement = Me.ParentPosition 'holen des Parent-Elements
        Dim eIP As cInputData = eP.InputData


        ' The flag starts as True, and each check below can only clear it.
        Me._Valid = True

        Select Case eIP.ElementTyp

            Case cInputData.enElementTyp.Platte_Standard

                'Aussparungen:
                If eIP.Geom_PlatteStd.Aussparungen.Count > 0 Then
                    Dim oneOpening As cOpening = Nothing
                    For i As Integer = 0 To eIP.Geom_PlatteStd.Aussparungen.Count - 1
                        oneOpening = eIP.Geom_PlatteStd.Aussparungen(i)
                        ' Each opening is enlarged by Randabstand on every side, and an anchor
                        ' inside any enlarged opening is invalid. An opening at (100, 50) of 40 x
                        ' 30 with Randabstand 15 blocks the area from (85, 35) of 70 x 60.
                        Dim oneRect As New RectangleF(oneOpening.dX - Me._Randabstand, oneOpening.dY - Me._Randabstand, oneOpening.Laenge + 2 * Me._Randabstand, oneOpening.Breite + 2 * Me._Randabstand)
                        If cGeometrie2D.IsPointFittingInRectangle(New PointF(Me._dX, Me._dY), oneRect, False) Then
                            '      If wdi & dti are in this very moment so low, that anchor lays in opening:
                            Me._Valid = False
                            Exit For
                        End If
                    Next
                End If

                ' The outline is tested only if no opening matched.
                If Me._Valid Then
                    ' The usable area is the plate shrunk by Randabstand: BauteilLaenge 600,
                    ' BauteilBreite 300 and Randabstand 15 leave X 15 to 585 and Y 15 to 285.
                    Dim rect As New RectangleF(Me._Randabstand, Me._Randabstand, eIP.Geom_PlatteStd.BauteilLaenge - 2 * Me._Randabstand, eIP.Geom_PlatteStd.BauteilBreite - 2 * Me._Randabstand)
                    If Not cGeometrie2D.IsPointFittingInRectangle(New PointF(Me._dX, Me._dY), rect, True) Then
                        '      If wdi & dti are in this very moment so low, that anchor lays out of concrete:
                        Me._Valid = False
                    End If
                End If

            Case cInputData.enElementTyp.Platte_Pi 'PlattePi

                ' Platte_Pi and Platte_Kassettendecke use the same shrunk outline, without
                ' openings.
                Dim rect As New RectangleF(Me._Randabstand, Me._Randabstand, eIP.Geom_PlattePi.BauteilLaenge - 2 * Me._Randabstand, eIP.Geom_PlattePi.BauteilBreite - 2 * Me._Randabstand)
                If Not cGeometrie2D.IsPointFittingInRectangle(New PointF(Me._dX, Me._dY), rect, True) Then
                    '      If wdi & dti are in this very moment so low, that anchor lays out of concrete:
                    Me._Valid = False
                End If

            Case cInputData.enElementTyp.Platte_Kassettendecke 'kassettendecken Rechteck

                Dim rect As New RectangleF(Me._Randabstand, Me._Randabstand, eIP.Geom_PlatteKasettendecke.BauteilLaenge - 2 * Me._Randabstand, eIP.Geom_PlatteKasettendecke.BauteilBreite - 2 * Me._Randabstand)
                If Not cGeometrie2D.IsPointFittingInRectangle(New PointF(Me._dX, Me._dY), rect, True) Then
                    '      If wdi & dti are in this very moment so low, that anchor lays out of concrete:
                    Me._Valid = False
                End If

            Case cInputData.enElementTyp.Wand_Standard 'Wand Standard

                ' Wand_Standard tests X against BauteilLaenge and Y against BauteilDicke, both
                ' shrunk by Randabstand on each side.
                Dim rect As New RectangleF(Me._Randabstand, Me._Randabstand, eIP.Geom_WandStd.Wand.BauteilLaenge - 2 * Me._Randabstand, eIP.Geom_WandStd.Wand.BauteilDicke - 2 * Me._Randabstand)
                If Not cGeometrie2D.IsPointFittingInRectangle(New PointF(Me._dX, Me._dY), rect, True) Then
                    '      If wdi & dti are in this very moment so low, that anchor lays out of concrete:
                    Me._Valid = False
                End If

            Case cInputData.enElementTyp.Wand_Sandwich

                Dim wall As cWall = eIP.Geom_WandSandwich.WandSchichten(0)
                ' Wand_Sandwich is tested against layer 0 only. X is shrunk by Randabstand at both
                ' ends, while Y runs from 0 to BauteilDicke - 2 * Randabstand.
                Dim rect As New RectangleF(Me._Randabstand, 0, wall.BauteilLaenge - 2 * Me._Randabstand, wall.BauteilDicke - 2 * Me._Randabstand)
                If Not cGeometrie2D.IsPointFittingInRectangle(New PointF(Me._dX, Me._dY), rect, True) Then

                    Me._Valid = False
                End If

            Case cInputData.enElementTyp.Balken_Rechteck 'Balken Rechteck

                Dim rect As New RectangleF(Me._Randabstand, Me._Randabstand, eIP.Geom_BalkenRechteck.BauteilLaenge - 2 * Me._Randabstand, eIP.Geom_BalkenRechteck.BauteilBreite - 2 * Me._Randabstand)
                If Not cGeometrie2D.IsPointFittingInRectangle(New PointF(Me._dX, Me._dY), rect, True) Then
                    '      If wdi & dti are in this very moment so low, that anchor lays out of concrete:
                    Me._Valid = False
                End If

            Case cInputData.enElementTyp.Balken_Doppel_T_Traeger 'Balken Doppel-T-Träger

                ' Balken_Doppel_T_Traeger here and Balken_Binder below use BreiteOben for Y.
                Dim rect As New RectangleF(Me._Randabstand, Me._Randabstand, eIP.Geom_BalkenDoppelTtraeger.BauteilLaenge - 2 * Me._Randabstand, eIP.Geom_BalkenDoppelTtraeger.BreiteOben - 2 * Me._Randabstand)
                If Not cGeometrie2D.IsPointFittingInRectangle(New PointF(Me._dX, Me._dY), rect, True) Then
                    '      If wdi & dti are in this very moment so low, that anchor lays out of concrete:
                    Me._Valid = False
                End If

            Case cInputData.enElementTyp.Balken_Binder 'Balken Binder

                Dim rect As New RectangleF(Me._Randabstand, Me._Randabstand, eIP.Geom_BalkenBinder.BauteilLaenge - 2 * Me._Randabstand, eIP.Geom_BalkenBinder.BreiteOben - 2 * Me._Randabstand)
                If Not cGeometrie2D.IsPointFittingInRectangle(New PointF(Me._dX, Me._dY), rect, True) Then
                    '      If wdi & dti are in this very moment so low, that anchor lays out of concrete:
                    Me._Valid = False
                End If


            Case cInputData.enElementTyp.Stuetze 'runde Stütze

                ' Stuetze accepts the full section, without Randabstand.
                Dim rect As New RectangleF(0, 0, eIP.Geom_Stuetze.BauteilLaenge, eIP.Geom_Stuetze.BauteilBreite)
                If Not cGeometrie2D.IsPointFittingInRectangle(New PointF(Me._dX, Me._dY), rect, True) Then
                    '      If wdi & dti are in this very moment so low, that anchor lays out of concrete:
                    Me._Valid = False
                End If

                If Me._Valid Then 'if anchor-location  dX & dy are OK, check dZ (only for anchor.count = 2, for 1 & 4 anchors dZ should be 0 (assured in inputdata)

                    If eIP.AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.Stuetze_QuerDurch Then
                        If eIP.AnkerAnzahl = 2 Then
                            ' With Stuetze_QuerDurch and two anchors, dZ must lie between 0.667 *
                            ' BauteilDicke and BauteilDicke - 2 * Randabstand. BauteilDicke 60 and
                            ' Randabstand 5 allow 40.02 to 50.
                            If Me._dZ > eIP.Geom_Stuetze.BauteilDicke - 2 * Me._Randabstand Or Me._dZ < 0.667 * eIP.Geom_Stuetze.BauteilDicke Then
                                Me._Valid = False
                            End If

                        End If
                    End If
                End If

            Case cInputData.enElementTyp.Rohr 'Rohr

                Dim rect As RectangleF
                ' Under Rohr_ImScheitel the area is shrunk by Randabstand. Under any other
                ' principle the full length by outer diameter counts.
                If _ParentPosition.InputData.AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.Rohr_ImScheitel Then
                    rect = New RectangleF(Me._Randabstand, Me._Randabstand, eIP.Geom_Rohr.BauteilLaenge - 2 * Me._Randabstand, eIP.Geom_Rohr.DurchmesserAussen - 2 * Me._Randabstand)
                Else
                    rect = New RectangleF(0, 0, eIP.Geom_Rohr.BauteilLaenge, eIP.Geom_Rohr.DurchmesserAussen)
                End If
                If Not cGeometrie2D.IsPointFittingInRectangle(New PointF(Me._dX, Me._dY), rect, True) Then
                    '      If wdi & dti are in this very moment so low, that anchor lays out of concrete:
                    Me._Valid = False
                End If

            Case cInputData.enElementTyp.SchachtKasten_Rechteckig
                ' SchachtKasten_Rechteckig uses the full plan without Randabstand.
                Dim rect As RectangleF = New RectangleF(0, 0, eIP.Geom_SchachtRechteckig.BauteilLaenge, eIP.Geom_SchachtRechteckig.BauteilBreite)
                If Not cGeometrie2D.IsPointFittingInRectangle(New PointF(Me._dX, Me._dY), rect, True) Then
                    '      If wdi & dti are in this very moment so low, that anchor lays out of concrete:
                    Me._Valid = False
                End If

                If Me._Valid Then 'if anchor-location  dX & dy are OK, check dZ (only for anchor.count = 2, for 1 & 4 anchors dZ should be 0 (assured in inputdata)
                    'aus ankerlagen_addLocations
                    If eIP.AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig Then

                        ' Under InWaendenWandseitig, dZ must lie between 0.667 * BauteilDicke and
                        ' BauteilDicke.
                        If Me._dZ > eIP.Geom_SchachtRechteckig.BauteilDicke Or Me._dZ < 0.667 * eIP.Geom_SchachtRechteckig.BauteilDicke Then
                            Me._Valid = False
                        End If

                    End If

                End If

                '24.09.2016 default
            Case cInputData.enElementTyp.SchachtKasten_Rund

                'ankerlagen_addlocations:
                Dim KreisNew As cCircle

                Select Case _ParentPosition.InputData.AnkerAnordnungsPrinzip

                    Case cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen

                        ' SchachtKasten_Rund tests a circle centred at (DurchmesserAussen/2,
                        ' DurchmesserAussen/2), with radius DurchmesserInnen/2 under InSohleInnen
                        ' and DurchmesserAussen/2 otherwise. Outer 200 and inner 160 give centre
                        ' (100, 100) and radius 80 or 100.
                        KreisNew = New cCircle(New PointF(eIP.Geom_SchachtRund.DurchmesserAussen / 2, eIP.Geom_SchachtRund.DurchmesserAussen / 2), eIP.Geom_SchachtRund.DurchmesserInnen / 2)
                        'nicht wand seitig einstellbar

                    Case Else
                        KreisNew = New cCircle(New PointF(eIP.Geom_SchachtRund.DurchmesserAussen / 2, eIP.Geom_SchachtRund.DurchmesserAussen / 2), eIP.Geom_SchachtRund.DurchmesserAussen / 2)

                End Select

                If Not cGeometrie2D.IsPointFittingInCircle(New PointF(Me._dX, Me._dY), KreisNew, True) Then
                    Me._Valid = False
                End If

                If Me._Valid Then 'if anchor-location  dX & dy are OK, check dZ (only for anchor.count = 2, for 1 & 4 anchors dZ should be 0 (assured in inputdata)

                    If eIP.AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig Then
                        If Me._dZ > eIP.Geom_SchachtRund.BauteilDicke Or Me._dZ < 0.667 * eIP.Geom_SchachtRund.BauteilDicke Then
                            Me._Valid = False
                        End If

                    End If
                End If

        End Select

        ' The stored flag is what the Valid getter reports until the next check.
        Return Me._Valid

    End Function

    ''' <summary>
    ''' Tests a candidate point against the parent's outline before the setters commit it, reading
    ''' state only. Unlike IsValid it ignores openings. For the Wand, Balken and Rohr types it
    ''' shrinks only X by Randabstand, so Y may range over the whole cross-section.
    ''' </summary>
    Public Function ValidateFitting(ptAnchor As PointF) As Boolean
        Dim allesOK As Boolean = True

        'dimensions & coordinates
        Dim eIP As cInputData = Me.ParentPosition.InputData

        Select Case eIP.ElementTyp

            Case cInputData.enElementTyp.Platte_Standard
                ' The Platte types use the outline shrunk by Randabstand on all sides, as in
                ' IsValid.
                Dim rect As New RectangleF(Me._Randabstand, Me._Randabstand, eIP.Geom_PlatteStd.BauteilLaenge - 2 * Me._Randabstand, eIP.Geom_PlatteStd.BauteilBreite - 2 * Me._Randabstand)
                If Not cGeometrie2D.IsPointFittingInRectangle(ptAnchor, rect, True) Then
                    allesOK = False
                End If

            Case cInputData.enElementTyp.Platte_Pi 'PlattePi

                Dim rect As New RectangleF(Me._Randabstand, Me._Randabstand, eIP.Geom_PlattePi.BauteilLaenge - 2 * Me._Randabstand, eIP.Geom_PlattePi.BauteilBreite - 2 * Me._Randabstand)
                If Not cGeometrie2D.IsPointFittingInRectangle(ptAnchor, rect, True) Then
                    allesOK = False
                End If

            Case cInputData.enElementTyp.Platte_Kassettendecke 'kassettendecken Rechteck

                Dim rect As New RectangleF(Me._Randabstand, Me._Randabstand, eIP.Geom_PlatteKasettendecke.BauteilLaenge - 2 * Me._Randabstand, eIP.Geom_PlatteKasettendecke.BauteilBreite - 2 * Me._Randabstand)
                If Not cGeometrie2D.IsPointFittingInRectangle(ptAnchor, rect, True) Then
                    allesOK = False
                End If
            Case cInputData.enElementTyp.Wand_Standard
                ' Wand_Standard: X from Randabstand to BauteilLaenge - Randabstand, and Y over the
                ' full BauteilDicke.
                Dim rect As New RectangleF(Me._Randabstand, 0, eIP.Geom_WandStd.Wand.BauteilLaenge - 2 * Me._Randabstand, eIP.Geom_WandStd.Wand.BauteilDicke)
                If Not cGeometrie2D.IsPointFittingInRectangle(ptAnchor, rect, True) Then
                    allesOK = False
                End If

            Case cInputData.enElementTyp.Wand_Sandwich

                Dim wall As cWall
                ' Wand_Sandwich tests layer 0 when it is selected and layer 2 for any other
                ' selection.
                If eIP.Geom_WandSandwich.WandSchichten.SelectedIndex = 0 Then
                    wall = eIP.Geom_WandSandwich.WandSchichten(0)
                Else
                    wall = eIP.Geom_WandSandwich.WandSchichten(2)
                End If
                Dim rect As New RectangleF(Me._Randabstand, 0, wall.BauteilLaenge - 2 * Me._Randabstand, wall.BauteilDicke)
                If Not cGeometrie2D.IsPointFittingInRectangle(ptAnchor, rect, True) Then

                    allesOK = False
                End If

            Case cInputData.enElementTyp.Balken_Rechteck 'Balken Rechteck

                ' For the Balken types X is shrunk and Y spans the full width, using BreiteOben
                ' for Balken_Doppel_T_Traeger and Balken_Binder.
                Dim rect As New RectangleF(Me._Randabstand, 0, eIP.Geom_BalkenRechteck.BauteilLaenge - 2 * Me._Randabstand, eIP.Geom_BalkenRechteck.BauteilBreite)
                If Not cGeometrie2D.IsPointFittingInRectangle(ptAnchor, rect, True) Then
                    allesOK = False
                End If

            Case cInputData.enElementTyp.Balken_Doppel_T_Traeger

                Dim rect As New RectangleF(Me._Randabstand, 0, eIP.Geom_BalkenDoppelTtraeger.BauteilLaenge - 2 * Me._Randabstand, eIP.Geom_BalkenDoppelTtraeger.BreiteOben)
                If Not cGeometrie2D.IsPointFittingInRectangle(ptAnchor, rect, True) Then
                    allesOK = False
                End If

            Case cInputData.enElementTyp.Balken_Binder

                Dim rect As New RectangleF(Me._Randabstand, 0, eIP.Geom_BalkenBinder.BauteilLaenge - 2 * Me._Randabstand, eIP.Geom_BalkenBinder.BreiteOben)
                If Not cGeometrie2D.IsPointFittingInRectangle(ptAnchor, rect, True) Then

                    allesOK = False
                End If

            Case cInputData.enElementTyp.Stuetze
                '24.09.7016
                Dim rect As New RectangleF(0, 0, eIP.Geom_Stuetze.BauteilLaenge, eIP.Geom_Stuetze.BauteilBreite)
                If Not cGeometrie2D.IsPointFittingInRectangle(ptAnchor, rect, True) Then

                    allesOK = False
                End If

                If allesOK Then 'if anchor-location  dX & dy are OK, check dZ (only for anchor.count = 2, for 1 & 4 anchors dZ should be 0 (assured in inputdata)

                    ' With one anchor dZ is not tested. With any other count the anchor's stored
                    ' dZ, not anything from the candidate, must be below BauteilDicke.
                    If Not eIP.AnkerAnzahl = 1 Then
                        If Not Me._dZ < eIP.Geom_Stuetze.BauteilDicke Then
                            allesOK = False
                        End If
                    End If
                End If


            Case cInputData.enElementTyp.Rohr


                ' Rohr: X is shrunk, and Y spans the full outer diameter.
                Dim rect As New RectangleF(Me._Randabstand, 0, eIP.Geom_Rohr.BauteilLaenge - 2 * Me._Randabstand, eIP.Geom_Rohr.DurchmesserAussen)
                If Not cGeometrie2D.IsPointFittingInRectangle(ptAnchor, rect, True) Then

                    allesOK = False
                End If

            Case cInputData.enElementTyp.SchachtKasten_Rechteckig
                ' SchachtKasten_Rechteckig: the whole plan.
                Dim rect As New RectangleF(0, 0, eIP.Geom_SchachtRechteckig.BauteilLaenge, eIP.Geom_SchachtRechteckig.BauteilBreite)
                If Not cGeometrie2D.IsPointFittingInRectangle(ptAnchor, rect, True) Then

                    allesOK = False
                End If

            Case cInputData.enElementTyp.SchachtKasten_Rund

                Dim KreisNew As cCircle

                ' SchachtKasten_Rund uses the same circle choice as IsValid.
                Select Case _ParentPosition.InputData.AnkerAnordnungsPrinzip
                    '24.09.2016
                    Case cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen
                        KreisNew = New cCircle(New PointF(eIP.Geom_SchachtRund.DurchmesserAussen / 2, eIP.Geom_SchachtRund.DurchmesserAussen / 2), eIP.Geom_SchachtRund.DurchmesserInnen / 2)
                    '25.09.2016: wandseitig nicht einstellbar
                    Case Else
                        KreisNew = New cCircle(New PointF(eIP.Geom_SchachtRund.DurchmesserAussen / 2, eIP.Geom_SchachtRund.DurchmesserAussen / 2), eIP.Geom_SchachtRund.DurchmesserAussen / 2)
                End Select


                If Not cGeometrie2D.IsPointFittingInCircle(ptAnchor, KreisNew, True) Then

                    allesOK = False

                End If


            ' Unlisted element types fail, so the symmetry branches commit nothing for them.
            Case Else
                allesOK = False

        End Select

        Return allesOK

    End Function
    ''' <summary>
    ''' what is nearby crossing --> od. mu. locations of caisson.ceiling
    ''' </summary>
    Public Function FindNearestCrossing(ptAnchor As PointF, localPosition As cDataElement) As PointF

        '--> Caissondecke Rechteck + Kreis
        Dim localEIP As cInputData = localPosition.InputData
        ' Snaps a point to the nearest crossing of the Platte_Kassettendecke axis grid, which has
        ' AchsenAnzahl axes per direction at spacing Achse(0), centred in the plate. The nearest
        ' axis is found separately in X and Y, and the crossing is returned only if
        ' ValidateCoordQuarter accepts it. Geometry comes from localPosition, while the quarter
        ' test uses this anchor's own parent.
        Dim ceilX As Single = localEIP.Geom_PlatteKasettendecke.BauteilLaenge
        Dim ceilY As Single = localEIP.Geom_PlatteKasettendecke.BauteilBreite
        ' Axis spacing is taken from RippenGeometrie_X.Achse(0) and RippenGeometrie_Y.Achse(0).
        Dim lX As Single = localEIP.Geom_PlatteKasettendecke.RippenGeometrie_X.Achse(0) '0 = MitteRohbau
        Dim lY As Single = localEIP.Geom_PlatteKasettendecke.RippenGeometrie_Y.Achse(0)

        Dim achseX As Integer = localEIP.Geom_PlatteKasettendecke.RippenGeometrie_X.AchsenAnzahl
        Dim achseY As Integer = localEIP.Geom_PlatteKasettendecke.RippenGeometrie_Y.AchsenAnzahl
        ' The offset of the first axis centres the grid: BauteilLaenge 600, spacing 100 and 5 axes
        ' give (600 - 400) / 2 = 100, so the axes sit at 100, 200, 300, 400 and 500.
        Dim ost_x As Single = (ceilX - (achseX - 1) * lX) / 2
        Dim ost_y As Single = (ceilY - (achseY - 1) * lY) / 2

        ' The search starts with the plate length as best distance, so any nearer axis replaces
        ' index 0.
        Dim DifX As Single = ceilX
        Dim DifXTemp As Single = ceilX
        Dim IndexX As Integer = 0
        For iX As Integer = 0 To achseX - 1
            DifX = Math.Abs(ptAnchor.X - (ost_x + lX * iX))
            ' Strict less-than keeps the first of two equally near axes. With the axes above, X
            ' 240 is 40 from axis 200 and 60 from 300, so IndexX becomes 1.
            If DifX < DifXTemp Then
                DifXTemp = DifX
                IndexX = iX
            End If
        Next

        ' The X variables are reused for the Y search, starting from the plate width.
        DifX = ceilY
        DifXTemp = ceilY
        Dim IndexY As Integer = 0 'index y
        For iY As Integer = 0 To achseY - 1
            DifX = Math.Abs(ptAnchor.Y - (ost_y + lY * iY)) 'krz var bez == dif_y
            If DifX < DifXTemp Then
                DifXTemp = DifX 'krz var bez == temp_y
                IndexY = iY
            End If
        Next

        Dim GridPoint As New PointF(ost_x + lX * IndexX, ost_y + lY * IndexY)
        ' A crossing on the wrong side of Schwerpunkt for the selected anchor yields Nothing,
        ' which for a PointF is the empty point (0, 0) that the setters test for.
        If Me.ValidateCoordQuarter(GridPoint) Then 'Punkt auf Einhaltung des Schwerpunkts prüfen
            'New point  on grid
            'ContaintingElement ist eine Decke oder ein Raster einer Decke 
            Return GridPoint
        Else
            'no point found near by to set the anchor
            Return Nothing
        End If


    End Function

    ''' <summary>
    ''' Snaps one coordinate only: direction 0 moves X to the nearest X axis and keeps Y, and
    ''' direction 1 moves Y and keeps X. The result is checked with ValidateCoordQuarter, and the
    ''' empty PointF signals a refusal; any other direction reaches the end of the function and also
    ''' yields the empty PointF.
    ''' </summary>
    Public Function JumpToNearestAxe(ptAnchor As PointF, localPosition As cDataElement, direction As Integer) As PointF
        '0 = so findet es den nächsten punkt auf seiner X-Breite
        '1 = so findet es den nächsten punkt auf seiner Y-Höhe
        Select Case direction

            Case 0
                Dim localEIP As cInputData = localPosition.InputData
                'Wenn x-achse grösser als breite des Raums:
                Dim ceilX As Single = localEIP.Geom_PlatteKasettendecke.BauteilLaenge
                Dim ceilY As Single = localEIP.Geom_PlatteKasettendecke.BauteilBreite
                Dim lX As Single = localEIP.Geom_PlatteKasettendecke.RippenGeometrie_X.Achse(0)
                Dim achseX As Integer = localEIP.Geom_PlatteKasettendecke.RippenGeometrie_X.AchsenAnzahl
                ' Same centring offset as in FindNearestCrossing.
                Dim ost_x As Single = (ceilX - (achseX - 1) * lX) / 2

                Dim DifX As Single = ceilX
                Dim DifXTemp As Single = ceilX
                Dim IndexX As Integer = 0
                For iX As Integer = 0 To achseX - 1
                    DifX = Math.Abs(ptAnchor.X - (ost_x + lX * iX))
                    If DifX < DifXTemp Then
                        DifXTemp = DifX
                        IndexX = iX
                    End If
                Next

                ' Only X is snapped; the input Y is kept.
                Dim GridPoint As New PointF(ost_x + lX * IndexX, ptAnchor.Y)
                If Me.ValidateCoordQuarter(GridPoint) Then 'Punkt auf Einhaltung des Schwerpunkts prüfen
                    'New point  on grid
                    'ContaintingElement ist eine Decke oder ein Raster einer Decke 
                    Return GridPoint
                Else
                    Return Nothing 'Not found 
                End If

            Case 1
                Dim localEIP As cInputData = localPosition.InputData
                Dim ceilX As Single = localEIP.Geom_PlatteKasettendecke.BauteilLaenge
                Dim ceilY As Single = localEIP.Geom_PlatteKasettendecke.BauteilBreite
                Dim lY As Single = localEIP.Geom_PlatteKasettendecke.RippenGeometrie_Y.Achse(0)

                Dim achseY As Integer = localEIP.Geom_PlatteKasettendecke.RippenGeometrie_Y.AchsenAnzahl
                Dim ost_y As Single = (ceilY - (achseY - 1) * lY) / 2

                ' Both start values end up as BauteilBreite, so any Y axis nearer than the plate
                ' width wins.
                Dim DifY As Single = ceilX
                Dim DifYTemp As Single = ceilX
                DifY = ceilY
                DifYTemp = ceilY
                Dim IndexY As Integer = 0 'index y
                For iY As Integer = 0 To achseY - 1
                    DifY = Math.Abs(ptAnchor.Y - (ost_y + lY * iY)) 'krz var bez == dif_y
                    If DifY < DifYTemp Then
                        DifYTemp = DifY 'krz var bez == temp_y
                        IndexY = iY
                    End If
                Next

                ' Only Y is snapped; the input X is kept.
                Dim GridPoint As New PointF(ptAnchor.X, ost_y + lY * IndexY)
                If Me.ValidateCoordQuarter(GridPoint) Then 'Punkt auf Einhaltung des Schwerpunkts prüfen
                    'New point  on grid
                    'ContaintingElement ist eine Decke oder ein Raster einer Decke 
                    Return GridPoint
                Else
                    Return Nothing 'Not found 
                End If
        End Select

    End Function   'Direction 1 == from Old: LocVb_jumpTo_nearestAxe


End Class
