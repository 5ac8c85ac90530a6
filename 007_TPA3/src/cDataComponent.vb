' Models a tree in which each cDataComponent holds child components and an ordered list of
' cDataElement positions, and each position owns a cInputData and a cResults. The tree is rebuilt
' recursively from XML nodes, written out recursively as an XML string, deep-cloned and compared
' field by field. Within a component, the CurrentPosition setter keeps the IsCurrent flags of its
' positions in step. A position listens to its input and result objects: a centre-of-gravity
' change may adjust the anchor symmetry, and any change marks the results invalid and raises
' events for the result and preview panels.
Imports System.Xml
Imports meldeFen.cXMLWorks

''' <summary>
''' A node of the tree; child components and positions get their Parent set to the node that loads
''' or clones them, and Parent is Nothing at the root and on fresh clones.
''' </summary>
<Serializable()> _
Public Class cDataComponent
    Implements IComparable(Of cDataComponent)

    Public Property Parent As cDataComponent = Nothing
    Public Name As String = "abc"
    Public Beschreibung As String = ""

    Public ComponentsList As New List(Of cDataComponent)
    Public PositionsList As New List(Of cDataElement)
    ''' <summary>
    ''' Setting this clears IsCurrent on every position already in PositionsList and then flags the
    ''' new value, so setting Nothing leaves no listed position flagged.
    ''' </summary>
    Public Property CurrentPosition As cDataElement
        Get
            Return _CurrentPosition
        End Get
        Set(value As cDataElement)
            _CurrentPosition = value
            For Each _oldCurrentPosi As cDataElement In PositionsList
                _oldCurrentPosi.IsCurrent = False
            Next
            If Not _CurrentPosition Is Nothing Then
                _CurrentPosition.IsCurrent = True
            End If
        End Set
    End Property
    Private _CurrentPosition As cDataElement = Nothing

    Public IsExpanded As Boolean = True
    Public IsSelected As Boolean = False

    ''' <summary>
    ''' Structural comparison that is sensitive to order: the same positions in a different order
    ''' compare unequal. Parent and CurrentPosition are matched by name only, which keeps the check
    ''' from walking back up the tree. IsExpanded is not compared.
    ''' </summary>
    Public Function DataEquals(ByVal data As cDataComponent) As Boolean
        If data Is Nothing Then
            Return False
        End If

        If Name <> data.Name Then
            Return False
        End If
        If Not Parent Is Nothing Then
            If Not data.Parent Is Nothing Then
                If Parent.Name <> data.Parent.Name Then
                    Return False
                End If
            Else
                Return False
            End If
        Else
            If Not data.Parent Is Nothing Then
                Return False
            End If
        End If

        If Beschreibung <> data.Beschreibung Then
            Return False
        End If

        If Not CurrentPosition Is Nothing Then
            If Not data.CurrentPosition Is Nothing Then
                If CurrentPosition.InputData.Allgemein.Name <> data.CurrentPosition.InputData.Allgemein.Name Then
                    Return False
                End If
            Else
                Return False
            End If
        Else
            If Not data.CurrentPosition Is Nothing Then
                Return False
            End If
        End If

        If IsSelected <> data.IsSelected Then
            Return False
        End If

        If PositionsList.Count <> data.PositionsList.Count Then
            Return False
        End If
        ' Counts are equal here, so indexing data.PositionsList(i) stays in range.
        For i As Integer = 0 To PositionsList.Count - 1
            If Not PositionsList(i).DataEquals(data.PositionsList(i)) Then
                Return False
            End If
        Next

        If ComponentsList.Count <> data.ComponentsList.Count Then
            Return False
        End If
        For i As Integer = 0 To ComponentsList.Count - 1
            If Not ComponentsList(i).DataEquals(data.ComponentsList(i)) Then
                Return False
            End If
        Next

        Return True
    End Function

    ''' <summary>
    ''' Rebuilds names, flags and children from the node, appending to the existing lists; it is
    ''' meant for a freshly constructed component.
    ''' </summary>
    Public Sub LoadXML(ByVal node As XmlNode)
        If node Is Nothing Then
            Exit Sub
        End If

        ' Decimal-separator conversion is turned off while names and flags are read and turned
        ' back on before nested position and component data are loaded.
        ConvertDecimalSeparator = False
        Name = GetValue(node.SelectSingleNode("Name"), "new Component")
        Beschreibung = GetValue(node.SelectSingleNode("Beschreibung"), "")

        IsExpanded = GetValue(node.SelectSingleNode("IsExpanded"), False)
        IsSelected = GetValue(node.SelectSingleNode("IsSelected"), False)
        ConvertDecimalSeparator = True

        ' The CurrentPosition element written by GetXML is not read back; the current position
        ' comes from each position's own IsCurrent flag.
        CurrentPosition = Nothing
        For Each xnode As XmlNode In node.ChildNodes
            If xnode.Name = "Position" Then
                ConvertDecimalSeparator = False
                Dim strName As String = GetValue(xnode, "new Position")
                ConvertDecimalSeparator = True

                Dim cData As New cDataElement(strName)
                cData.LoadXML(xnode)

                cData.Parent = Me
                ' The position is made current before it is added, so the setter clears only
                ' earlier positions. If several positions are flagged, the last one loaded stays
                ' current.
                If cData.IsCurrent Then
                    CurrentPosition = cData
                End If

                PositionsList.Add(cData)
            End If

            If xnode.Name = "Component" Then
                ConvertDecimalSeparator = False
                Dim strName As String = GetValue(xnode, "new Component")
                ConvertDecimalSeparator = True

                Dim cData As New cDataComponent(strName)
                cData.LoadXML(xnode)

                cData.Parent = Me
                ComponentsList.Add(cData)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes the component as nested XML through string concatenation, escaping text values.
    ''' Parent and CurrentPosition are stored as names only, followed by every position and then
    ''' every child component, recursively.
    ''' </summary>
    Public Function GetXML() As String
        Dim strValue As String = ""
        strValue &= "<Component name='" & Name.EscapeXMLChars & "'>"
        If Not Parent Is Nothing Then
            strValue &= "<Parent name='" & Parent.Name.EscapeXMLChars & "'/>"
        Else
            strValue &= "<Parent name=''/>"
        End If
        strValue &= "<Name value='" & Name.EscapeXMLChars & "'/>"
        strValue &= "<Beschreibung value='" & Beschreibung.EscapeXMLChars & "'/>"

        If Not CurrentPosition Is Nothing Then
            strValue &= "<CurrentPosition name='" & CurrentPosition.InputData.Allgemein.Name.EscapeXMLChars & "'/>"
        Else
            strValue &= "<CurrentPosition name=''/>"
        End If

        strValue &= "<IsExpanded value='" & IsExpanded.ToString & "'/>"
        strValue &= "<IsSelected value='" & IsSelected.ToString & "'/>"

        For Each pos As cDataElement In PositionsList
            strValue &= pos.GetXML
        Next
        For Each comp As cDataComponent In ComponentsList
            strValue &= comp.GetXML
        Next

        strValue &= "</Component>"
        Return strValue
    End Function

    Public Sub New(ByVal name As String)
        Me.Name = name
    End Sub

    ''' <summary>
    ''' Orders components by Name with the standard string comparison; other must not be Nothing.
    ''' </summary>
    Public Function CompareTo(ByVal other As cDataComponent) As Integer Implements IComparable(Of cDataComponent).CompareTo
        Return Me.Name.CompareTo(other.Name)
    End Function

    ''' <summary>
    ''' Deep copy into CloneObj, which should be empty because items are appended. The copy is
    ''' detached (Parent Nothing) and unselected, and every cloned child points back to CloneObj.
    ''' </summary>
    Public Sub CloneTo(ByRef CloneObj As cDataComponent)
        With CloneObj
            .Name = Name
            .Beschreibung = Beschreibung

            .IsExpanded = IsExpanded
            .IsSelected = False

            .Parent = Nothing

            For Each item As cDataElement In PositionsList
                .PositionsList.Add(item.Clone)
                .PositionsList.Last.Parent = CloneObj

                ' Setting CurrentPosition through the setter makes sure only the latest flagged
                ' clone keeps IsCurrent.
                If item.IsCurrent Then
                    .CurrentPosition = .PositionsList.Last
                End If
            Next
            For Each item As cDataComponent In ComponentsList
                .ComponentsList.Add(item.Clone)
                .ComponentsList.Last.Parent = CloneObj
            Next
        End With
    End Sub
    ''' <summary>
    ''' The empty name passed here is replaced by CloneTo.
    ''' </summary>
    Public Function Clone() As cDataComponent
        Dim _newClone As New cDataComponent("")
        CloneTo(_newClone)
        Return _newClone
    End Function
End Class

''' <summary>
''' A single position. Its name lives in InputData.Allgemein.Name, not in a field of its own.
''' </summary>
<Serializable()> _
Public Class cDataElement
    Implements IComparable(Of cDataElement)

    Public Event InvalidateResultsPanel()
    Public Event InvalidatePreviewPanel()

    ''' <summary>
    ''' Runs when Results reports a new centre of gravity. It compares the centre of gravity with
    ''' the geometric centre (half length and half width), using a tolerance of 0.01, and updates
    ''' AnkerSymetrie to match. For a Pi slab with BauteilBreite 2.4, a Y value of 1.0 gives an
    ''' offset of 0.2, so the symmetry is set to Richtung_Y; a Y value of 1.2 leaves it unchanged.
    ''' </summary>
    Private Sub Schwerpunkt_ValueChanged(sender As Object) Handles _Results.Schwerpunkt_ValueChanged
        Select Case InputData.ElementTyp
            Case cInputData.enElementTyp.Platte_Pi
                Dim _distOffset As Single = Math.Abs(InputData.Geom_PlattePi.BauteilBreite / 2 - Results.Schwerpunkt.Y)

                If _distOffset > 0.01 Then
                    InputData.AnkerSymetrie = cInputData.enAnkerSymetrie.Richtung_Y
                End If

            Case cInputData.enElementTyp.Platte_Kassettendecke
                Dim _distOffsetX As Single = Math.Abs(InputData.Geom_PlatteKasettendecke.BauteilLaenge / 2 - Results.Schwerpunkt.X)
                Dim _distOffsetY As Single = Math.Abs(InputData.Geom_PlatteKasettendecke.BauteilBreite / 2 - Results.Schwerpunkt.Y)

                ' Centred on both axes: Voll replaces only Frei, and any other symmetry already
                ' chosen is kept.
                If _distOffsetX < 0.01 AndAlso _distOffsetY < 0.01 Then
                    If InputData.AnkerSymetrie = cInputData.enAnkerSymetrie.Frei Then
                        InputData.AnkerSymetrie = cInputData.enAnkerSymetrie.Voll
                    End If
                Else
                    ' Centred on only one axis, the symmetry becomes that axis; centred on
                    ' neither, it becomes Frei.
                    If _distOffsetX < 0.01 Then
                        If InputData.AnkerSymetrie <> cInputData.enAnkerSymetrie.Richtung_X Then
                            InputData.AnkerSymetrie = cInputData.enAnkerSymetrie.Richtung_X
                        End If
                    ElseIf _distOffsetY < 0.01 Then
                        If InputData.AnkerSymetrie <> cInputData.enAnkerSymetrie.Richtung_Y Then
                            InputData.AnkerSymetrie = cInputData.enAnkerSymetrie.Richtung_Y
                        End If
                    Else
                        If InputData.AnkerSymetrie <> cInputData.enAnkerSymetrie.Frei Then
                            InputData.AnkerSymetrie = cInputData.enAnkerSymetrie.Frei
                        End If
                    End If
                End If


            Case cInputData.enElementTyp.SchachtKasten_Rechteckig
                Dim _distOffsetX As Single = Math.Abs(InputData.Geom_SchachtRechteckig.BauteilLaenge / 2 - Results.Schwerpunkt.X)
                Dim _distOffsetY As Single = Math.Abs(InputData.Geom_SchachtRechteckig.BauteilBreite / 2 - Results.Schwerpunkt.Y)

                ' An off-centre shaft takes its symmetry axis from the first anchor's offset. The
                ' offset must equal exactly half the wall thickness (face-end placement) or
                ' exactly zero (wall-side placement); otherwise nothing changes.
                If _distOffsetX > 0.01 Or _distOffsetY > 0.01 Then
                    Select Case InputData.AnkerAnordnungsPrinzip
                        Case cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenStirnseitig
                            If InputData.AnkerLage(0)._dX = InputData.Geom_SchachtRechteckig.WandDicke / 2 Then
                                InputData.AnkerSymetrie = cInputData.enAnkerSymetrie.Richtung_X
                            ElseIf InputData.AnkerLage(0)._dY = InputData.Geom_SchachtRechteckig.WandDicke / 2 Then
                                InputData.AnkerSymetrie = cInputData.enAnkerSymetrie.Richtung_Y
                            End If
                        Case cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig
                            If InputData.AnkerLage(0)._dX = 0 Then
                                InputData.AnkerSymetrie = cInputData.enAnkerSymetrie.Richtung_X
                            ElseIf InputData.AnkerLage(0)._dY = 0 Then
                                InputData.AnkerSymetrie = cInputData.enAnkerSymetrie.Richtung_Y
                            End If
                    End Select
                End If
        End Select

        ' Every centre-of-gravity change also goes through the common invalidation path below.
        InputData_ValueChanged(sender)
    End Sub
    ''' <summary>
    ''' Any input change makes the stored results stale: they are flagged invalid and both panels
    ''' are told to refresh.
    ''' </summary>
    Private Sub InputData_ValueChanged(sender As Object) Handles _InputData.ValueChanged
        Results.IsValid = False
        RaiseEvent InvalidateResultsPanel()
        RaiseEvent InvalidatePreviewPanel()
    End Sub

    ''' <summary>
    ''' Owning components are compared by name, so both positions need a Parent. InputData and
    ''' Results decide the rest through their own DataEquals.
    ''' </summary>
    Public Function DataEquals(ByVal data As cDataElement) As Boolean
        If data Is Nothing Then
            Return False
        End If

        If Parent.Name <> data.Parent.Name Then
            Return False
        End If

        If IsCurrent <> data.IsCurrent Then
            Return False
        End If
        If IsSelected <> data.IsSelected Then
            Return False
        End If
        If Not InputData.DataEquals(data.InputData) Then
            Return False
        End If
        If Not Results.DataEquals(data.Results) Then
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' The position name is not read here; the caller passes it to the constructor. This fills only
    ''' the flags and delegates the InputData and Results child nodes.
    ''' </summary>
    Public Sub LoadXML(ByVal node As XmlNode)
        If node Is Nothing Then Exit Sub
        IsCurrent = GetValue(node.SelectSingleNode("IsCurrent"), False)
        IsSelected = GetValue(node.SelectSingleNode("IsSelected"), False)

        InputData.LoadXML(node.SelectSingleNode("InputData"))
        Results.LoadXML(node.SelectSingleNode("Results"))
    End Sub
    ''' <summary>
    ''' Parent must be set, because its name is written. The output nests InputData and Results
    ''' inside a Position element named after the position.
    ''' </summary>
    Public Function GetXML() As String
        Dim strValue As String = ""
        strValue &= "<Position name='" & InputData.Allgemein.Name.EscapeXMLChars & "'>"
        strValue &= "<Parent name='" & Parent.Name.EscapeXMLChars & "'/>"
        strValue &= "<IsCurrent value='" & IsCurrent.ToString & "'/>"
        strValue &= "<IsSelected value='" & IsSelected.ToString & "'/>"
        strValue &= InputData.GetXML
        strValue &= Results.GetXML
        strValue &= "</Position>"
        Return strValue
    End Function

    ''' <summary>
    ''' The field initialisers have already created _InputData and _Results, so the name can be
    ''' stored straight into InputData.
    ''' </summary>
    Public Sub New(ByVal name As String)
        InputData.Allgemein.Name = name
    End Sub

    Public Property Parent As cDataComponent = Nothing
    Public Property IsCurrent As Boolean = False
    Public Property IsSelected As Boolean = False

    ''' <summary>
    ''' Orders positions by name with the standard string comparison; other must not be Nothing.
    ''' </summary>
    Public Function CompareTo(ByVal other As cDataElement) As Integer Implements IComparable(Of cDataElement).CompareTo
        Return Me.InputData.Allgemein.Name.CompareTo(other.InputData.Allgemein.Name)
    End Function

    ''' <summary>
    ''' Hands the target's own InputData and Results to their CloneTo. The clone keeps IsCurrent, is
    ''' unselected and has no Parent until the owning component sets one.
    ''' </summary>
    Public Sub CloneTo(ByRef CloneObj As cDataElement)
        With CloneObj
            .IsCurrent = IsCurrent
            .IsSelected = False
            .Parent = Nothing
            InputData.CloneTo(.InputData)
            Results.CloneTo(.Results)
        End With
    End Sub
    Public Function Clone() As cDataElement
        Dim _newClone As New cDataElement("")
        CloneTo(_newClone)
        Return _newClone
    End Function

    ''' <summary>
    ''' Declared WithEvents and created with a reference to this position, so its ValueChanged event
    ''' reaches InputData_ValueChanged. Assigning a new object through the property moves the
    ''' handler to that object.
    ''' </summary>
    Private WithEvents _InputData As New cInputData(Me)
    Public Property InputData As cInputData
        Get
            Return _InputData
        End Get
        Set(value As cInputData)
            _InputData = value
        End Set
    End Property

    ''' <summary>
    ''' Declared WithEvents so that Schwerpunkt_ValueChanged follows whichever cResults object is
    ''' assigned through the property.
    ''' </summary>
    Private WithEvents _Results As New cResults
    Public Property Results As cResults
        Get
            Return _Results
        End Get
        Set(value As cResults)
            _Results = value
        End Set
    End Property
End Class
