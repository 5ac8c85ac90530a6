' Holds the full input of one anchor calculation: element type and its geometry object, load-case
' groups, concrete classes, anchor count and positions, rigging, and anchor system, type and
' material. Setters raise ValueChanged directly or through prop.SetProperty, whose event, like
' those of the geometry and the anchor list, is forwarded while AddEventHandlers' subscriptions
' exist; Allgemein is forwarded through a Handles clause. Changing ElementTyp swaps the geometry
' object and its handlers, and a geometry change pulls loads back inside the element. Changing
' Ankertyp recomputes the allowed concrete classes and materials and corrects the current picks.
' LoadXML, GetXML and CloneTo move the whole state, and the Get_ list methods build parallel
' display and enum lists for selection controls.
Imports System.Globalization
Imports meldeFen.cGeometrie2D

''' <summary>
''' A new instance starts with one Platte_Standard geometry and four anchors. A parent element is
''' attached through the second constructor or through ParentElement. GetXML and LoadXML define the
''' text format this class writes and reads.
''' </summary>
<Serializable()> Public Class cInputData

#Region " --- Enumeration Declaration --- "
    Public Enum enCalculationNorm As Integer
        Germany
        TEST
    End Enum

    Public Enum enLastfall As Integer
        HebenAusSchalung
        TransportImFertigteilwerk
        TransportAufBaustelle
        MontageAufBaustelle
    End Enum

    Public Enum enLastfallGruppe As Integer
        Fertigteilwerk
        Baustelle
    End Enum

    Public Enum enHebendesElement As Integer
        Platte
        Wand
        Balken
        Stuetze
        Rohr
        Schacht_Kasten
    End Enum

    ''' <summary>
    ''' Each member except Kein has its own Geom_ field, which LoadGeometry creates when ElementTyp
    ''' takes that value. Kein has no geometry, so GetCurrentGeometry returns Nothing and
    ''' GetElementLimits keeps the rectangle passed in. The element type also picks the branch in
    ''' UpdateAnkerSymetrie, SetGehaenge, CheckPointLoads and every selection list.
    ''' </summary>
    Public Enum enElementTyp As Integer
        Platte_Standard
        Platte_Pi
        Platte_Kassettendecke
        Wand_Standard
        Wand_Sandwich
        Balken_Rechteck
        Balken_Doppel_T_Traeger
        Balken_Binder
        Stuetze
        Rohr
        SchachtKasten_Rund
        SchachtKasten_Rechteckig
        Kein
    End Enum

    ''' <summary>
    ''' Read from the two shaft geometries. SetGehaenge raises four-point wall rigging from
    ''' SeilKette to Traverse for Kein and Unten. CheckPointLoads snaps point loads differently for
    ''' each mode, and a mode change clears all shaft loads through
    ''' cGeometrieSchacht_DeckelModusChanged.
    ''' </summary>
    Public Enum enDeckelModus As Integer
        Unten
        Oben
        Kein
    End Enum

    ''' <summary>
    ''' The field default is Value_1kN, while LoadXML falls back to Keine when the element is
    ''' missing. A new instance and one read from a file without this value therefore differ.
    ''' </summary>
    Public Enum enSchalungshaftung As Integer
        Value_1kN
        Value_2kN
        Value_3kN
        Faktor_2
        Faktor_3
        Faktor_4
        Keine
    End Enum

    ''' <summary>
    ''' Switches the Get_ list methods between the types offered for transport and those offered as
    ''' Aufstellanker. For walls and columns each usage yields its own set of anchor types.
    ''' </summary>
    Public Enum enAnkerVerwendung As Integer
        Transportanker
        Aufstellanker
    End Enum
    ''' <summary>
    ''' Setting the AnkerAnordnungsPrinzip property to any member other than Stuetze_QuerDurch,
    ''' SchachtKasten_InWaendenWandseitig or Rohr_ImKaempfer resets every anchor's dZ to 0. Only
    ''' those three keep a height offset, and even they lose it on a Balken_Binder.
    ''' </summary>
    Public Enum enAnkerAnordnungsPrinzip As Integer
        Standard                            ' for all geometries, except:
        Stuetze_QuerDurch                   ' if Element = Stuetze
        Stuetze_ImKopf
        Rohr_ImScheitel                     ' if Element = Rohr
        Rohr_ImKaempfer
        SchachtKasten_InWaendenStirnseitig  ' if Element = SchachtKasten_Rechteckig
        SchachtKasten_InWaendenWandseitig   ' if Element = SchachtKasten_Rechteckig
        SchachtKasten_InSohleInnen          ' if Element = SchachtKasten_Rechteckig
        SchachtKasten_InSohleAussen         ' if Element = SchachtKasten_Rechteckig
    End Enum
    ''' <summary>
    ''' UpdateAnkerSymetrie narrows this value for each element type and anchor count. In manual
    ''' layout SetGehaenge turns Richtung_X and Richtung_Y into TraverseRichtung X and Y, while Voll
    ''' and Frei leave the direction as it is.
    ''' </summary>
    Public Enum enAnkerSymetrie As Integer
        Voll
        Richtung_X
        Richtung_Y
        Frei
    End Enum
    Public Enum enAnkerAnordnungsRichtung As Integer
        horizontal      ' Platte, Balken
        vertikal
    End Enum
    ''' <summary>
    ''' Only SetGehaenge reads the mode. With automatisch it leaves the TraverseRichtung of plates
    ''' and round shafts untouched; with manuell it derives the direction from AnkerSymetrie.
    ''' Changing the mode runs UpdateAnkerSymetrie.
    ''' </summary>
    Public Enum enAnkerAnordnungsModus As Integer
        automatisch
        manuell
    End Enum

    ''' <summary>
    ''' SetGehaenge chooses among these from the anchor count and element type. With two anchors
    ''' DoppelTraverse is reduced to Traverse, and with four anchors any result other than SeilKette
    ''' resets AusgleichsWippe to No.
    ''' </summary>
    Public Enum enGehaengeTyp As Integer
        SeilKette
        Traverse
        DoppelTraverse
    End Enum
    Public Enum enTraverseRichtung As Integer
        X
        Y
    End Enum
    ''' <summary>
    ''' Written to XML by name, so files contain No or Yes.
    ''' </summary>
    Public Enum enYesNo As Integer
        No
        Yes
    End Enum

    ''' <summary>
    ''' In the first element group of Get_Ankersysteme, the numeric value of Ankersystem is used
    ''' directly as the list index. The other branches map Alle, the first system and the second
    ''' system explicitly to 0, 1 and 2, and anything else to 0.
    ''' </summary>
    Public Enum enAnkersystem As Integer
        Alle
        LANLADEX_Kugelkopfanker
        Obvotra_Ringanker
        Hulsenanker
        HD_Anker
    End Enum
    ''' <summary>
    ''' Member names are written to XML, and the text before the first underscore selects the family
    ''' in Get_Betonklassen and Get_MatAusfuehrungen. Names must keep the LANLADEX_, Obvotra_,
    ''' Hulsen_ or HD_ prefix.
    ''' </summary>
    Public Enum enAnkertyp As Integer
        LANLADEX_Kugelkopfanker_6000_
        LANLADEX_Kugelkopf_Stabanker_6050_
        LANLADEX_Kugelkopf_Augenanker_6001_
        LANLADEX_Universalanker_6005_            ' not used, just for matching respective enum
        LANLADEX_Gekropfte_KK_Anker_6002_
        LANLADEX_KK_Stabanker_gekropft_6052_
        LANLADEX_Kugelkopf_Plattenanker_6010_
        LANLADEX_Doppelkopfanker_6000_D
        LANLADEX_Aufstellanker_6006_
        LANLADEX_Magazinrohranker_6070_
        LANLADEX_DSM_Anker_6073_
        LANLADEX_DKR_Anker_6003_
        LANLADEX_KK_Doppelkopfanker_6000D_             ' not used, just for matching respective enum
        Obvotra_Spreizanker_TPA_FS
        Obvotra_Zweilochanker_TPA_FZ
        Obvotra_Sandwichanker_TPA_FX
        Obvotra_Flachfussanker_TPA_FF
        Obvotra_Plattenanker_TPA_FP
        Obvotra_Garagenanker_TPA_FG
        Obvotra_Doppelkopfanker_TPA_FD
        Obvotra_Aufstellanker_TPA_FA
        Obvotra_Aufstellanker_TPA_FE
        Hulsen_Combianker_6351_
        Hulsen_Stabanker_6319_
        Hulsen_Hebehulse_6372_
        Hulsen_Kronenanker_6380_
        Hulsen_Hulsenplattenanker_6346_
        HD_HD_Anker_6360_
        HD_HD_Anker_6360k_
        HD_HD_Hebehulse_6376
        HD_HD_Plattenanker_6370
        HD_HD_Stabanker_6361
        ''' <summary>
        ''' Alle and Kein carry no family prefix. Setting Ankertyp to either therefore leaves
        ''' AktiveBetonklassen and AktiveMatAusfuehrungen as Nothing.
        ''' </summary>
        Alle
        Kein
    End Enum
    ''' <summary>
    ''' The member with value 0 is Walzblank. That is what ReDim matAusf(0) leaves in its single
    ''' slot in the material tables further down.
    ''' </summary>
    Public Enum enMatAusfuehrung As Integer
        Walzblank
        Feuerverzinkt
        Edelstahl
        Chrom_6_frei_zinkbeschichtet
        Geometisiert
        Dickschichtpassiviert
    End Enum
    Public Enum enLastaufnahmemittel_Hulsenanker As Integer
        Ankerschlaufe
        PerfektKopf
        CombiKopf
        AdapterUnivKupplung
    End Enum
#End Region

#Region " --- property declarationes --- "
    ''' <summary>
    ''' Forwarded through the Handles clause on AllgemPositionsDaten_ValueChanged, so its events
    ''' reach listeners even while RemoveEventHandlers is in effect.
    ''' </summary>
    Public WithEvents Allgemein As New cBasicPositionData

    Private _AnkerVerwendung As enAnkerVerwendung = enAnkerVerwendung.Transportanker

    Private _HebendesElement As enHebendesElement = enHebendesElement.Platte

    Private _ElementTyp As enElementTyp = enElementTyp.Platte_Standard

    ''' <summary>
    ''' The field matching ElementTyp holds the live geometry. The constructor creates
    ''' Geom_PlatteStd, and LoadGeometry creates the others when ElementTyp switches.
    ''' GetCurrentGeometry hands each one out typed as cGeometrie_PlatteStandard, the type that the
    ''' load checks and the event wiring work with.
    ''' </summary>
    Public WithEvents Geom_PlatteStd As cGeometrie_PlatteStandard = Nothing
    Public WithEvents Geom_PlattePi As cGeometrie_PlattePi = Nothing
    Public WithEvents Geom_PlatteKasettendecke As cGeometrie_PlatteKasettendecke = Nothing
    Public WithEvents Geom_WandStd As cGeometrie_WandStandard = Nothing
    Public WithEvents Geom_WandSandwich As cGeometrie_WandSandwich = Nothing
    Public WithEvents Geom_BalkenRechteck As cGeometrie_BalkenRechteck = Nothing
    Public WithEvents Geom_BalkenDoppelTtraeger As cGeometrie_BalkenDoppelTtraeger = Nothing
    Public WithEvents Geom_BalkenBinder As cGeometrie_BalkenBinder = Nothing
    Public WithEvents Geom_Stuetze As cGeometrie_Stuetze = Nothing
    Public WithEvents Geom_Rohr As cGeometrie_Rohr = Nothing
    Public WithEvents Geom_SchachtRund As cGeometrie_SchachtRund = Nothing
    Public WithEvents Geom_SchachtRechteckig As cGeometrie_SchachtRechteckig = Nothing

    ''' <summary>
    ''' Default 25. The setter raises anything below 0.1 to 0.1.
    ''' </summary>
    Private _SpezGewicht As Single = 25.0F
    Private _LastfallGruppe_Werk As Boolean = True
    Private _LastfallGruppe_Baustelle As Boolean = True

    ''' <summary>
    ''' Both default to 15, the first entry of the initial allowed list below. CheckBetonklassen may
    ''' rewrite these fields directly without raising ValueChanged.
    ''' </summary>
    Private _Betonklasse_Werk As Integer = 15
    Private _Betonklasse_Baustelle As Integer = 15
    ''' <summary>
    ''' Starts as {15, 25, 35}, the list GetBetonklassen_LANLADEX_KKT gives for the default Ankertyp
    ''' on an element that is not a Rohr. The field is public, so writing to it directly skips the
    ''' Rohr filtering done by the AktiveBetonklassen setter.
    ''' </summary>
    Public _AktiveBetonklassen() As Integer = {15, 25, 35}
    Private _Stossfaktor_Werk As Single = 1.3F
    Private _Stossfaktor_Baustelle As Single = 1.3F
    Private _Schalungshaftung As enSchalungshaftung = enSchalungshaftung.Value_1kN

    ''' <summary>
    ''' Default 4. The constructor uses it to build four anchors at the quarter points of the plate.
    ''' </summary>
    Private _AnkerAnzahl As Integer = 4
    Private _AnkerAnordnungsPrinzip As enAnkerAnordnungsPrinzip = enAnkerAnordnungsPrinzip.Standard
    Private _AnkerSymetrie As enAnkerSymetrie = enAnkerSymetrie.Voll
    Private _AnkerAnordnungsRichtung As enAnkerAnordnungsRichtung = enAnkerAnordnungsRichtung.horizontal
    Private _AnkerAnordnungsModus As enAnkerAnordnungsModus = enAnkerAnordnungsModus.automatisch
    ''' <summary>
    ''' AddEventHandlers makes the subscription on this list and RemoveEventHandlers removes it.
    ''' Both act on whatever list object the field holds at the moment they run.
    ''' </summary>
    Private WithEvents _liAnkerLage As New cAnchorsList

    Private _GehaengeTyp As enGehaengeTyp = enGehaengeTyp.SeilKette
    Private _TraverseRichtung As enTraverseRichtung = enTraverseRichtung.X
    Private _AusgleichsWippeExists As enYesNo = enYesNo.No
    ''' <summary>
    ''' Default 30. Neither the setter nor LoadXML bounds it.
    ''' </summary>
    Private _Seilneigungswinkel As Single = 30.0F

    Private _Ankersystem As enAnkersystem = enAnkersystem.Alle
    ''' <summary>
    ''' No initializer, so a new instance holds LANLADEX_Kugelkopfanker_6000_, the member with value
    ''' 0.
    ''' </summary>
    Private _Ankertyp As enAnkertyp
    Private _MatAusfuehrung As enMatAusfuehrung = enMatAusfuehrung.Walzblank
    ''' <summary>
    ''' Has no initializer, so it stays Nothing until the Ankertyp setter or the
    ''' AktiveMatAusfuehrungen property assigns it. The Ankertyp setter leaves it Nothing for Alle
    ''' and Kein.
    ''' </summary>
    Public _AktiveMatAusfuehrungen() As enMatAusfuehrung
    Private _Lastaufnahmemittel_Hulsenanker As enLastaufnahmemittel_Hulsenanker = enLastaufnahmemittel_Hulsenanker.Ankerschlaufe
    ''' <summary>
    ''' While True, the Get_ type-list methods report index 0 instead of the current type's
    ''' position. LoadXML and CloneTo set it to False so that a loaded or copied type stays
    ''' selected. Two list methods switch it back on when the stored type is no longer offered.
    ''' </summary>
    Private _AutoAnkerMode As Boolean = True
    Public AktiveAnkertypen As New List(Of enAnkertyp)
    Public AktiveAnkersysteme As New List(Of enAnkersystem)
    ' aktive Ankertypen sind nur diejenigen, welche von TPA aktuell angeboten werden können.

    Private _SelectedAnchorMarking As String = ""
    ''' <summary>
    ''' Used to reach Results in SelectedAnchorMarking and passed to anchors created afterwards.
    ''' Anchors created earlier keep the parent they were built with.
    ''' </summary>
    Private _ParentElement As cDataElement = Nothing

#End Region

#Region " --- property declarations --- "

    ''' <summary>
    ''' The setters for SpezGewicht, the load-case groups, the impact factors, AnkerAnzahl,
    ''' AnkerAnordnungsPrinzip and Seilneigungswinkel hand their backing field and new value to
    ''' prop.SetProperty. prop's ValueChanged reaches listeners of this class only through
    ''' Property_ValueChanged, which AddEventHandlers subscribes.
    ''' </summary>
    Protected WithEvents prop As New meldeFen.cProperty

#End Region

#Region " --- property definitions --- "

    ''' <summary>
    ''' The sender argument is not always this instance. The enum and integer setters pass the new
    ''' value itself, and the forwarding handlers pass on the sender they received.
    ''' </summary>
    Public Event ValueChanged(ByVal sender As Object)
    ''' <summary>
    ''' Forwards prop's event with its sender. AddEventHandlers and RemoveEventHandlers attach and
    ''' detach it.
    ''' </summary>
    Protected Sub Property_ValueChanged(ByVal sender As Object)
        RaiseEvent ValueChanged(sender)
    End Sub

    Public Property AnkerVerwendung() As enAnkerVerwendung
        Get
            Return _AnkerVerwendung
        End Get
        Set(ByVal value As enAnkerVerwendung)
            ' Raises only on an actual change, with the new enum value as sender. The other direct
            ' setters below follow the same pattern.
            If _AnkerVerwendung <> value Then
                _AnkerVerwendung = value
                RaiseEvent ValueChanged(_AnkerVerwendung)
            End If
        End Set
    End Property

    Public Property HebendesElement() As enHebendesElement
        Get
            Return _HebendesElement
        End Get
        Set(ByVal value As enHebendesElement)
            If _HebendesElement <> value Then
                _HebendesElement = value
                RaiseEvent ValueChanged(_HebendesElement)
            End If
        End Set
    End Property

    Public Property ElementTyp() As enElementTyp
        Get
            Return _ElementTyp
        End Get
        Set(ByVal value As enElementTyp)
            If _ElementTyp <> value Then
                ' DeleteGeometry must run while _ElementTyp still holds the old type, because it
                ' finds the geometry to unhook through GetCurrentGeometry, which reads that field.
                ' LoadGeometry then creates a fresh object for the new type, so switching away and
                ' back again discards the earlier dimensions and loads.
                DeleteGeometry(_ElementTyp)
                _ElementTyp = value
                LoadGeometry(_ElementTyp)
                RaiseEvent ValueChanged(_ElementTyp)
            End If
        End Set
    End Property

    Public Property SpezGewicht() As Single
        Get
            Return _SpezGewicht
        End Get
        Set(ByVal value As Single)
            ' Example: 0 or -5 becomes 0.1 before it is stored. Values of 0.1 and above pass
            ' unchanged.
            If value < 0.1 Then value = 0.1
            prop.SetProperty(_SpezGewicht, value)
        End Set
    End Property

    Public Property LastfallGruppe_Werk() As Boolean
        Get
            Return _LastfallGruppe_Werk
        End Get
        Set(ByVal value As Boolean)
            ' Goes through prop, so the change is announced only while AddEventHandlers'
            ' subscription on prop exists. The same holds for every prop-based setter in this
            ' class.
            prop.SetProperty(_LastfallGruppe_Werk, value)
        End Set
    End Property

    Public Property LastfallGruppe_Baustelle() As Boolean
        Get
            Return _LastfallGruppe_Baustelle
        End Get
        Set(ByVal value As Boolean)
            prop.SetProperty(_LastfallGruppe_Baustelle, value)
        End Set
    End Property

    Public Property Betonklasse_Werk() As Integer
        Get
            Return _Betonklasse_Werk
        End Get
        Set(ByVal value As Integer)
            ' The value is not checked against AktiveBetonklassen here. CheckBetonklassen corrects
            ' it only when the allowed list is recomputed.
            If _Betonklasse_Werk <> value Then
                _Betonklasse_Werk = value
                RaiseEvent ValueChanged(_Betonklasse_Werk)
            End If
        End Set
    End Property

    Public Property Betonklasse_Baustelle() As Integer
        Get
            Return _Betonklasse_Baustelle
        End Get
        Set(ByVal value As Integer)
            If _Betonklasse_Baustelle <> value Then
                _Betonklasse_Baustelle = value
                RaiseEvent ValueChanged(_Betonklasse_Baustelle)
            End If
        End Set
    End Property

    Public Property AktiveBetonklassen() As Integer()
        Get
            Return _AktiveBetonklassen
        End Get
        Set(ByVal value As Integer())
            ' For a Rohr element only, the incoming list is filtered down to 35, 45 and 55. The
            ' current Werk and Baustelle classes are then corrected against the result. For other
            ' element types the array, Nothing included, is stored exactly as given.
            If Me.ElementTyp = enElementTyp.Rohr AndAlso value IsNot Nothing Then
                Dim liAktiveBk As New List(Of Integer)
                For z As Integer = 0 To value.GetLength(0) - 1
                    If value(z) = 35 Or value(z) = 45 Or value(z) = 55 Then
                        liAktiveBk.Add(value(z))
                    End If
                Next
                ' When nothing survives the filter, {35} is used. Example: {15, 25, 35} becomes
                ' {35}, and {15, 25} also becomes {35}.
                If liAktiveBk.Count = 0 Then
                    liAktiveBk.Add(35)
                End If
                value = liAktiveBk.ToArray
                ' A Werk class outside the filtered list becomes its first entry, and a Baustelle
                ' class outside it takes the corrected Werk class.
                CheckBetonklassen(value)
            End If
            ' No ValueChanged is raised for this property.
            _AktiveBetonklassen = value
        End Set
    End Property

    Public Property Stossfaktor_Werk() As Single
        Get
            Return _Stossfaktor_Werk
        End Get
        Set(ByVal value As Single)
            prop.SetProperty(_Stossfaktor_Werk, value)
        End Set
    End Property

    Public Property Stossfaktor_Baustelle() As Single
        Get
            Return _Stossfaktor_Baustelle
        End Get
        Set(ByVal value As Single)
            prop.SetProperty(_Stossfaktor_Baustelle, value)
        End Set
    End Property

    Public Property Schalungshaftung() As enSchalungshaftung
        Get
            Return _Schalungshaftung
        End Get
        Set(ByVal value As enSchalungshaftung)
            If _Schalungshaftung <> value Then
                _Schalungshaftung = value
                RaiseEvent ValueChanged(_Schalungshaftung)
            End If
        End Set
    End Property

    Public Property AnkerAnzahl() As Integer
        Get
            Return _AnkerAnzahl
        End Get
        Set(ByVal value As Integer)
            ' Ankerliste aufbauen ...
            AnkerLage.Clear()
            ' The list is rebuilt even when the count is unchanged, so every existing position is
            ' lost. Following the argument order used in CloneTo, each new anchor is numbered 1 to
            ' value and gets dX, dY and dZ of 0, Randabstand 1 and Valid False. A value of 0 or
            ' less leaves the list empty.
            For i As Integer = 1 To value
                Dim neuerAnker As New cAnchor(i, 0, 0, 0, 1, False, Me.ParentElement)
                AnkerLage.Add(neuerAnker)
            Next
            ' The list is rebuilt before prop.SetProperty runs, so listeners of the count change
            ' already see the new list. LoadXML and CloneTo write _AnkerAnzahl directly to avoid
            ' this rebuild.
            AnkerLage.SelectedIndex = 0
            prop.SetProperty(_AnkerAnzahl, value)
        End Set
    End Property

    Public Property AnkerAnordnungsPrinzip() As enAnkerAnordnungsPrinzip
        Get
            Return _AnkerAnordnungsPrinzip
        End Get
        Set(ByVal value As enAnkerAnordnungsPrinzip)
            ' And binds tighter than Or. dZ is therefore zeroed when the new value is none of the
            ' three listed principles, or whenever the element is a Balken_Binder. Example:
            ' Stuetze_QuerDurch keeps dZ on a Stuetze but clears it on a Balken_Binder.
            ' Me.ElementTyp is read here, so set the element type before the principle.
            If value <> enAnkerAnordnungsPrinzip.Stuetze_QuerDurch And _
               value <> enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig And _
               value <> enAnkerAnordnungsPrinzip.Rohr_ImKaempfer Or _
               Me.ElementTyp = enElementTyp.Balken_Binder Then
                For Each anc As cAnchor In Me.AnkerLage
                    anc._dZ = 0
                Next
            End If
            ' The dZ reset happens before the value is stored and announced. It also happens when
            ' the principle itself does not change.
            prop.SetProperty(_AnkerAnordnungsPrinzip, value)
        End Set
    End Property

    Public Property AnkerSymetrie() As enAnkerSymetrie
        Get
            Return _AnkerSymetrie
        End Get
        Set(ByVal value As enAnkerSymetrie)
            If _AnkerSymetrie <> value Then
                _AnkerSymetrie = value
                RaiseEvent ValueChanged(_AnkerSymetrie)
            End If
        End Set
    End Property

    Public Property AnkerAnordnungsRichtung() As enAnkerAnordnungsRichtung
        Get
            Return _AnkerAnordnungsRichtung
        End Get
        Set(ByVal value As enAnkerAnordnungsRichtung)
            If _AnkerAnordnungsRichtung <> value Then
                _AnkerAnordnungsRichtung = value
                RaiseEvent ValueChanged(_AnkerAnordnungsRichtung)
            End If
        End Set
    End Property

    Public Property AnkerAnordnungsModus() As enAnkerAnordnungsModus
        Get
            Return _AnkerAnordnungsModus
        End Get
        Set(ByVal value As enAnkerAnordnungsModus)
            If _AnkerAnordnungsModus <> value Then
                _AnkerAnordnungsModus = value
                ' UpdateAnkerSymetrie runs after the new mode is stored. Any symmetry correction
                ' therefore raises its own ValueChanged before the one for the mode.
                UpdateAnkerSymetrie()
                RaiseEvent ValueChanged(_AnkerAnordnungsModus)
            End If
        End Set
    End Property

    Public Property AnkerLage() As cAnchorsList
        Get
            Return _liAnkerLage
        End Get
        Set(ByVal value As cAnchorsList)
            If Not _liAnkerLage.Equals(value) Then
                _liAnkerLage = value
                RaiseEvent ValueChanged(_liAnkerLage)
            End If
        End Set
    End Property

    Public Property GehaengeTyp() As enGehaengeTyp
        Get
            Return _GehaengeTyp
        End Get
        Set(ByVal value As enGehaengeTyp)
            If _GehaengeTyp <> value Then
                _GehaengeTyp = value
                RaiseEvent ValueChanged(_GehaengeTyp)
            End If
        End Set
    End Property

    Public Property TraverseRichtung() As enTraverseRichtung
        Get
            Return _TraverseRichtung
        End Get
        Set(ByVal value As enTraverseRichtung)
            If _TraverseRichtung <> value Then
                _TraverseRichtung = value
                RaiseEvent ValueChanged(_TraverseRichtung)
            End If
        End Set
    End Property

    Public Property AusgleichsWippe() As enYesNo
        Get
            Return _AusgleichsWippeExists
        End Get
        Set(ByVal value As enYesNo)
            If _AusgleichsWippeExists <> value Then
                _AusgleichsWippeExists = value
                RaiseEvent ValueChanged(_AusgleichsWippeExists)
            End If
        End Set
    End Property

    Public Property Seilneigungswinkel() As Single
        Get
            Return _Seilneigungswinkel
        End Get
        Set(ByVal value As Single)
            prop.SetProperty(_Seilneigungswinkel, value)
        End Set
    End Property

    Public Property Ankersystem() As enAnkersystem
        Get
            Return _Ankersystem
        End Get
        Set(ByVal value As enAnkersystem)
            If _Ankersystem <> value Then
                _Ankersystem = value
                RaiseEvent ValueChanged(_Ankersystem)
            End If
        End Set
    End Property

    Public Property Ankertyp() As enAnkertyp
        Get
            Return _Ankertyp
        End Get
        Set(ByVal value As enAnkertyp)
            If _Ankertyp <> value Then
                ' The field is stored first because Get_Betonklassen and Get_MatAusfuehrungen read
                ' Me.Ankertyp. Both also correct Betonklasse_Werk, Betonklasse_Baustelle and
                ' MatAusfuehrung through their Check helpers, which write the fields directly. The
                ' single ValueChanged at the end is therefore the only notice of those
                ' corrections.
                _Ankertyp = value
                ' Example: switching to HD_HD_Plattenanker_6370 yields {15}. A Werk class of 25
                ' becomes 15, and a Baustelle class of 25 then takes the Werk value 15. For a Rohr
                ' the setter filters the list once more to 35, 45 and 55.
                AktiveBetonklassen = Get_Betonklassen()
                AktiveMatAusfuehrungen = Get_MatAusfuehrungen()
                RaiseEvent ValueChanged(_Ankertyp)
            End If
        End Set
    End Property

    Public Property MatAusfuehrung() As enMatAusfuehrung
        Get
            Return _MatAusfuehrung
        End Get
        Set(ByVal value As enMatAusfuehrung)
            If _MatAusfuehrung <> value Then
                _MatAusfuehrung = value
                RaiseEvent ValueChanged(_MatAusfuehrung)
            End If
        End Set
    End Property

    Public Property AktiveMatAusfuehrungen() As enMatAusfuehrung()
        Get
            Return _AktiveMatAusfuehrungen
        End Get
        Set(ByVal value As enMatAusfuehrung())
            ' Stored as given, without checking MatAusfuehrung against it and without raising an
            ' event.
            _AktiveMatAusfuehrungen = value
        End Set
    End Property

    Public Property Lastaufnahmemittel_Hulsenanker() As enLastaufnahmemittel_Hulsenanker
        Get
            Return _Lastaufnahmemittel_Hulsenanker
        End Get
        Set(ByVal value As enLastaufnahmemittel_Hulsenanker)
            If _Lastaufnahmemittel_Hulsenanker <> value Then
                _Lastaufnahmemittel_Hulsenanker = value
                RaiseEvent ValueChanged(_Lastaufnahmemittel_Hulsenanker)
            End If
        End Set
    End Property

    Public Property AutoAnkerMode() As Boolean
        Get
            Return _AutoAnkerMode
        End Get
        Set(ByVal value As Boolean)
            ' Raises no event. The value only affects which index the Get_ type-list methods
            ' report.
            _AutoAnkerMode = value
        End Set
    End Property

    Public Property SelectedAnchorMarking() As String
        Get
            Return _SelectedAnchorMarking
        End Get
        Set(ByVal value As String)
            _SelectedAnchorMarking = value
            ' The marking is stored even when there is no parent; only the lookup of anchor
            ' details needs one.
            If _ParentElement Is Nothing Then Exit Property
            If _SelectedAnchorMarking = "" Then
                ' An empty marking resets the displayed article text and order number, and sets
                ' Lastgruppe to the text 0.
                With _ParentElement.Results.SelAnchorDetails
                    .Artikelbezeichnung = ""
                    .BestellNr = ""
                    .Lastgruppe = CStr(0)
                End With
            Else
                ' When there is no anchor result set, nothing is updated and the details of an
                ' earlier selection remain.
                If _ParentElement.Results.dsSelAnchors_Ankerdetails IsNot Nothing Then
                    Dim dtAnchors As System.Data.DataTable = _ParentElement.Results.dsSelAnchors_Ankerdetails.Tables("SelectedAnchors")
                    Dim colArtikel As String = cResultsDisplay.GetFullColumnName(dtAnchors, "Artikelbezeichnung", 0)
                    Dim colBestellNr As String = ""
                    Dim liBestellNrCols As New List(Of String)
                    liBestellNrCols.Add("WB_Bestell-Nr")
                    liBestellNrCols.Add("FV_Bestell-Nr")
                    liBestellNrCols.Add("CH_Bestell-Nr")
                    liBestellNrCols.Add("A4_Bestell-Nr")
                    liBestellNrCols.Add("GE_Bestell-Nr")
                    liBestellNrCols.Add("DP_Bestell-Nr")
                    ' The first candidate name for which GetFullColumnName returns a non-empty
                    ' column name wins. The order of this list therefore sets the priority when
                    ' the table has several order-number columns.
                    For Each colName As String In liBestellNrCols
                        colBestellNr = cResultsDisplay.GetFullColumnName(dtAnchors, colName, 0)
                        If colBestellNr <> "" Then Exit For
                    Next
                    Dim colLastgruppe As String = cResultsDisplay.GetFullColumnName(dtAnchors, "Lastgruppe", 0)
                    For Each row As System.Data.DataRow In dtAnchors.Rows
                        ' The first row whose article text begins with the marking is taken, using
                        ' String.StartsWith, which compares case- and culture-sensitively. If the
                        ' marking is a prefix of several articles, the one that comes first in the
                        ' table wins. If no row matches, the previous details stay.
                        If row(colArtikel).ToString.StartsWith(value) Then
                            With _ParentElement.Results.SelAnchorDetails
                                .Artikelbezeichnung = row(colArtikel).ToString
                                .BestellNr = cResultsDisplay.GetBestellNr(row, colBestellNr)
                                .Lastgruppe = row(colLastgruppe).ToString
                            End With
                            Exit For
                        End If
                    Next
                End If
            End If
        End Set
    End Property

    Public Property ParentElement() As cDataElement
        Get
            Return _ParentElement
        End Get
        Set(ByVal value As cDataElement)
            ' Only stored. Anchors already in AnkerLage keep the parent they received when they
            ' were created.
            _ParentElement = value
        End Set
    End Property

    ''' <summary>
    ''' Detaches the handlers of the geometry being left; elemTyp is the old type.
    ''' GetCurrentGeometry still resolves to that type because the ElementTyp setter calls this
    ''' before changing _ElementTyp. For walls GetCurrentGeometry gives the inner wall or layer, so
    ''' the container's own subscription is removed below as well. Shafts also lose their
    ''' DeckelModusChanged subscription.
    ''' </summary>
    Private Sub DeleteGeometry(ByVal elemTyp As enElementTyp)
        Dim currentGeometrie As cGeometrie_PlatteStandard = GetCurrentGeometry()
        RemoveHandler currentGeometrie.ValueChanged, AddressOf Geometrie_ValueChanged

        ' Only the wall containers are set to Nothing here. The other geometry fields are replaced
        ' when LoadGeometry creates their type again.
        If elemTyp = enElementTyp.Wand_Standard Then
            RemoveHandler Geom_WandStd.ValueChanged, AddressOf Geometrie_ValueChanged
            Geom_WandStd = Nothing
        ElseIf elemTyp = enElementTyp.Wand_Sandwich Then
            RemoveHandler Geom_WandSandwich.ValueChanged, AddressOf Geometrie_ValueChanged
            Geom_WandSandwich = Nothing
        ElseIf elemTyp = enElementTyp.SchachtKasten_Rund Then
            RemoveHandler Geom_SchachtRund.DeckelModusChanged, AddressOf cGeometrieSchacht_DeckelModusChanged
        ElseIf elemTyp = enElementTyp.SchachtKasten_Rechteckig Then
            RemoveHandler Geom_SchachtRechteckig.DeckelModusChanged, AddressOf cGeometrieSchacht_DeckelModusChanged
        End If

        If currentGeometrie IsNot Nothing Then currentGeometrie = Nothing
    End Sub

    ''' <summary>
    ''' Creates a fresh geometry for elemTyp and subscribes to it. Wall containers are subscribed in
    ''' their own Case, and the check below skips them, so for walls only the container is
    ''' subscribed and not the inner wall or layer. Shafts get both DeckelModusChanged and
    ''' ValueChanged. For Kein nothing is created and nothing is subscribed.
    ''' </summary>
    Private Sub LoadGeometry(ByVal elemTyp As enElementTyp)
        Select Case elemTyp
            Case enElementTyp.Platte_Standard
                Geom_PlatteStd = New cGeometrie_PlatteStandard
            Case enElementTyp.Platte_Pi
                Geom_PlattePi = New cGeometrie_PlattePi
            Case enElementTyp.Platte_Kassettendecke
                Geom_PlatteKasettendecke = New cGeometrie_PlatteKasettendecke
            Case enElementTyp.Wand_Standard
                Geom_WandStd = New cGeometrie_WandStandard
                AddHandler Geom_WandStd.ValueChanged, AddressOf Geometrie_ValueChanged
            Case enElementTyp.Wand_Sandwich
                Geom_WandSandwich = New cGeometrie_WandSandwich
                AddHandler Geom_WandSandwich.ValueChanged, AddressOf Geometrie_ValueChanged
            Case enElementTyp.Balken_Rechteck
                Geom_BalkenRechteck = New cGeometrie_BalkenRechteck
            Case enElementTyp.Balken_Doppel_T_Traeger
                Geom_BalkenDoppelTtraeger = New cGeometrie_BalkenDoppelTtraeger
            Case enElementTyp.Balken_Binder
                Geom_BalkenBinder = New cGeometrie_BalkenBinder
            Case enElementTyp.Stuetze
                Geom_Stuetze = New cGeometrie_Stuetze
            Case enElementTyp.Rohr
                Geom_Rohr = New cGeometrie_Rohr
            Case enElementTyp.SchachtKasten_Rund
                Geom_SchachtRund = New cGeometrie_SchachtRund
                AddHandler Geom_SchachtRund.DeckelModusChanged, AddressOf cGeometrieSchacht_DeckelModusChanged
            Case enElementTyp.SchachtKasten_Rechteckig
                Geom_SchachtRechteckig = New cGeometrie_SchachtRechteckig
                AddHandler Geom_SchachtRechteckig.DeckelModusChanged, AddressOf cGeometrieSchacht_DeckelModusChanged
        End Select

        ' GetCurrentGeometry reads _ElementTyp, which the ElementTyp setter has already changed to
        ' elemTyp, so it returns the object just created.
        Dim currentGeometrie As cGeometrie_PlatteStandard = GetCurrentGeometry()
        If Not elemTyp = enElementTyp.Wand_Standard And Not elemTyp = enElementTyp.Wand_Sandwich Then
            If currentGeometrie IsNot Nothing Then
                AddHandler currentGeometrie.ValueChanged, AddressOf Geometrie_ValueChanged
            End If
        End If
    End Sub

    Private Sub DeleteGeometry_bcp(ByVal elemTyp As enElementTyp)
        Select Case elemTyp
            Case enElementTyp.Platte_Standard
                Geom_PlatteStd = Nothing
            Case enElementTyp.Platte_Pi
                Geom_PlattePi = Nothing
            Case enElementTyp.Platte_Kassettendecke
                Geom_PlatteKasettendecke = Nothing
            Case enElementTyp.Wand_Standard
                RemoveHandler Geom_WandStd.ValueChanged, AddressOf Geometrie_ValueChanged
                Geom_WandStd = Nothing
            Case enElementTyp.Wand_Sandwich
                RemoveHandler Geom_WandSandwich.ValueChanged, AddressOf Geometrie_ValueChanged
                Geom_WandSandwich = Nothing
            Case enElementTyp.Balken_Rechteck
                Geom_BalkenRechteck = Nothing
            Case enElementTyp.Balken_Doppel_T_Traeger
                Geom_BalkenDoppelTtraeger = Nothing
            Case enElementTyp.Balken_Binder
                Geom_BalkenBinder = Nothing
            Case enElementTyp.Stuetze
                Geom_Stuetze = Nothing
            Case enElementTyp.Rohr
                Geom_Rohr = Nothing
            Case enElementTyp.SchachtKasten_Rund
                Geom_SchachtRund = Nothing
            Case enElementTyp.SchachtKasten_Rechteckig
                Geom_SchachtRechteckig = Nothing
        End Select
    End Sub

    Private Sub LoadGeometry_bcp(ByVal elemTyp As enElementTyp)
        Select Case elemTyp
            Case enElementTyp.Platte_Standard
                Geom_PlatteStd = New cGeometrie_PlatteStandard
            Case enElementTyp.Platte_Pi
                Geom_PlattePi = New cGeometrie_PlattePi
            Case enElementTyp.Platte_Kassettendecke
                Geom_PlatteKasettendecke = New cGeometrie_PlatteKasettendecke
            Case enElementTyp.Wand_Standard
                Geom_WandStd = New cGeometrie_WandStandard
                AddHandler Geom_WandStd.ValueChanged, AddressOf Geometrie_ValueChanged
            Case enElementTyp.Wand_Sandwich
                Geom_WandSandwich = New cGeometrie_WandSandwich
                AddHandler Geom_WandSandwich.ValueChanged, AddressOf Geometrie_ValueChanged
            Case enElementTyp.Balken_Rechteck
                Geom_BalkenRechteck = New cGeometrie_BalkenRechteck
            Case enElementTyp.Balken_Doppel_T_Traeger
                Geom_BalkenDoppelTtraeger = New cGeometrie_BalkenDoppelTtraeger
            Case enElementTyp.Balken_Binder
                Geom_BalkenBinder = New cGeometrie_BalkenBinder
            Case enElementTyp.Stuetze
                Geom_Stuetze = New cGeometrie_Stuetze
            Case enElementTyp.Rohr
                Geom_Rohr = New cGeometrie_Rohr
            Case enElementTyp.SchachtKasten_Rund
                Geom_SchachtRund = New cGeometrie_SchachtRund
            Case enElementTyp.SchachtKasten_Rechteckig
                Geom_SchachtRechteckig = New cGeometrie_SchachtRechteckig
        End Select
    End Sub

    ''' <summary>
    ''' Brings AnkerSymetrie in line with what the element type and anchor count allow. Each
    ''' correction goes through the property and raises ValueChanged. Counts not named in a branch
    ''' leave the symmetry untouched, for example six anchors on a Platte_Standard. The method reads
    ''' AnkerAnzahl and AnkerAnordnungsPrinzip, so call it after those are set.
    ''' </summary>
    Public Sub UpdateAnkerSymetrie()
        With Me
            Select Case Me.ElementTyp
                Case enElementTyp.Platte_Standard
                    ' Three anchors force Frei. With four anchors a Frei setting is turned into
                    ' Voll, while Voll, Richtung_X and Richtung_Y stay.
                    If Me.AnkerAnzahl = 3 Then
                        .AnkerSymetrie = enAnkerSymetrie.Frei
                    ElseIf Me.AnkerAnzahl = 4 Then
                        If .AnkerSymetrie = enAnkerSymetrie.Frei Then
                            .AnkerSymetrie = enAnkerSymetrie.Voll
                        End If
                    End If
                Case enElementTyp.Platte_Pi
                    ' With four anchors only Voll and Richtung_X survive; Richtung_Y and Frei
                    ' become Voll.
                    If Me.AnkerAnzahl = 4 Then
                        If .AnkerSymetrie <> enAnkerSymetrie.Voll And _
                           .AnkerSymetrie <> enAnkerSymetrie.Richtung_X Then
                            .AnkerSymetrie = enAnkerSymetrie.Voll
                        End If
                    End If

                Case enElementTyp.Platte_Kassettendecke
                    If Me.AnkerAnzahl = 4 Then
                        If .AnkerSymetrie = enAnkerSymetrie.Frei Then
                            .AnkerSymetrie = enAnkerSymetrie.Voll
                        End If
                    End If

                Case enElementTyp.Wand_Standard
                    ' With two or four anchors only Voll and Frei survive, and a directional
                    ' symmetry becomes Voll.
                    If Me.AnkerAnzahl = 2 Or _
                       Me.AnkerAnzahl = 4 Then
                        If .AnkerSymetrie <> enAnkerSymetrie.Voll And _
                           .AnkerSymetrie <> enAnkerSymetrie.Frei Then
                            .AnkerSymetrie = enAnkerSymetrie.Voll
                        End If
                    End If

                Case enElementTyp.Wand_Sandwich
                    If Me.AnkerAnzahl = 2 Then
                        If .AnkerSymetrie <> enAnkerSymetrie.Voll And _
                           .AnkerSymetrie <> enAnkerSymetrie.Frei Then
                            .AnkerSymetrie = enAnkerSymetrie.Voll
                        End If
                    End If

                ' Beams follow the same rule as standard walls. Other counts leave the value
                ' unchanged.
                Case enElementTyp.Balken_Rechteck, enElementTyp.Balken_Doppel_T_Traeger, enElementTyp.Balken_Binder
                    If Me.AnkerAnzahl = 2 Or _
                       Me.AnkerAnzahl = 4 Then
                        If .AnkerSymetrie <> enAnkerSymetrie.Voll And _
                           .AnkerSymetrie <> enAnkerSymetrie.Frei Then
                            .AnkerSymetrie = enAnkerSymetrie.Voll
                        End If
                    End If

                Case enElementTyp.Stuetze
                    If Me.AnkerAnzahl = 1 Then
                    ElseIf Me.AnkerAnzahl = 2 Then
                    End If
                    ' The count checks above have empty branches, so a Stuetze ends up with Voll
                    ' for any anchor count.
                    .AnkerSymetrie = enAnkerSymetrie.Voll

                Case enElementTyp.Rohr
                    ' In the Kaempfer arrangement the symmetry is set to Voll. In the Scheitel
                    ' arrangement one anchor gives Voll, and two anchors keep only Voll or Frei.
                    ' The Standard principle leaves a Rohr unchanged.
                    Select Case Me.AnkerAnordnungsPrinzip
                        Case enAnkerAnordnungsPrinzip.Rohr_ImKaempfer
                            .AnkerSymetrie = enAnkerSymetrie.Voll
                        Case enAnkerAnordnungsPrinzip.Rohr_ImScheitel
                            If Me.AnkerAnzahl = 1 Then
                                .AnkerSymetrie = enAnkerSymetrie.Voll
                            ElseIf Me.AnkerAnzahl = 2 Then
                                If .AnkerSymetrie <> enAnkerSymetrie.Voll And _
                                   .AnkerSymetrie <> enAnkerSymetrie.Frei Then
                                    .AnkerSymetrie = enAnkerSymetrie.Voll
                                End If
                            End If
                    End Select

                Case enElementTyp.SchachtKasten_Rechteckig
                    ' Wall anchors force Voll. Base anchors follow the plate rule: three give
                    ' Frei, and four turn Frei into Voll.
                    Select Case Me.AnkerAnordnungsPrinzip
                        Case enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenStirnseitig
                            .AnkerSymetrie = enAnkerSymetrie.Voll
                        Case enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig
                            .AnkerSymetrie = enAnkerSymetrie.Voll
                        Case enAnkerAnordnungsPrinzip.SchachtKasten_InSohleAussen, enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen
                            If Me.AnkerAnzahl = 3 Then
                                .AnkerSymetrie = enAnkerSymetrie.Frei
                            ElseIf Me.AnkerAnzahl = 4 Then
                                If .AnkerSymetrie = enAnkerSymetrie.Frei Then
                                    .AnkerSymetrie = enAnkerSymetrie.Voll
                                End If
                            End If
                    End Select

                Case enElementTyp.SchachtKasten_Rund
                    ' For a round shaft the two wall principles set Voll only with three or four
                    ' anchors. Other counts and the Standard principle leave the symmetry
                    ' unchanged.
                    Select Case Me.AnkerAnordnungsPrinzip
                        Case enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenStirnseitig
                            If Me.AnkerAnzahl = 3 Then
                                .AnkerSymetrie = enAnkerSymetrie.Voll
                            ElseIf Me.AnkerAnzahl = 4 Then
                                .AnkerSymetrie = enAnkerSymetrie.Voll
                            End If
                        Case enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig
                            If Me.AnkerAnzahl = 3 Then
                                .AnkerSymetrie = enAnkerSymetrie.Voll
                            ElseIf Me.AnkerAnzahl = 4 Then
                                .AnkerSymetrie = enAnkerSymetrie.Voll
                            End If
                        Case enAnkerAnordnungsPrinzip.SchachtKasten_InSohleAussen, enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen
                            If Me.AnkerAnzahl = 3 Then
                                .AnkerSymetrie = enAnkerSymetrie.Frei
                            ElseIf Me.AnkerAnzahl = 4 Then
                                If .AnkerSymetrie = enAnkerSymetrie.Frei Then
                                    .AnkerSymetrie = enAnkerSymetrie.Voll
                                End If
                            End If
                    End Select
            End Select
        End With
    End Sub

    ''' <summary>
    ''' Derives the rigging from the anchor count, element type, anchor type, principle and
    ''' symmetry. Each assignment goes through its property and raises ValueChanged when it changes
    ''' something. Counts other than 1 to 4 leave everything as it is. In many sub-cases the current
    ''' GehaengeTyp is kept, so the result depends on the previous rigging.
    ''' </summary>
    Public Sub SetGehaenge()
        ' AnkerAnzahl is boxed into an Object, and Select Case compares that boxed Integer against
        ' the literal cases.
        Dim aa As Object = Me.AnkerAnzahl
        Dim et As cInputData.enElementTyp = Me.ElementTyp

        Select Case aa
            Case 1
                ' A single anchor always gets SeilKette and AusgleichsWippe No.
                Me.GehaengeTyp = enGehaengeTyp.SeilKette
                Me.AusgleichsWippe = enYesNo.No
            Case 2
                ' Only the listed combinations force a rigging type. A Stuetze gets SeilKette.
                ' Wand_Standard with 6006, Wand_Sandwich with the three named anchor types, and a
                ' Rohr in the Kaempfer arrangement get Traverse. Every other element keeps its
                ' current type.
                If et = enElementTyp.Stuetze Then
                    Me.GehaengeTyp = enGehaengeTyp.SeilKette
                ElseIf et = enElementTyp.Wand_Standard AndAlso Me.Ankertyp = enAnkertyp.LANLADEX_Aufstellanker_6006_ Then
                    Me.GehaengeTyp = enGehaengeTyp.Traverse
                ElseIf et = enElementTyp.Wand_Sandwich AndAlso (Me.Ankertyp = enAnkertyp.LANLADEX_Gekropfte_KK_Anker_6002_ Or _
                                                                Me.Ankertyp = enAnkertyp.Obvotra_Sandwichanker_TPA_FX Or _
                                                                Me.Ankertyp = enAnkertyp.LANLADEX_Aufstellanker_6006_) Then
                    Me.GehaengeTyp = enGehaengeTyp.Traverse
                ElseIf et = enElementTyp.Rohr AndAlso Me.AnkerAnordnungsPrinzip = enAnkerAnordnungsPrinzip.Rohr_ImKaempfer Then
                    Me.GehaengeTyp = enGehaengeTyp.Traverse

                Else
                End If

                ' With two anchors, a DoppelTraverse, whether it was kept or loaded, is reduced to
                ' Traverse.
                If Me.GehaengeTyp = enGehaengeTyp.DoppelTraverse Then
                    Me.GehaengeTyp = enGehaengeTyp.Traverse
                End If

                If Me.GehaengeTyp = enGehaengeTyp.SeilKette Then
                Else
                    ' Walls, beams and columns get direction X. A Rohr gets X in the Scheitel
                    ' arrangement and Y otherwise; for example, Rohr_ImKaempfer gets Traverse
                    ' above and Y here. Plates and shafts keep their direction.
                    If Me.ElementTyp = enElementTyp.Wand_Standard Or _
                       Me.ElementTyp = enElementTyp.Wand_Sandwich Or _
                       Me.ElementTyp = enElementTyp.Balken_Rechteck Or _
                       Me.ElementTyp = enElementTyp.Balken_Doppel_T_Traeger Or _
                       Me.ElementTyp = enElementTyp.Balken_Binder Or _
                       Me.ElementTyp = enElementTyp.Stuetze Then
                        Me.TraverseRichtung = enTraverseRichtung.X
                    ElseIf Me.ElementTyp = enElementTyp.Rohr Then
                        If Me.AnkerAnordnungsPrinzip = enAnkerAnordnungsPrinzip.Rohr_ImScheitel Then
                            Me.TraverseRichtung = enTraverseRichtung.X
                        Else
                            Me.TraverseRichtung = enTraverseRichtung.Y
                        End If
                    End If
                End If

                ' Every two-anchor case ends with AusgleichsWippe No, whatever rigging was chosen.
                Me.AusgleichsWippe = enYesNo.No

            Case 3
                ' Three anchors always get SeilKette and AusgleichsWippe No.
                If Me.GehaengeTyp <> enGehaengeTyp.SeilKette Then
                    Me.GehaengeTyp = enGehaengeTyp.SeilKette
                End If
                Me.AusgleichsWippe = enYesNo.No

            Case 4
                ' A Kassettendecke with Frei symmetry is forced to SeilKette, and beams and walls
                ' are forced to Traverse. Shafts with wall anchors and lid mode Kein or Unten are
                ' raised from SeilKette to Traverse; a DoppelTraverse there stays. All other
                ' four-anchor cases keep the current rigging.
                If et = enElementTyp.Platte_Kassettendecke AndAlso Me.AnkerSymetrie = enAnkerSymetrie.Frei Then
                    Me.GehaengeTyp = enGehaengeTyp.SeilKette

                ElseIf et = enElementTyp.Balken_Rechteck Or _
                       et = enElementTyp.Balken_Doppel_T_Traeger Or _
                       et = enElementTyp.Balken_Binder Or _
                       et = enElementTyp.Wand_Standard Or _
                       et = enElementTyp.Wand_Sandwich Then
                    Me.GehaengeTyp = enGehaengeTyp.Traverse

                ElseIf et = enElementTyp.SchachtKasten_Rund Or _
                                et = enElementTyp.SchachtKasten_Rechteckig Then
                    Dim sch_dm As enDeckelModus
                    If et = enElementTyp.SchachtKasten_Rund Then
                        ' The shaft geometry exists at this point because ElementTyp created it
                        ' when the shaft type was selected.
                        sch_dm = Me.Geom_SchachtRund.DeckelModus
                    ElseIf et = enElementTyp.SchachtKasten_Rechteckig Then
                        sch_dm = Me.Geom_SchachtRechteckig.DeckelModus
                    End If
                    If Me.AnkerAnordnungsPrinzip = enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenStirnseitig Or Me.AnkerAnordnungsPrinzip = enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig Then
                        If sch_dm = enDeckelModus.Kein Or sch_dm = enDeckelModus.Unten Then
                            If Me.GehaengeTyp = enGehaengeTyp.SeilKette Then
                                Me.GehaengeTyp = enGehaengeTyp.Traverse
                            End If
                        End If
                    Else
                    End If

                Else

                End If

                ' The direction is set only for Traverse and DoppelTraverse. With SeilKette it is
                ' left untouched.
                If Me.GehaengeTyp = enGehaengeTyp.SeilKette Then
                Else
                    If Me.ElementTyp = enElementTyp.Wand_Standard Or _
                       Me.ElementTyp = enElementTyp.Wand_Sandwich Or _
                       Me.ElementTyp = enElementTyp.Balken_Rechteck Or _
                       Me.ElementTyp = enElementTyp.Balken_Doppel_T_Traeger Or _
                       Me.ElementTyp = enElementTyp.Balken_Binder Then
                        Me.TraverseRichtung = enTraverseRichtung.X
                    ElseIf Me.ElementTyp = enElementTyp.Platte_Standard Or _
                        Me.ElementTyp = enElementTyp.Platte_Pi Or _
                        Me.ElementTyp = enElementTyp.Platte_Kassettendecke Or _
                        Me.ElementTyp = enElementTyp.SchachtKasten_Rund Then
                        ' For plates and round shafts, automatic layout keeps the current
                        ' direction. Manual layout derives it from Richtung_X or Richtung_Y, while
                        ' Voll and Frei leave it unchanged.
                        If Me.AnkerAnordnungsModus = enAnkerAnordnungsModus.automatisch Then
                            ' do nothing
                        Else
                            ' manuelle Eingabe:
                            If Me.AnkerSymetrie = enAnkerSymetrie.Richtung_X Then
                                Me.TraverseRichtung = enTraverseRichtung.X
                            ElseIf Me.AnkerSymetrie = enAnkerSymetrie.Richtung_Y Then
                                Me.TraverseRichtung = enTraverseRichtung.Y
                            ElseIf Me.AnkerSymetrie = enAnkerSymetrie.Voll Then

                            End If

                        End If

                    ElseIf Me.ElementTyp = enElementTyp.SchachtKasten_Rechteckig Then
                        If Me.AnkerAnordnungsPrinzip = enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenStirnseitig Then
                            If Me.GehaengeTyp = enGehaengeTyp.Traverse Then
                                ' For end-face wall anchors the first anchor's position decides.
                                ' If its dX equals half the wall thickness the direction becomes
                                ' X; otherwise a dY equal to half the thickness selects Y.
                                ' Example: WandDicke 0.2 and dX 0.1 give X. Both are exact Single
                                ' comparisons, so a coordinate that differs by rounding matches
                                ' neither, and the direction stays unchanged.
                                If Me.AnkerLage(0).dX = Me.Geom_SchachtRechteckig.WandDicke / 2 Then
                                    Me.TraverseRichtung = enTraverseRichtung.X
                                ElseIf Me.AnkerLage(0).dY = Me.Geom_SchachtRechteckig.WandDicke / 2 Then
                                    Me.TraverseRichtung = enTraverseRichtung.Y
                                End If
                            ElseIf Me.GehaengeTyp = enGehaengeTyp.DoppelTraverse Then
                                ' With DoppelTraverse the direction follows the symmetry, as in
                                ' manual plate layout.
                                If Me.AnkerSymetrie = enAnkerSymetrie.Richtung_X Then
                                    Me.TraverseRichtung = enTraverseRichtung.X
                                ElseIf Me.AnkerSymetrie = enAnkerSymetrie.Richtung_Y Then
                                    Me.TraverseRichtung = enTraverseRichtung.Y
                                ElseIf Me.AnkerSymetrie = enAnkerSymetrie.Voll Then
                                End If
                            End If
                        ElseIf Me.AnkerAnordnungsPrinzip = enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig Then
                            If Me.GehaengeTyp = enGehaengeTyp.Traverse Then
                                ' For wall-side anchors, a first anchor with dX exactly 0 gives X;
                                ' otherwise dY exactly 0 gives Y. Other positions leave the
                                ' direction unchanged.
                                If Me.AnkerLage(0).dX = 0 Then
                                    Me.TraverseRichtung = enTraverseRichtung.X
                                ElseIf Me.AnkerLage(0).dY = 0 Then
                                    Me.TraverseRichtung = enTraverseRichtung.Y
                                End If
                            ElseIf Me.GehaengeTyp = enGehaengeTyp.DoppelTraverse Then
                                If Me.AnkerSymetrie = enAnkerSymetrie.Richtung_X Then
                                    Me.TraverseRichtung = enTraverseRichtung.X
                                ElseIf Me.AnkerSymetrie = enAnkerSymetrie.Richtung_Y Then
                                    Me.TraverseRichtung = enTraverseRichtung.Y
                                ElseIf Me.AnkerSymetrie = enAnkerSymetrie.Voll Then
                                End If
                            End If
                        Else
                            ' manuelle Eingabe:
                            If Me.AnkerSymetrie = enAnkerSymetrie.Richtung_X Then
                                ' The base-anchor principles take the direction from Richtung_X or
                                ' Richtung_Y regardless of the layout mode.
                                Me.TraverseRichtung = enTraverseRichtung.X
                            ElseIf Me.AnkerSymetrie = enAnkerSymetrie.Richtung_Y Then
                                Me.TraverseRichtung = enTraverseRichtung.Y
                            ElseIf Me.AnkerSymetrie = enAnkerSymetrie.Voll Then
                            End If
                        End If

                    End If



                End If

                ' AusgleichsWippe is reset only when a traverse is used. With SeilKette and four
                ' anchors, the current setting, Yes or No, is kept.
                If Me.GehaengeTyp = enGehaengeTyp.SeilKette Then
                Else
                    Me.AusgleichsWippe = enYesNo.No
                End If

            Case Else
                ' nothing
        End Select
    End Sub

    ''' <summary>
    ''' Subscribes this instance to prop, to the current geometry and to the anchor list. For walls
    ''' both the container and the inner wall or layer are subscribed, and shafts also get
    ''' DeckelModusChanged. AddHandler adds a delegate even if the same one is already attached, so
    ''' each call needs a matching RemoveEventHandlers; otherwise handlers run more than once.
    ''' </summary>
    Public Sub AddEventHandlers()
        AddHandler prop.ValueChanged, AddressOf Property_ValueChanged

        ' -----------------------------------------------------------------------------
        Dim currentGeometrie As cGeometrie_PlatteStandard
        ' The geometry is resolved from the current ElementTyp, so it must exist before this runs.
        ' The constructor creates Geom_PlatteStd before calling this method.
        currentGeometrie = GetCurrentGeometry()

        If ElementTyp = enElementTyp.Wand_Standard Then
            If Geom_WandStd IsNot Nothing Then
                AddHandler Geom_WandStd.ValueChanged, AddressOf Geometrie_ValueChanged
            End If
        ElseIf ElementTyp = enElementTyp.Wand_Sandwich Then
            If Geom_WandSandwich IsNot Nothing Then
                AddHandler Geom_WandSandwich.ValueChanged, AddressOf Geometrie_ValueChanged
            End If
        ElseIf ElementTyp = enElementTyp.SchachtKasten_Rund Then
            AddHandler Geom_SchachtRund.DeckelModusChanged, AddressOf cGeometrieSchacht_DeckelModusChanged
        ElseIf ElementTyp = enElementTyp.SchachtKasten_Rechteckig Then
            AddHandler Geom_SchachtRechteckig.DeckelModusChanged, AddressOf cGeometrieSchacht_DeckelModusChanged
        End If

        AddHandler currentGeometrie.ValueChanged, AddressOf Geometrie_ValueChanged

        ' -----------------------------------------------------------------------------
        AddHandler _liAnkerLage.ValueChanged, AddressOf AnchorList_ValueChanged
        ' -----------------------------------------------------------------------------
    End Sub

    ''' <summary>
    ''' Mirrors AddEventHandlers. It removes prop's forwarding and the geometry and anchor-list
    ''' subscriptions. Setters that call RaiseEvent themselves still announce changes while it is in
    ''' effect.
    ''' </summary>
    Public Sub RemoveEventHandlers()
        RemoveHandler prop.ValueChanged, AddressOf Property_ValueChanged

        ' -----------------------------------------------------------------------------
        Dim currentGeometrie As cGeometrie_PlatteStandard
        currentGeometrie = GetCurrentGeometry()

        If ElementTyp = enElementTyp.Wand_Standard Then
            If Geom_WandStd IsNot Nothing Then
                RemoveHandler Geom_WandStd.ValueChanged, AddressOf Geometrie_ValueChanged
            End If
        ElseIf ElementTyp = enElementTyp.Wand_Sandwich Then
            If Geom_WandSandwich IsNot Nothing Then
                RemoveHandler Geom_WandSandwich.ValueChanged, AddressOf Geometrie_ValueChanged
            End If
        ElseIf ElementTyp = enElementTyp.SchachtKasten_Rund Then
            RemoveHandler Geom_SchachtRund.DeckelModusChanged, AddressOf cGeometrieSchacht_DeckelModusChanged
        ElseIf ElementTyp = enElementTyp.SchachtKasten_Rechteckig Then
            RemoveHandler Geom_SchachtRechteckig.DeckelModusChanged, AddressOf cGeometrieSchacht_DeckelModusChanged
        End If

        RemoveHandler currentGeometrie.ValueChanged, AddressOf Geometrie_ValueChanged
        ' -----------------------------------------------------------------------------
        RemoveHandler _liAnkerLage.ValueChanged, AddressOf AnchorList_ValueChanged
        ' -----------------------------------------------------------------------------
    End Sub

    ' -----------------------------------------------------------------------------
    Public Sub cGeometrieSchacht_DeckelModusChanged(sender As Object)
        ' delete all point loads and uniform loads
        If Me.ElementTyp = enElementTyp.SchachtKasten_Rechteckig Then
            ' The loads are dropped, not moved to fit the new lid mode. Afterwards the event is
            ' forwarded with the sender received from the shaft geometry.
            Geom_SchachtRechteckig.Punktlasten.Clear()
            Geom_SchachtRechteckig.Linienlasten.Clear()
        ElseIf Me.ElementTyp = enElementTyp.SchachtKasten_Rund Then
            Geom_SchachtRund.Punktlasten.Clear()
            Geom_SchachtRund.Linienlasten.Clear()
        End If

        RaiseEvent ValueChanged(sender)
    End Sub
    ' -----------------------------------------------------------------------------

    ' -----------------------------------------------------------------------------
    Public Sub AnchorList_ValueChanged(sender As Object)
        ' Forwards anchor-list changes with the list's sender. AddEventHandlers subscribes this
        ' handler.
        RaiseEvent ValueChanged(sender)
    End Sub
    ' -----------------------------------------------------------------------------


    Private Sub FireEvent_ValueChanged(ByVal sender As Object)
        RemoveEventHandlers()
        RaiseEvent ValueChanged(sender)
        AddEventHandlers()
    End Sub

    ''' <summary>
    ''' Loads are clamped before ValueChanged is raised, so listeners already see corrected
    ''' positions. Point loads are handled first, then line loads, and both checks edit the load
    ''' objects in place.
    ''' </summary>
    Private Sub Geometrie_ValueChanged(ByVal sender As Object)
        CheckPointLoads()
        CheckLinearLoads()
        RaiseEvent ValueChanged(sender)
    End Sub

#End Region

    ''' <summary>
    ''' Returns the object whose loads and ValueChanged event this class works with. For
    ''' Wand_Standard that is the inner wall; for Wand_Sandwich it is the layer at
    ''' WandSchichten.SelectedIndex 0 to 2. Any other index, like Kein, ends in Nothing.
    ''' </summary>
    Public Function GetCurrentGeometry() As cGeometrie_PlatteStandard
        With Me
            Select Case .ElementTyp
                Case enElementTyp.Platte_Standard
                    Return .Geom_PlatteStd
                Case enElementTyp.Platte_Pi
                    Return .Geom_PlattePi
                Case enElementTyp.Platte_Kassettendecke
                    Return .Geom_PlatteKasettendecke

                Case enElementTyp.Balken_Rechteck
                    Return .Geom_BalkenRechteck
                Case enElementTyp.Balken_Doppel_T_Traeger
                    Return .Geom_BalkenDoppelTtraeger
                Case enElementTyp.Balken_Binder
                    Return .Geom_BalkenBinder

                Case enElementTyp.Wand_Standard
                    Return .Geom_WandStd.Wand
                Case enElementTyp.Wand_Sandwich
                    If .Geom_WandSandwich.WandSchichten.SelectedIndex = 0 Then
                        Return .Geom_WandSandwich.WandSchichten.Item(0)
                    ElseIf .Geom_WandSandwich.WandSchichten.SelectedIndex = 1 Then
                        Return .Geom_WandSandwich.WandSchichten.Item(1)
                    ElseIf .Geom_WandSandwich.WandSchichten.SelectedIndex = 2 Then
                        Return .Geom_WandSandwich.WandSchichten.Item(2)
                    End If

                Case enElementTyp.Stuetze
                    Return .Geom_Stuetze

                Case enElementTyp.Rohr
                    Return .Geom_Rohr

                Case enElementTyp.SchachtKasten_Rechteckig
                    Return .Geom_SchachtRechteckig

                Case enElementTyp.SchachtKasten_Rund
                    Return .Geom_SchachtRund

                Case Else
                    Return Nothing
            End Select
        End With
        Return Nothing
    End Function

    ''' <summary>
    ''' Clamps each end of every line load into the element rectangle, coordinate by coordinate,
    ''' when that end lies outside it. The two ends are checked separately. Example: with limits 6
    ''' by 2, a start point at (-0.5, 2.4) becomes (0, 2). The 0-by-0 starting rectangle is replaced
    ''' for every element type GetElementLimits handles.
    ''' </summary>
    Private Sub CheckLinearLoads()
        Dim elementLimits As New System.Drawing.RectangleF(0, 0, 0, 0)
        ' If the geometry of the current type does not exist, there is nothing to clamp and the
        ' method returns without touching any load.
        If Not GetElementLimits(elementLimits) Then Exit Sub

        Dim geoBasis As cGeometrie_PlatteStandard
        geoBasis = GetCurrentGeometry()

        ' For Wand_Sandwich the limits come from layer 0 while geoBasis is the selected layer.
        ' Line loads of every layer are therefore clamped to the first layer's length and
        ' thickness.
        For Each LLd As cLinearLoad In geoBasis.Linienlasten
            If Not meldeFen.cGeometrie2D.IsPointFittingInRectangle(New PointF(LLd.StartPt_dX, LLd.StartPt_dY), elementLimits, True) Then
                If LLd.StartPt_dX < 0 Then LLd.StartPt_dX = 0
                If LLd.StartPt_dX > elementLimits.Width Then LLd.StartPt_dX = elementLimits.Width

                If LLd.StartPt_dY < 0 Then LLd.StartPt_dY = 0
                If LLd.StartPt_dY > elementLimits.Height Then LLd.StartPt_dY = elementLimits.Height
            End If
            If Not meldeFen.cGeometrie2D.IsPointFittingInRectangle(New PointF(LLd.EndPt_dX, LLd.EndPt_dY), elementLimits, True) Then
                If LLd.EndPt_dX < 0 Then LLd.EndPt_dX = 0
                If LLd.EndPt_dX > elementLimits.Width Then LLd.EndPt_dX = elementLimits.Width

                If LLd.EndPt_dY < 0 Then LLd.EndPt_dY = 0
                If LLd.EndPt_dY > elementLimits.Height Then LLd.EndPt_dY = elementLimits.Height
            End If
        Next

    End Sub

    ''' <summary>
    ''' The clamp rectangle for loads starts at (0, 0) and spans the length by the second
    ''' cross-section dimension. Types not listed keep the rectangle passed in. False means the
    ''' geometry of the current type has not been created.
    ''' </summary>
    Private Function GetElementLimits(ByRef elementLimits As System.Drawing.RectangleF) As Boolean
        Select Case Me.ElementTyp
            Case enElementTyp.Platte_Standard
                If Me.Geom_PlatteStd Is Nothing Then Return False
                elementLimits = New System.Drawing.RectangleF(0, 0, Me.Geom_PlatteStd.BauteilLaenge, Me.Geom_PlatteStd.BauteilBreite)
            Case enElementTyp.Platte_Pi
                If Me.Geom_PlattePi Is Nothing Then Return False
                elementLimits = New System.Drawing.RectangleF(0, 0, Me.Geom_PlattePi.BauteilLaenge, Me.Geom_PlattePi.BauteilBreite)
            Case enElementTyp.Platte_Kassettendecke
                If Me.Geom_PlatteKasettendecke Is Nothing Then Return False
                elementLimits = New System.Drawing.RectangleF(0, 0, Me.Geom_PlatteKasettendecke.BauteilLaenge, Me.Geom_PlatteKasettendecke.BauteilBreite)
            Case enElementTyp.Wand_Standard
                If Me.Geom_WandStd Is Nothing Then Return False
                elementLimits = New System.Drawing.RectangleF(0, 0, Me.Geom_WandStd.Wand.BauteilLaenge, Me.Geom_WandStd.Wand.BauteilDicke)
            Case enElementTyp.Wand_Sandwich
                If Me.Geom_WandSandwich Is Nothing Then Return False
                elementLimits = New System.Drawing.RectangleF(0, 0, Me.Geom_WandSandwich.WandSchichten.Item(0).BauteilLaenge, Me.Geom_WandSandwich.WandSchichten.Item(0).BauteilDicke)
            Case enElementTyp.Balken_Rechteck
                If Me.Geom_BalkenRechteck Is Nothing Then Return False
                elementLimits = New System.Drawing.RectangleF(0, 0, Me.Geom_BalkenRechteck.BauteilLaenge, Me.Geom_BalkenRechteck.BauteilBreite)
            Case enElementTyp.Balken_Doppel_T_Traeger
                If Me.Geom_BalkenDoppelTtraeger Is Nothing Then Return False
                ' I-girders and trusses use BreiteOben as the second dimension of the rectangle.
                elementLimits = New System.Drawing.RectangleF(0, 0, Me.Geom_BalkenDoppelTtraeger.BauteilLaenge, Me.Geom_BalkenDoppelTtraeger.BreiteOben)
            Case enElementTyp.Balken_Binder
                If Me.Geom_BalkenBinder Is Nothing Then Return False
                elementLimits = New System.Drawing.RectangleF(0, 0, Me.Geom_BalkenBinder.BauteilLaenge, Me.Geom_BalkenBinder.BreiteOben)
            Case enElementTyp.Stuetze
                If Me.Geom_Stuetze Is Nothing Then Return False
                elementLimits = New System.Drawing.RectangleF(0, 0, Me.Geom_Stuetze.BauteilLaenge, Me.Geom_Stuetze.BauteilBreite)
            Case enElementTyp.Rohr
                If Me.Geom_Rohr Is Nothing Then Return False
                elementLimits = New System.Drawing.RectangleF(0, 0, Me.Geom_Rohr.BauteilLaenge, Me.Geom_Rohr.DurchmesserAussen)
            Case enElementTyp.SchachtKasten_Rund
                If Me.Geom_SchachtRund Is Nothing Then Return False
                ' A round shaft is bounded by its outer diameter in both directions; for example,
                ' 2.0 gives a 2.0 by 2.0 square.
                elementLimits = New System.Drawing.RectangleF(0, 0, Me.Geom_SchachtRund.DurchmesserAussen, Me.Geom_SchachtRund.DurchmesserAussen)
            Case enElementTyp.SchachtKasten_Rechteckig
                If Me.Geom_SchachtRechteckig Is Nothing Then Return False
                elementLimits = New System.Drawing.RectangleF(0, 0, Me.Geom_SchachtRechteckig.BauteilLaenge, Me.Geom_SchachtRechteckig.BauteilBreite)
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Moves point loads to valid positions in two steps. First comes a type-specific snap:
    ''' mid-thickness for walls and beams, the centre for columns, and wall centre lines or lid
    ''' areas for shafts. Then every type except the round shaft is clamped into the element
    ''' rectangle. The 1-by-1 starting rectangle is replaced by GetElementLimits for each geometry
    ''' type.
    ''' </summary>
    Private Sub CheckPointLoads()
        ' assume element size to be 1m x 1m (satisfying all needs)
        Dim elementLimits As New System.Drawing.RectangleF(0, 0, 1, 1)
        If Not GetElementLimits(elementLimits) Then Exit Sub

        Dim geoBasis As cGeometrie_PlatteStandard
        geoBasis = GetCurrentGeometry()

        For Each PLd As cPointLoad In geoBasis.Punktlasten
            ' set dY to element's margin
            If Me.ElementTyp = enElementTyp.Wand_Standard Then
                ' Walls carry point loads on the middle of their thickness; a thickness of 0.2
                ' gives dY 0.1. dX is kept here and clamped later.
                PLd._dY = Me.Geom_WandStd.Wand.BauteilDicke / 2
            ElseIf Me.ElementTyp = enElementTyp.Wand_Sandwich Then
                ' Only loads on layers 1 and 3 are moved, each to the middle of its own layer.
                ' Loads on layer 2 keep their dY.
                If PLd.SchichtNummer = 1 Then
                    PLd._dY = Me.Geom_WandSandwich.WandSchichten.Item(0).BauteilDicke / 2
                ElseIf PLd.SchichtNummer = 3 Then
                    PLd._dY = Me.Geom_WandSandwich.WandSchichten.Item(2).BauteilDicke / 2
                End If

            ElseIf Me.ElementTyp = enElementTyp.Balken_Rechteck Then
                ' Beams put point loads on the centre line of their width, using BauteilBreite or
                ' BreiteOben halved.
                PLd._dY = Me.Geom_BalkenRechteck.BauteilBreite / 2
            ElseIf Me.ElementTyp = enElementTyp.Balken_Doppel_T_Traeger Then
                PLd._dY = Me.Geom_BalkenDoppelTtraeger.BreiteOben / 2
            ElseIf Me.ElementTyp = enElementTyp.Balken_Binder Then
                PLd._dY = Me.Geom_BalkenBinder.BreiteOben / 2

            ElseIf Me.ElementTyp = enElementTyp.Stuetze Then
                ' A column load is moved to the centre of the column's length and width; for
                ' example, 4.0 by 0.4 gives (2.0, 0.2).
                PLd._dY = Me.Geom_Stuetze.BauteilBreite / 2
                PLd._dX = Me.Geom_Stuetze.BauteilLaenge / 2

            ElseIf Me.ElementTyp = enElementTyp.Rohr Then
                ' Pipes set dY to half the outer diameter and keep dX.
                PLd._dY = Me.Geom_Rohr.DurchmesserAussen / 2

            ElseIf Me.ElementTyp = enElementTyp.SchachtKasten_Rund Then
                Select Case Me.Geom_SchachtRund.DeckelModus
                    ' Mode Kein leaves round-shaft loads untouched, and the rectangle clamp
                    ' further down is skipped for round shafts as well.
                    Case enDeckelModus.Kein
                        ' Wall modus: nothing to do at all...
                    Case enDeckelModus.Unten
                        ' In mode Unten a load must lie inside the circle of radius
                        ' DurchmesserInnen/2 around the shaft centre. A load outside it moves onto
                        ' the horizontal axis, halfway between the inner face and the centre.
                        ' Example: outer 2.0 and inner 1.6 give XBorder 0.2, dX 0.6 and dY 1.0.
                        Dim scheiteldeckelCirle As New cCircle(New PointF(Me.Geom_SchachtRund.DurchmesserAussen / 2, Me.Geom_SchachtRund.DurchmesserAussen / 2), Me.Geom_SchachtRund.DurchmesserInnen / 2)
                        If Not meldeFen.cGeometrie2D.IsPointFittingInCircle(New PointF(PLd._dX, PLd._dY), scheiteldeckelCirle, True) Then
                            Dim XBorder As Single = (Me.Geom_SchachtRund.DurchmesserAussen - Me.Geom_SchachtRund.DurchmesserInnen) / 2
                            PLd._dX = XBorder + (Me.Geom_SchachtRund.DurchmesserInnen / 4)
                            PLd._dY = Me.Geom_SchachtRund.DurchmesserAussen / 2
                        End If
                    Case enDeckelModus.Oben
                        ' In mode Oben the whole outer disc is allowed. A load outside it moves
                        ' halfway between the left edge and the centre; an outer diameter of 2.0
                        ' gives (0.5, 1.0).
                        Dim bodendeckelCirle As New cCircle(New PointF(Me.Geom_SchachtRund.DurchmesserAussen / 2, Me.Geom_SchachtRund.DurchmesserAussen / 2), Me.Geom_SchachtRund.DurchmesserAussen / 2)
                        If Not meldeFen.cGeometrie2D.IsPointFittingInCircle(New PointF(PLd._dX, PLd._dY), bodendeckelCirle, True) Then
                            PLd._dX = Me.Geom_SchachtRund.DurchmesserAussen / 4
                            PLd._dY = Me.Geom_SchachtRund.DurchmesserAussen / 2
                        End If
                End Select

            ElseIf Me.ElementTyp = enElementTyp.SchachtKasten_Rechteckig Then
                ' In mode Kein every load is pulled onto a wall centre line. Along X, values at or
                ' below WandDicke go to WandDicke/2, values from BauteilLaenge - WandDicke upward
                ' go to BauteilLaenge - WandDicke/2, and interior values stay. Example with length
                ' 3.0 and wall 0.2: dX -0.3 becomes 0.1, and dX 2.9 and 3.5 both become 2.9.
                Select Case Me.Geom_SchachtRechteckig.DeckelModus
                    Case enDeckelModus.Kein
                        If PLd._dX <= Me.Geom_SchachtRechteckig.WandDicke Then
                            PLd._dX = Me.Geom_SchachtRechteckig.WandDicke / 2
                        ElseIf PLd._dX > Me.Geom_SchachtRechteckig.WandDicke AndAlso _
                               PLd._dX < Me.Geom_SchachtRechteckig.BauteilLaenge - Me.Geom_SchachtRechteckig.WandDicke Then
                            ' do nothing, it's already inside...
                        ElseIf PLd._dX >= Me.Geom_SchachtRechteckig.BauteilLaenge - Me.Geom_SchachtRechteckig.WandDicke AndAlso _
                               PLd._dX <= Me.Geom_SchachtRechteckig.BauteilLaenge Then
                            PLd._dX = Me.Geom_SchachtRechteckig.BauteilLaenge - Me.Geom_SchachtRechteckig.WandDicke / 2
                        ElseIf PLd._dX > Me.Geom_SchachtRechteckig.BauteilLaenge Then
                            PLd._dX = Me.Geom_SchachtRechteckig.BauteilLaenge - Me.Geom_SchachtRechteckig.WandDicke / 2
                        End If

                        ' Along Y the same snapping applies, but a load that is interior in both
                        ' directions moves to the nearer long wall. With width 2.0 and wall 0.2,
                        ' (1.5, 0.7) gets dY 0.1 and (1.5, 1.3) gets dY 1.9. dX has already been
                        ' snapped, so a load moved onto an X wall never counts as interior here.
                        If PLd._dY <= Me.Geom_SchachtRechteckig.WandDicke Then
                            PLd._dY = Me.Geom_SchachtRechteckig.WandDicke / 2
                        ElseIf PLd._dY > Me.Geom_SchachtRechteckig.WandDicke AndAlso _
                               PLd._dY < Me.Geom_SchachtRechteckig.BauteilBreite - Me.Geom_SchachtRechteckig.WandDicke Then
                            If PLd._dX > Me.Geom_SchachtRechteckig.WandDicke AndAlso _
                                   PLd._dX < Me.Geom_SchachtRechteckig.BauteilLaenge - Me.Geom_SchachtRechteckig.WandDicke Then
                                If PLd._dY < Me.Geom_SchachtRechteckig.BauteilBreite / 2 Then
                                    PLd._dY = Me.Geom_SchachtRechteckig.WandDicke / 2
                                Else
                                    PLd._dY = Me.Geom_SchachtRechteckig.BauteilBreite - Me.Geom_SchachtRechteckig.WandDicke / 2
                                End If
                            End If
                        ElseIf PLd._dY >= Me.Geom_SchachtRechteckig.BauteilBreite - Me.Geom_SchachtRechteckig.WandDicke AndAlso _
                               PLd._dY <= Me.Geom_SchachtRechteckig.BauteilBreite Then
                            PLd._dY = Me.Geom_SchachtRechteckig.BauteilBreite - Me.Geom_SchachtRechteckig.WandDicke / 2
                        ElseIf PLd._dY > Me.Geom_SchachtRechteckig.BauteilBreite Then
                            PLd._dY = Me.Geom_SchachtRechteckig.BauteilBreite - Me.Geom_SchachtRechteckig.WandDicke / 2
                        End If
                    Case enDeckelModus.Unten
                        ' In mode Unten the walls snap the same way, but interior points stay
                        ' where they are in both directions.
                        If PLd._dX <= Me.Geom_SchachtRechteckig.WandDicke Then
                            PLd._dX = Me.Geom_SchachtRechteckig.WandDicke / 2
                        ElseIf PLd._dX > Me.Geom_SchachtRechteckig.WandDicke AndAlso _
                               PLd._dX < Me.Geom_SchachtRechteckig.BauteilLaenge - Me.Geom_SchachtRechteckig.WandDicke Then
                            ' do nothing, it's already inside...
                        ElseIf PLd._dX >= Me.Geom_SchachtRechteckig.BauteilLaenge - Me.Geom_SchachtRechteckig.WandDicke AndAlso _
                               PLd._dX <= Me.Geom_SchachtRechteckig.BauteilLaenge Then
                            PLd._dX = Me.Geom_SchachtRechteckig.BauteilLaenge - Me.Geom_SchachtRechteckig.WandDicke / 2
                        ElseIf PLd._dX > Me.Geom_SchachtRechteckig.BauteilLaenge Then
                            PLd._dX = Me.Geom_SchachtRechteckig.BauteilLaenge - Me.Geom_SchachtRechteckig.WandDicke / 2
                        End If

                        If PLd._dY <= Me.Geom_SchachtRechteckig.WandDicke Then
                            PLd._dY = Me.Geom_SchachtRechteckig.WandDicke / 2
                        ElseIf PLd._dY > Me.Geom_SchachtRechteckig.WandDicke AndAlso _
                               PLd._dY < Me.Geom_SchachtRechteckig.BauteilBreite - Me.Geom_SchachtRechteckig.WandDicke Then
                            ' do nothing, it's already inside...
                        ElseIf PLd._dY >= Me.Geom_SchachtRechteckig.BauteilBreite - Me.Geom_SchachtRechteckig.WandDicke AndAlso _
                               PLd._dY <= Me.Geom_SchachtRechteckig.BauteilBreite Then
                            PLd._dY = Me.Geom_SchachtRechteckig.BauteilBreite - Me.Geom_SchachtRechteckig.WandDicke / 2
                        ElseIf PLd._dY > Me.Geom_SchachtRechteckig.BauteilBreite Then
                            PLd._dY = Me.Geom_SchachtRechteckig.BauteilBreite - Me.Geom_SchachtRechteckig.WandDicke / 2
                        End If
                    Case enDeckelModus.Oben
                        ' In mode Oben only values beyond the length or width are cut back to the
                        ' edge. Negative values are handled by the rectangle clamp below.
                        If PLd._dX > Me.Geom_SchachtRechteckig.BauteilLaenge Then
                            PLd._dX = Me.Geom_SchachtRechteckig.BauteilLaenge
                        End If

                        If PLd._dY > Me.Geom_SchachtRechteckig.BauteilBreite Then
                            PLd._dY = Me.Geom_SchachtRechteckig.BauteilBreite
                        End If
                End Select
            End If
            ' ------------------------------------------------------

            If Me.ElementTyp = enElementTyp.Wand_Sandwich Then
                ' In the second step, a sandwich load is clamped to the length and thickness of
                ' its own layer, 1 or 3. A layer-2 load uses whatever rectangle elementLimits last
                ' held: the layer-0 rectangle from GetElementLimits until a layer-1 or layer-3
                ' load has replaced it.
                If PLd.SchichtNummer = 1 Then
                    elementLimits = New System.Drawing.RectangleF(0, 0, Me.Geom_WandSandwich.WandSchichten(0).BauteilLaenge, Me.Geom_WandSandwich.WandSchichten(0).BauteilDicke)
                ElseIf PLd.SchichtNummer = 3 Then
                    elementLimits = New System.Drawing.RectangleF(0, 0, Me.Geom_WandSandwich.WandSchichten(2).BauteilLaenge, Me.Geom_WandSandwich.WandSchichten(2).BauteilDicke)
                End If
                If Not meldeFen.cGeometrie2D.IsPointFittingInRectangle(New PointF(PLd._dX, PLd._dY), elementLimits, True) Then
                    If PLd._dX < 0 Then PLd._dX = 0
                    If PLd._dX > elementLimits.Width Then PLd._dX = elementLimits.Width

                    If PLd._dY < 0 Then PLd._dY = 0
                    If PLd._dY > elementLimits.Height Then PLd._dY = elementLimits.Height
                End If
            ElseIf Me.ElementTyp = enElementTyp.SchachtKasten_Rund Then


            Else
                ' For all other types, a point outside the rectangle is clamped coordinate by
                ' coordinate; limits 6 by 2 turn (7, -1) into (6, 0).
                If Not meldeFen.cGeometrie2D.IsPointFittingInRectangle(New PointF(PLd._dX, PLd._dY), elementLimits, True) Then
                    If PLd._dX < 0 Then PLd._dX = 0
                    If PLd._dX > elementLimits.Width Then PLd._dX = elementLimits.Width

                    If PLd._dY < 0 Then PLd._dY = 0
                    If PLd._dY > elementLimits.Height Then PLd._dY = elementLimits.Height
                End If
            End If

        Next
    End Sub

    ''' <summary>
    ''' Compares the data a calculation depends on, field by field, and returns at the first
    ''' difference. Geometry is compared only for the current element type. Floating values must
    ''' match exactly, except anchor coordinates, which may differ by up to 0.01; dX 1.005 against
    ''' 1.012 counts as equal. AktiveBetonklassen, AktiveMatAusfuehrungen, AutoAnkerMode and
    ''' ParentElement are not compared.
    ''' </summary>
    Public Function DataEquals(ByVal data As cInputData) As Boolean
        If data Is Nothing Then Return False
        If Not Me.Allgemein.DataEquals(data.Allgemein) Then Return False
        If Not Me.AnkerVerwendung = data.AnkerVerwendung Then Return False
        If Not Me.HebendesElement = data.HebendesElement Then Return False
        ' ElementTyp is checked before the geometry switch, so both sides hold the same type when
        ' that type's geometry is compared.
        If Not Me.ElementTyp = data.ElementTyp Then Return False
        Select Case Me.ElementTyp
            Case enElementTyp.Platte_Standard
                If Not Me.Geom_PlatteStd.DataEquals(data.Geom_PlatteStd) Then Return False
            Case enElementTyp.Platte_Pi
                If Not Me.Geom_PlattePi.DataEquals(data.Geom_PlattePi) Then Return False
            Case enElementTyp.Platte_Kassettendecke
                If Not Me.Geom_PlatteKasettendecke.DataEquals(data.Geom_PlatteKasettendecke) Then Return False
            Case enElementTyp.Wand_Standard
                If Not Me.Geom_WandStd.DataEquals(data.Geom_WandStd) Then Return False
            Case enElementTyp.Wand_Sandwich
                If Not Me.Geom_WandSandwich.DataEquals(data.Geom_WandSandwich) Then Return False
            Case enElementTyp.Balken_Rechteck
                If Not Me.Geom_BalkenRechteck.DataEquals(data.Geom_BalkenRechteck) Then Return False
            Case enElementTyp.Balken_Doppel_T_Traeger
                If Not Me.Geom_BalkenDoppelTtraeger.DataEquals(data.Geom_BalkenDoppelTtraeger) Then Return False
            Case enElementTyp.Balken_Binder
                If Not Me.Geom_BalkenBinder.DataEquals(data.Geom_BalkenBinder) Then Return False
            Case enElementTyp.Stuetze
                If Not Me.Geom_Stuetze.DataEquals(data.Geom_Stuetze) Then Return False
            Case enElementTyp.Rohr
                If Not Me.Geom_Rohr.DataEquals(data.Geom_Rohr) Then Return False
            Case enElementTyp.SchachtKasten_Rund
                If Not Me.Geom_SchachtRund.DataEquals(data.Geom_SchachtRund) Then Return False
            Case enElementTyp.SchachtKasten_Rechteckig
                If Not Me.Geom_SchachtRechteckig.DataEquals(data.Geom_SchachtRechteckig) Then Return False
        End Select
        If Not Me.SpezGewicht = data.SpezGewicht Then Return False
        If Not Me.LastfallGruppe_Werk = data.LastfallGruppe_Werk Then Return False
        If Not Me.LastfallGruppe_Baustelle = data.LastfallGruppe_Baustelle Then Return False
        If Not Me.Betonklasse_Werk = data.Betonklasse_Werk Then Return False
        If Not Me.Betonklasse_Baustelle = data.Betonklasse_Baustelle Then Return False
        If Not Me.Stossfaktor_Werk = data.Stossfaktor_Werk Then Return False
        If Not Me.Stossfaktor_Baustelle = data.Stossfaktor_Baustelle Then Return False
        If Not Me.Schalungshaftung = data.Schalungshaftung Then Return False
        If Not Me.AnkerAnordnungsPrinzip = data.AnkerAnordnungsPrinzip Then Return False
        If Not Me.AnkerAnzahl = data.AnkerAnzahl Then Return False
        If Not Me.AnkerAnordnungsModus = data.AnkerAnordnungsModus Then Return False
        If Not Me.AnkerSymetrie = data.AnkerSymetrie Then Return False
        ' The loop indexes data's anchor list with this instance's positions, so data needs at
        ' least as many anchors as this list holds.
        For i As Integer = 0 To Me.AnkerLage.Count - 1
            If Math.Abs(Me.AnkerLage.Item(i).dX - data.AnkerLage.Item(i).dX) > 0.01 Then Return False
            If Math.Abs(Me.AnkerLage.Item(i).dY - data.AnkerLage.Item(i).dY) > 0.01 Then Return False
            If Math.Abs(Me.AnkerLage.Item(i).dZ - data.AnkerLage.Item(i).dZ) > 0.01 Then Return False
            If Not Me.AnkerLage.Item(i).Randabstand = data.AnkerLage.Item(i).Randabstand Then Return False
            If Not Me.AnkerLage.Item(i).Valid = data.AnkerLage.Item(i).Valid Then Return False
        Next
        If Not Me.GehaengeTyp = data.GehaengeTyp Then Return False
        If Not Me.TraverseRichtung = data.TraverseRichtung Then Return False
        If Not Me.AusgleichsWippe = data.AusgleichsWippe Then Return False
        If Not Me.Seilneigungswinkel = data.Seilneigungswinkel Then Return False
        If Not Me.Ankersystem = data.Ankersystem Then Return False
        If Not Me.Ankertyp = data.Ankertyp Then Return False
        If Not Me.MatAusfuehrung = data.MatAusfuehrung Then Return False
        If Not Me.Lastaufnahmemittel_Hulsenanker = data.Lastaufnahmemittel_Hulsenanker Then Return False
        If Not Me.SelectedAnchorMarking = data.SelectedAnchorMarking Then Return False

        Return True
    End Function

    ''' <summary>
    ''' Builds the default state. The Platte_Standard geometry matches the field default of
    ''' _ElementTyp and is created directly rather than through the ElementTyp setter. The four
    ''' anchors are created with Valid True, whereas the AnkerAnzahl setter creates them with Valid
    ''' False.
    ''' </summary>
    Public Sub New()
        Geom_PlatteStd = New cGeometrie_PlatteStandard

        ' load pre-defined positions of anchor points
        AnkerLage.Clear()
        For i As Integer = 1 To AnkerAnzahl
            ' ParentElement is still Nothing here, even when the parent constructor is used,
            ' because that constructor calls this one before it stores the parent.
            Dim newAnc As New cAnchor(i, 0, 0, 0, 1, True, Me.ParentElement)
            AnkerLage.Add(newAnc)
        Next

        If AnkerAnzahl = 4 Then
            ' The four default anchors sit at the quarter points of the plate. Length 6 and width
            ' 2 give (1.5, 0.5), (4.5, 0.5), (1.5, 1.5) and (4.5, 1.5) for anchors 1 to 4. Anchors
            ' 1 and 2 share dY; anchors 1 and 3 share dX.
            AnkerLage.Item(0)._dX = Geom_PlatteStd.BauteilLaenge / 4
            AnkerLage.Item(0)._dY = Geom_PlatteStd.BauteilBreite / 4
            AnkerLage.Item(1)._dX = Geom_PlatteStd.BauteilLaenge / 4 * 3
            AnkerLage.Item(1)._dY = AnkerLage.Item(0)._dY
            AnkerLage.Item(2)._dX = AnkerLage.Item(0)._dX
            AnkerLage.Item(2)._dY = Geom_PlatteStd.BauteilBreite / 4 * 3
            AnkerLage.Item(3)._dX = AnkerLage.Item(1)._dX
            AnkerLage.Item(3)._dY = AnkerLage.Item(2)._dY
        End If

        ' Handlers are attached last, once the geometry and the anchor list exist, because
        ' AddEventHandlers subscribes to both.
        AddEventHandlers()
    End Sub

    Public Sub New(ByVal parentElement As cDataElement)
        ' The whole default construction, including anchor creation and event wiring, runs before
        ' the parent is stored.
        Me.New()
        _ParentElement = parentElement
    End Sub

#Region " --- XML In/Out --- "

    ''' <summary>
    ''' Reads the state written by GetXML. RemoveEventHandlers stops forwarding from prop, the
    ''' geometry and the anchor list during the load, but setters that raise ValueChanged themselves
    ''' still fire as values are assigned. Enum values are parsed by name with Enum.Parse, which
    ''' throws on unknown names. Renaming an enum member therefore breaks reading files that contain
    ''' the old name.
    ''' </summary>
    Public Sub LoadXML(ByVal node As System.Xml.XmlNode)
        RemoveEventHandlers()

        Allgemein.LoadXML(node.SelectSingleNode("BasicPositionData"))

        Me.AnkerVerwendung = System.Enum.Parse(GetType(enAnkerVerwendung), meldeFen.cXMLWorks.GetValue(node.SelectSingleNode("AnkerVerwendung"), enAnkerVerwendung.Transportanker))
        Me.HebendesElement = System.Enum.Parse(GetType(enHebendesElement), meldeFen.cXMLWorks.GetValue(node.SelectSingleNode("HebendesElement"), enHebendesElement.Platte))
        ' ElementTyp is set before the geometry is read because its setter creates the geometry
        ' object when the type changes. If the stored type equals the current one, the setter does
        ' nothing and the existing geometry is reloaded in place.
        Me.ElementTyp = System.Enum.Parse(GetType(enElementTyp), meldeFen.cXMLWorks.GetValue(node.SelectSingleNode("ElementTyp"), enElementTyp.Platte_Standard))

        Select Case Me.ElementTyp
            Case enElementTyp.Platte_Standard
                Geom_PlatteStd.LoadXML(node.SelectSingleNode("Geometry_PlatteStandard"))
            Case enElementTyp.Platte_Pi
                Geom_PlattePi.LoadXML(node.SelectSingleNode("Geometry_PlattePi"))
            Case enElementTyp.Platte_Kassettendecke
                Geom_PlatteKasettendecke.LoadXML(node.SelectSingleNode("Geometry_PlatteKasettendecke"))
            Case enElementTyp.Wand_Standard
                Geom_WandStd.LoadXML(node.SelectSingleNode("Geometry_WandStandard"))
            Case enElementTyp.Wand_Sandwich
                Geom_WandSandwich.LoadXML(node.SelectSingleNode("Geometry_WandSandwich"))
            Case enElementTyp.Balken_Rechteck
                Geom_BalkenRechteck.LoadXML(node.SelectSingleNode("Geometry_BalkenRechteck"))
            Case enElementTyp.Balken_Doppel_T_Traeger
                Geom_BalkenDoppelTtraeger.LoadXML(node.SelectSingleNode("Geometry_BalkenDoppelTtraeger"))
            Case enElementTyp.Balken_Binder
                Geom_BalkenBinder.LoadXML(node.SelectSingleNode("Geometry_BalkenBinder"))
            Case enElementTyp.Stuetze
                Geom_Stuetze.LoadXML(node.SelectSingleNode("Geometry_Stuetze"))
            Case enElementTyp.Rohr
                Geom_Rohr.LoadXML(node.SelectSingleNode("Geometry_Rohr"))
            Case enElementTyp.SchachtKasten_Rund
                Geom_SchachtRund.LoadXML(node.SelectSingleNode("Geometry_SchachtRund"))
            Case enElementTyp.SchachtKasten_Rechteckig
                Geom_SchachtRechteckig.LoadXML(node.SelectSingleNode("Geometry_SchachtRechteckig"))
        End Select

        ' Commas are turned into points before an invariant parse, so both 25,5 and 25.5 read as
        ' 25.5. The same conversion is used for the impact factors and the rope angle.
        Me.SpezGewicht = Single.Parse(meldeFen.cXMLWorks.GetValue(node.SelectSingleNode("SpezGewicht"), 25).ToString.Replace(",", "."), CultureInfo.InvariantCulture)
        Me.LastfallGruppe_Werk = meldeFen.cXMLWorks.GetValue(node.SelectSingleNode("LastfallGruppe_Werk"), True)
        Me.LastfallGruppe_Baustelle = meldeFen.cXMLWorks.GetValue(node.SelectSingleNode("LastfallGruppe_Baustelle"), True)

        ' --------------------------------------------------------------------------------
        Me.Betonklasse_Werk = meldeFen.cXMLWorks.GetValue(node.SelectSingleNode("Betonfestigkeit_Werk"), 15)
        ' The XML names are Betonfestigkeit_Werk and Betonfestigkeit_Baustelle, while the
        ' properties are called Betonklasse. GetXML writes the same names, so the two methods must
        ' change together.
        Me.Betonklasse_Baustelle = meldeFen.cXMLWorks.GetValue(node.SelectSingleNode("Betonfestigkeit_Baustelle"), 15)
        ' --------------------------------------------------------------------------------

        Me.Stossfaktor_Werk = Single.Parse(meldeFen.cXMLWorks.GetValue(node.SelectSingleNode("Stossfaktor_Werk"), 1.3).ToString.Replace(",", "."), CultureInfo.InvariantCulture)
        Me.Stossfaktor_Baustelle = Single.Parse(meldeFen.cXMLWorks.GetValue(node.SelectSingleNode("Stossfaktor_Baustelle"), 1.3).ToString.Replace(",", "."), CultureInfo.InvariantCulture)
        ' A missing Schalungshaftung falls back to Keine, not to the field default Value_1kN.
        Me.Schalungshaftung = System.Enum.Parse(GetType(enSchalungshaftung), meldeFen.cXMLWorks.GetValue(node.SelectSingleNode("Schalungshaftung"), enSchalungshaftung.Keine))

        ' The AnkerAnordnungsPrinzip setter zeroes dZ of the anchors that exist before the anchor
        ' list is reloaded further down. The stored anchors therefore keep their own dZ.
        Me.AnkerAnordnungsPrinzip = System.Enum.Parse(GetType(enAnkerAnordnungsPrinzip), meldeFen.cXMLWorks.GetValue(node.SelectSingleNode("AnkerAnordnungsPrinzip"), enAnkerAnordnungsPrinzip.Standard))
        ' The mode setter may run UpdateAnkerSymetrie, which reads the old anchor count at this
        ' point. Its correction is then overwritten by the stored symmetry read on the next line.
        Me.AnkerAnordnungsModus = System.Enum.Parse(GetType(enAnkerAnordnungsModus), meldeFen.cXMLWorks.GetValue(node.SelectSingleNode("AnkerAnordnungsModus"), enAnkerAnordnungsModus.automatisch))
        Me.AnkerSymetrie = System.Enum.Parse(GetType(enAnkerSymetrie), meldeFen.cXMLWorks.GetValue(node.SelectSingleNode("AnkerSymetrie"), enAnkerSymetrie.Voll))

        ' Written to the backing field so that the setter's list rebuild is skipped. The list is
        ' then filled from AnchorLocations, one anchor per child node. A missing element gives 2,
        ' not the field default 4, and the count and the child nodes come from separate elements.
        Me._AnkerAnzahl = meldeFen.cXMLWorks.GetValue(node.SelectSingleNode("AnkerAnzahl"), 2)
        AnkerLage.Clear()
        For Each child As System.Xml.XmlNode In node.SelectSingleNode("AnchorLocations").ChildNodes
            Dim newAnchor As New cAnchor
            newAnchor.LoadXML(child)
            AnkerLage.Add(newAnchor)
        Next

        ' GehaengeTyp, TraverseRichtung and AusgleichsWippe are taken as stored; SetGehaenge does
        ' not run during the load.
        Me.GehaengeTyp = System.Enum.Parse(GetType(enGehaengeTyp), meldeFen.cXMLWorks.GetValue(node.SelectSingleNode("GehaengeTyp"), enGehaengeTyp.SeilKette))
        Me.TraverseRichtung = System.Enum.Parse(GetType(enTraverseRichtung), meldeFen.cXMLWorks.GetValue(node.SelectSingleNode("TraverseRichtung"), enTraverseRichtung.X))
        Me.AusgleichsWippe = System.Enum.Parse(GetType(enYesNo), meldeFen.cXMLWorks.GetValue(node.SelectSingleNode("AusgleichsWippe"), enYesNo.No))
        Me.Seilneigungswinkel = Single.Parse(meldeFen.cXMLWorks.GetValue(node.SelectSingleNode("Seilneigungswinkel"), 30).ToString.Replace(",", "."), CultureInfo.InvariantCulture)

        Me.Ankersystem = System.Enum.Parse(GetType(enAnkersystem), meldeFen.cXMLWorks.GetValue(node.SelectSingleNode("Ankersystem"), enAnkersystem.Alle))
        ' A changed Ankertyp recomputes the allowed concrete classes and materials. This can
        ' replace the concrete classes read above when the type does not allow them.
        ' MatAusfuehrung is read afterwards, so the stored material wins. A missing element gives
        ' LANLADEX_Doppelkopfanker_6000_D, not the member with value 0 that a new instance holds.
        Me.Ankertyp = System.Enum.Parse(GetType(enAnkertyp), meldeFen.cXMLWorks.GetValue(node.SelectSingleNode("Ankertyp"), enAnkertyp.LANLADEX_Doppelkopfanker_6000_D))
        Me.MatAusfuehrung = System.Enum.Parse(GetType(enMatAusfuehrung), meldeFen.cXMLWorks.GetValue(node.SelectSingleNode("MatAusfuehrung"), enMatAusfuehrung.Walzblank))

        Me.Lastaufnahmemittel_Hulsenanker = System.Enum.Parse(GetType(enLastaufnahmemittel_Hulsenanker), meldeFen.cXMLWorks.GetValue(node.SelectSingleNode("Lastaufnahmemittel_Hulsenanker"), enLastaufnahmemittel_Hulsenanker.Ankerschlaufe))
        ' With AutoAnkerMode False, the Get_ list methods select the loaded Ankertyp instead of
        ' index 0.
        Me.AutoAnkerMode = False
        ' Ersatz für Decimal-Fehler in Mac-Version...
        meldeFen.cXMLWorks.ConvertDecimalSeparator = False
        ' ConvertDecimalSeparator is reached through the cXMLWorks name rather than through an
        ' instance, so it affects every later read. It is switched off only around this string
        ' read. Setting SelectedAnchorMarking also refreshes the parent's selected-anchor details.
        Me.SelectedAnchorMarking = meldeFen.cXMLWorks.GetValue(node.SelectSingleNode("SelectedAnchorMarking"), "")
        meldeFen.cXMLWorks.ConvertDecimalSeparator = True
        ' ---------------------------------------------------

        AddEventHandlers()
    End Sub

    ''' <summary>
    ''' Writes the state as one InputData element made of value attributes, using the names LoadXML
    ''' looks up. LoadXML finds them by name, so their order does not matter. Enums are written by
    ''' name, Single values with the invariant culture and booleans as True or False. Only the
    ''' geometry of the current ElementTyp is included.
    ''' </summary>
    Public Function GetXML() As String
        Dim strXML As String = ""
        strXML &= "<" & "InputData" & ">"
        strXML &= Allgemein.GetXML()
        strXML &= "<AnkerVerwendung value='" & AnkerVerwendung.ToString & "'/>"
        strXML &= "<HebendesElement value='" & HebendesElement.ToString & "'/>"
        strXML &= "<ElementTyp value='" & ElementTyp.ToString & "'/>"
        Select Case Me.ElementTyp
            Case enElementTyp.Platte_Standard
                strXML &= Geom_PlatteStd.GetXML
            Case enElementTyp.Platte_Pi
                strXML &= Geom_PlattePi.GetXML
            Case enElementTyp.Platte_Kassettendecke
                strXML &= Geom_PlatteKasettendecke.GetXML
            Case enElementTyp.Wand_Standard
                strXML &= Geom_WandStd.GetXML
            Case enElementTyp.Wand_Sandwich
                strXML &= Geom_WandSandwich.GetXML
            Case enElementTyp.Balken_Rechteck
                strXML &= Geom_BalkenRechteck.GetXML
            Case enElementTyp.Balken_Doppel_T_Traeger
                strXML &= Geom_BalkenDoppelTtraeger.GetXML
            Case enElementTyp.Balken_Binder
                strXML &= Geom_BalkenBinder.GetXML
            Case enElementTyp.Stuetze
                strXML &= Geom_Stuetze.GetXML
            Case enElementTyp.Rohr
                strXML &= Geom_Rohr.GetXML
            Case enElementTyp.SchachtKasten_Rund
                strXML &= Geom_SchachtRund.GetXML
            Case enElementTyp.SchachtKasten_Rechteckig
                strXML &= Geom_SchachtRechteckig.GetXML
        End Select
        strXML &= "<SpezGewicht value='" & SpezGewicht.ToString(CultureInfo.InvariantCulture) & "'/>"
        strXML &= "<LastfallGruppe_Werk value='" & LastfallGruppe_Werk.ToString & "'/>"
        strXML &= "<LastfallGruppe_Baustelle value='" & LastfallGruppe_Baustelle.ToString & "'/>"

        ' --------------------------------------------------------------------------------
        strXML &= "<Betonfestigkeit_Werk value='" & Betonklasse_Werk.ToString & "'/>"
        strXML &= "<Betonfestigkeit_Baustelle value='" & Betonklasse_Baustelle.ToString & "'/>"
        ' --------------------------------------------------------------------------------

        strXML &= "<Stossfaktor_Werk value='" & Stossfaktor_Werk.ToString(CultureInfo.InvariantCulture) & "'/>"
        strXML &= "<Stossfaktor_Baustelle value='" & Stossfaktor_Baustelle.ToString(CultureInfo.InvariantCulture) & "'/>"
        strXML &= "<Schalungshaftung value='" & Schalungshaftung.ToString & "'/>"

        strXML &= "<AnkerAnordnungsPrinzip value='" & AnkerAnordnungsPrinzip.ToString & "'/>"
        strXML &= "<AnkerAnzahl value='" & AnkerAnzahl.ToString & "'/>"
        strXML &= "<AnkerAnordnungsModus value='" & AnkerAnordnungsModus.ToString & "'/>"
        strXML &= "<AnkerSymetrie value='" & AnkerSymetrie.ToString & "'/>"

        strXML &= "<AnchorLocations>"
        ' Each anchor writes its own XML. LoadXML turns every child of AnchorLocations back into
        ' one anchor, so the list length round-trips even when it differs from AnkerAnzahl.
        For Each anc As cAnchor In AnkerLage
            strXML &= anc.GetXML
        Next
        strXML &= "</AnchorLocations>"

        strXML &= "<GehaengeTyp value='" & GehaengeTyp.ToString & "'/>"
        strXML &= "<TraverseRichtung value='" & TraverseRichtung.ToString & "'/>"
        strXML &= "<AusgleichsWippe value='" & AusgleichsWippe.ToString & "'/>"
        strXML &= "<Seilneigungswinkel value='" & Seilneigungswinkel.ToString(CultureInfo.InvariantCulture) & "'/>"

        strXML &= "<Ankersystem value='" & Ankersystem.ToString & "'/>"
        strXML &= "<Ankertyp value='" & Ankertyp.ToString & "'/>"
        strXML &= "<MatAusfuehrung value='" & MatAusfuehrung.ToString & "'/>"

        strXML &= "<Lastaufnahmemittel_Hulsenanker value='" & Lastaufnahmemittel_Hulsenanker.ToString & "'/>"
        ' Only the marking is escaped. It is the only stored string; every other attribute is an
        ' enum name, a number or a boolean.
        strXML &= "<SelectedAnchorMarking value='" & Me.SelectedAnchorMarking.EscapeXMLChars & "'/>"

        strXML &= "</" & "InputData" & ">"
        Return strXML
    End Function


#End Region

    ''' <summary>
    ''' Copies this instance into an existing target through the target's setters, so the target
    ''' raises its own ValueChanged and applies its own corrections. RemoveEventHandlers and
    ''' AddEventHandlers act on this source instance, not on the target.
    ''' </summary>
    Public Sub CloneTo(ByRef CloneObj As cInputData)
        RemoveEventHandlers()

        With CloneObj
            Me.Allgemein.CloneTo(.Allgemein)

            .AnkerVerwendung = Me.AnkerVerwendung
            .HebendesElement = Me.HebendesElement
            ' When the type differs, the target's ElementTyp setter creates a fresh geometry,
            ' which the geometry's CloneTo then fills.
            .ElementTyp = Me.ElementTyp
            Select Case .ElementTyp
                Case enElementTyp.Platte_Standard
                    Me.Geom_PlatteStd.CloneTo(.Geom_PlatteStd)
                Case enElementTyp.Platte_Pi
                    Me.Geom_PlattePi.CloneTo(.Geom_PlattePi)
                Case enElementTyp.Platte_Kassettendecke
                    Me.Geom_PlatteKasettendecke.CloneTo(.Geom_PlatteKasettendecke)
                Case enElementTyp.Wand_Standard
                    Me.Geom_WandStd.CloneTo(.Geom_WandStd)
                Case enElementTyp.Wand_Sandwich
                    Me.Geom_WandSandwich.CloneTo(.Geom_WandSandwich)
                Case enElementTyp.Balken_Rechteck
                    Me.Geom_BalkenRechteck.CloneTo(.Geom_BalkenRechteck)
                Case enElementTyp.Balken_Doppel_T_Traeger
                    Me.Geom_BalkenDoppelTtraeger.CloneTo(.Geom_BalkenDoppelTtraeger)
                Case enElementTyp.Balken_Binder
                    Me.Geom_BalkenBinder.CloneTo(.Geom_BalkenBinder)
                Case enElementTyp.Stuetze
                    Me.Geom_Stuetze.CloneTo(.Geom_Stuetze)
                Case enElementTyp.Rohr
                    Me.Geom_Rohr.CloneTo(.Geom_Rohr)
                Case enElementTyp.SchachtKasten_Rund
                    Me.Geom_SchachtRund.CloneTo(.Geom_SchachtRund)
                Case enElementTyp.SchachtKasten_Rechteckig
                    Me.Geom_SchachtRechteckig.CloneTo(.Geom_SchachtRechteckig)
            End Select
            .SpezGewicht = Me.SpezGewicht
            .LastfallGruppe_Werk = Me.LastfallGruppe_Werk
            .LastfallGruppe_Baustelle = Me.LastfallGruppe_Baustelle

            ' --------------------------------------------------------------------------
            .Betonklasse_Werk = Me.Betonklasse_Werk
            .Betonklasse_Baustelle = Me.Betonklasse_Baustelle
            ' --------------------------------------------------------------------------

            .Stossfaktor_Werk = Me.Stossfaktor_Werk
            .Stossfaktor_Baustelle = Me.Stossfaktor_Baustelle
            .Schalungshaftung = Me.Schalungshaftung

            .AnkerAnordnungsPrinzip = Me.AnkerAnordnungsPrinzip
            .AnkerAnordnungsModus = Me.AnkerAnordnungsModus
            .AnkerSymetrie = Me.AnkerSymetrie

            ' The count goes into the backing field to skip the setter's rebuild. The anchors are
            ' copied one by one with their number, coordinates, Randabstand and Valid, but with
            ' the target's ParentElement. The loop runs to AnkerAnzahl, so the source list needs
            ' at least that many entries.
            ._AnkerAnzahl = Me.AnkerAnzahl
            .AnkerLage.Clear()
            For i As Integer = 0 To Me.AnkerAnzahl - 1
                .AnkerLage.Add(New cAnchor(Me.AnkerLage(i).Num, Me.AnkerLage(i).dX, Me.AnkerLage(i).dY, Me.AnkerLage(i).dZ, Me.AnkerLage(i).Randabstand, Me.AnkerLage(i).Valid, CloneObj.ParentElement))
            Next

            .GehaengeTyp = Me.GehaengeTyp
            .TraverseRichtung = Me.TraverseRichtung
            .AusgleichsWippe = Me.AusgleichsWippe
            .Seilneigungswinkel = Me.Seilneigungswinkel

            .Ankersystem = Me.Ankersystem
            ' Ankertyp is copied after the concrete classes, so when the type differs its setter
            ' may correct them against the new allowed list, as in LoadXML. MatAusfuehrung is
            ' copied next and overrides that setter's material correction.
            .Ankertyp = Me.Ankertyp
            .MatAusfuehrung = Me.MatAusfuehrung

            .Lastaufnahmemittel_Hulsenanker = Me.Lastaufnahmemittel_Hulsenanker
            .AutoAnkerMode = False
            ' Setting the marking also refreshes the selected-anchor details of the target's
            ' parent, if the target has one.
            .SelectedAnchorMarking = Me.SelectedAnchorMarking

        End With
        AddEventHandlers()
    End Sub

    Public Function Clone() As cInputData
        ' The clone comes from the parameterless constructor, so it has no ParentElement, and
        ' neither do its anchors.
        Dim retVal As New cInputData
        Me.CloneTo(retVal)
        Return retVal
    End Function

    Public Sub AllgemPositionsDaten_ValueChanged(ByVal sender As Object) Handles Allgemein.ValueChanged
        RaiseEvent ValueChanged(sender)
    End Sub

    ''' <summary>
    ''' Keeps the current classes valid for a new allowed list by writing the fields directly,
    ''' without events. Werk falls back to the first allowed class, and Baustelle falls back to the
    ''' already corrected Werk class. With {15, 25}, Werk 35 becomes 15 and Baustelle 25 stays;
    ''' Baustelle 45 would become 15. Every list built in this class has at least one entry, so
    ''' index 0 exists.
    ''' </summary>
    Private Sub CheckBetonklassen(ByVal arrBetonklassen As Integer())
        ' überprüft, ob momentan ausgewählte Betonklasse noch in aktuell zulässigen Klassen vorhanden ist...
        Dim keyFound As Boolean = False
        For i As Integer = 0 To arrBetonklassen.GetLength(0) - 1
            If _Betonklasse_Werk = arrBetonklassen(i) Then
                keyFound = True
                Exit For
            End If
        Next
        If keyFound = False Then _Betonklasse_Werk = arrBetonklassen(0)

        keyFound = False
        For i As Integer = 0 To arrBetonklassen.GetLength(0) - 1
            If _Betonklasse_Baustelle = arrBetonklassen(i) Then
                keyFound = True
                Exit For
            End If
        Next
        If keyFound = False Then _Betonklasse_Baustelle = Me.Betonklasse_Werk
    End Sub

    ''' <summary>
    ''' Returns the allowed concrete classes for each LANLADEX type. Every branch corrects the
    ''' current classes through CheckBetonklassen before returning. The first group depends on the
    ''' element: a Rohr gets {35, 45, 55} and everything else {15, 25, 35}. Types not listed, such
    ''' as 6005 and 6000D_, get {15, 25, 35}.
    ''' </summary>
    Private Function GetBetonklassen_LANLADEX_KKT() As Integer()

        Select Case Me.Ankertyp

            Case enAnkertyp.LANLADEX_Kugelkopfanker_6000_, enAnkertyp.LANLADEX_Kugelkopf_Augenanker_6001_, enAnkertyp.LANLADEX_Magazinrohranker_6070_, enAnkertyp.LANLADEX_DSM_Anker_6073_
                If Me.ElementTyp = enElementTyp.Rohr Then
                    Dim retVal() As Integer = {35, 45, 55}
                    CheckBetonklassen(retVal)
                    Return retVal
                Else
                    Dim retVal() As Integer = {15, 25, 35}
                    CheckBetonklassen(retVal)
                    Return retVal
                End If

            Case enAnkertyp.LANLADEX_Doppelkopfanker_6000_D
                Dim retVal() As Integer = {45, 55}
                CheckBetonklassen(retVal)
                Return retVal

            Case enAnkertyp.LANLADEX_Kugelkopf_Plattenanker_6010_
                Dim retVal() As Integer = {15, 25, 35, 45}
                CheckBetonklassen(retVal)
                Return retVal

            Case enAnkertyp.LANLADEX_Kugelkopf_Stabanker_6050_, enAnkertyp.LANLADEX_Gekropfte_KK_Anker_6002_, enAnkertyp.LANLADEX_KK_Stabanker_gekropft_6052_, enAnkertyp.LANLADEX_Aufstellanker_6006_
                Dim retVal() As Integer = {15, 25}
                CheckBetonklassen(retVal)
                Return retVal

            Case enAnkertyp.LANLADEX_DKR_Anker_6003_
                Dim retVal() As Integer = {35, 45, 55}
                CheckBetonklassen(retVal)
                Return retVal

            Case Else
                Dim retVal() As Integer = {15, 25, 35}
                CheckBetonklassen(retVal)
                Return retVal

        End Select
    End Function

    ''' <summary>
    ''' Same scheme for the Obvotra types. FS and FF follow the element rule for Rohr, five types
    ''' allow only 15, FG allows only 25, FD allows {15, 25}, and types not listed get {15, 25, 35}.
    ''' </summary>
    Private Function GetBetonklassen_Obvotra_TPA() As Integer()

        Select Case Me.Ankertyp

            Case enAnkertyp.Obvotra_Spreizanker_TPA_FS, enAnkertyp.Obvotra_Flachfussanker_TPA_FF
                If Me.ElementTyp = enElementTyp.Rohr Then
                    Dim retVal() As Integer = {35, 45, 55}
                    CheckBetonklassen(retVal)
                    Return retVal
                Else
                    Dim retVal() As Integer = {15, 25, 35}
                    CheckBetonklassen(retVal)
                    Return retVal
                End If

            Case enAnkertyp.Obvotra_Zweilochanker_TPA_FZ, enAnkertyp.Obvotra_Sandwichanker_TPA_FX, enAnkertyp.Obvotra_Plattenanker_TPA_FP, enAnkertyp.Obvotra_Aufstellanker_TPA_FA, enAnkertyp.Obvotra_Aufstellanker_TPA_FE
                Dim retVal() As Integer = {15}
                CheckBetonklassen(retVal)
                Return retVal

            Case enAnkertyp.Obvotra_Garagenanker_TPA_FG
                Dim retVal() As Integer = {25}
                CheckBetonklassen(retVal)
                Return retVal

            Case enAnkertyp.Obvotra_Doppelkopfanker_TPA_FD
                Dim retVal() As Integer = {15, 25}
                CheckBetonklassen(retVal)
                Return retVal

            Case Else
                Dim retVal() As Integer = {15, 25, 35}
                CheckBetonklassen(retVal)
                Return retVal

        End Select
    End Function

    ''' <summary>
    ''' Only HD_HD_Plattenanker_6370 is restricted, to {15}. All other types of this family get {15,
    ''' 25, 35}.
    ''' </summary>
    Private Function GetBetonklassen_HD_Anker() As Integer()

        Select Case Me.Ankertyp

            Case enAnkertyp.HD_HD_Plattenanker_6370
                Dim retVal() As Integer = {15}
                CheckBetonklassen(retVal)
                Return retVal

            Case Else
                Dim retVal() As Integer = {15, 25, 35}
                CheckBetonklassen(retVal)
                Return retVal

        End Select
    End Function

    ''' <summary>
    ''' In the Hulsen family, Combianker and Stabanker get {15, 25}, the plate and crown anchors get
    ''' {15}, and the Hebehulse gets {15, 25, 35, 45, 55}. The Else branch gives {15, 25, 35}.
    ''' </summary>
    Private Function GetBetonklassen_Hulsenanker() As Integer()

        Select Case Me.Ankertyp

            Case enAnkertyp.Hulsen_Combianker_6351_, enAnkertyp.Hulsen_Stabanker_6319_
                Dim retVal() As Integer = {15, 25}
                CheckBetonklassen(retVal)
                Return retVal

            Case enAnkertyp.Hulsen_Hulsenplattenanker_6346_, enAnkertyp.Hulsen_Kronenanker_6380_
                Dim retVal() As Integer = {15}
                CheckBetonklassen(retVal)
                Return retVal

            Case enAnkertyp.Hulsen_Hebehulse_6372_
                Dim retVal() As Integer = {15, 25, 35, 45, 55}
                CheckBetonklassen(retVal)
                Return retVal

            Case Else
                Dim retVal() As Integer = {15, 25, 35}
                CheckBetonklassen(retVal)
                Return retVal

        End Select
    End Function

    ''' <summary>
    ''' The family is the enum name up to the first underscore, so Obvotra_Zweilochanker_TPA_FZ
    ''' gives Obvotra. The type is read from this instance. Alle and Kein match no
    ''' family and return Nothing.
    ''' </summary>
    Public Function Get_Betonklassen() As Integer()
        Dim ankTypSplitted() As String = Me.Ankertyp.ToString.Split("_"c)
        If ankTypSplitted(0) = "LANLADEX" Then
            Return GetBetonklassen_LANLADEX_KKT()
        ElseIf ankTypSplitted(0) = "Obvotra" Then
            Return GetBetonklassen_Obvotra_TPA()
        ElseIf ankTypSplitted(0) = "HD" Then
            Return GetBetonklassen_HD_Anker()
        ElseIf ankTypSplitted(0) = "Hulsen" Then
            Return GetBetonklassen_Hulsenanker()
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Dispatches on the same name prefix as Get_Betonklassen, and Alle and Kein give Nothing. Each
    ''' family function corrects MatAusfuehrung against its list through CheckMatAusfuehrungen
    ''' before returning.
    ''' </summary>
    Public Function Get_MatAusfuehrungen() As enMatAusfuehrung()
        Dim ankTypSplitted() As String = Me.Ankertyp.ToString.Split("_"c)
        If ankTypSplitted(0) = "LANLADEX" Then
            Return GetMatAusfuehrungen_LANLADEX_KKT07()
        ElseIf ankTypSplitted(0) = "Obvotra" Then
            Return GetMatAusfuehrungen_Obvotra_TPA06()
        ElseIf ankTypSplitted(0) = "HD" Then
            Return GetMatAusfuehrungen_HD_09()
        ElseIf ankTypSplitted(0) = "Hulsen" Then
            Return GetMatAusfuehrungen_Hulsen_HA07()
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' If the current material is not in the allowed list, it becomes the list's first entry; the
    ''' field is written directly, without ValueChanged. Example: a Walzblank selection checked
    ''' against {Chrom_6_frei_zinkbeschichtet, Edelstahl} turns into Chrom_6_frei_zinkbeschichtet.
    ''' </summary>
    Private Sub CheckMatAusfuehrungen(ByVal arrMatAusf As enMatAusfuehrung())
        ' überprüft, ob momentan ausgewählte Materialausführung noch in aktuell zulässigen Ausführungen vorhanden ist...
        Dim keyFound As Boolean = False
        For i As Integer = 0 To arrMatAusf.GetLength(0) - 1
            If _MatAusfuehrung = arrMatAusf(i) Then
                keyFound = True
                Exit For
            End If
        Next
        If keyFound = False Then _MatAusfuehrung = arrMatAusf(0)

    End Sub

    Private Function GetMatAusfuehrungen_LANLADEX_KKT07() As enMatAusfuehrung()
        Dim matAusf() As enMatAusfuehrung
        Select Case Me.Ankertyp
            Case enAnkertyp.LANLADEX_Kugelkopf_Augenanker_6001_, enAnkertyp.LANLADEX_Gekropfte_KK_Anker_6002_, enAnkertyp.LANLADEX_KK_Stabanker_gekropft_6052_, enAnkertyp.LANLADEX_Kugelkopf_Plattenanker_6010_, enAnkertyp.LANLADEX_Magazinrohranker_6070_, enAnkertyp.LANLADEX_DSM_Anker_6073_, enAnkertyp.LANLADEX_DKR_Anker_6003_
                ' ReDim matAusf(0) creates a one-element array whose slot keeps the default value
                ' 0, Walzblank, so these types allow Walzblank only.
                ReDim matAusf(0)
                CheckMatAusfuehrungen(matAusf)
                Return matAusf

            ' The listed types and the Else branch get the same two materials.
            Case enAnkertyp.LANLADEX_Kugelkopfanker_6000_, enAnkertyp.LANLADEX_Kugelkopf_Stabanker_6050_, enAnkertyp.LANLADEX_Doppelkopfanker_6000_D, enAnkertyp.LANLADEX_Aufstellanker_6006_
                matAusf = {enMatAusfuehrung.Walzblank, enMatAusfuehrung.Feuerverzinkt}
                CheckMatAusfuehrungen(matAusf)
                Return matAusf

            Case Else
                matAusf = {enMatAusfuehrung.Walzblank, enMatAusfuehrung.Feuerverzinkt}
                CheckMatAusfuehrungen(matAusf)
                Return matAusf
        End Select

    End Function

    Private Function GetMatAusfuehrungen_Obvotra_TPA06() As enMatAusfuehrung()
        Dim matAusf() As enMatAusfuehrung
        Select Case Me.Ankertyp
            ' As above, a single default slot, so these two types allow Walzblank only.
            Case enAnkertyp.Obvotra_Garagenanker_TPA_FG, enAnkertyp.Obvotra_Aufstellanker_TPA_FA
                ReDim matAusf(0)
                CheckMatAusfuehrungen(matAusf)
                Return matAusf


            Case enAnkertyp.Obvotra_Spreizanker_TPA_FS, enAnkertyp.Obvotra_Zweilochanker_TPA_FZ, enAnkertyp.Obvotra_Sandwichanker_TPA_FX, enAnkertyp.Obvotra_Flachfussanker_TPA_FF, enAnkertyp.Obvotra_Plattenanker_TPA_FP, enAnkertyp.Obvotra_Doppelkopfanker_TPA_FD, enAnkertyp.Obvotra_Aufstellanker_TPA_FE
                matAusf = {enMatAusfuehrung.Walzblank, enMatAusfuehrung.Feuerverzinkt}
                CheckMatAusfuehrungen(matAusf)
                Return matAusf

            Case Else
                matAusf = {enMatAusfuehrung.Walzblank, enMatAusfuehrung.Feuerverzinkt}
                CheckMatAusfuehrungen(matAusf)
                Return matAusf
        End Select

    End Function

    Private Function GetMatAusfuehrungen_HD_09() As enMatAusfuehrung()
        Dim matAusf() As enMatAusfuehrung
        Select Case Me.Ankertyp
            Case enAnkertyp.HD_HD_Hebehulse_6376, enAnkertyp.HD_HD_Plattenanker_6370
                matAusf = {enMatAusfuehrung.Chrom_6_frei_zinkbeschichtet}
                CheckMatAusfuehrungen(matAusf)
                Return matAusf
            Case enAnkertyp.HD_HD_Anker_6360_, enAnkertyp.HD_HD_Anker_6360k_, enAnkertyp.HD_HD_Stabanker_6361
                matAusf = {enMatAusfuehrung.Chrom_6_frei_zinkbeschichtet, enMatAusfuehrung.Edelstahl}
                CheckMatAusfuehrungen(matAusf)
                Return matAusf
            Case Else
                ' Types of this family not listed above get three materials, including
                ' Geometisiert.
                matAusf = {enMatAusfuehrung.Chrom_6_frei_zinkbeschichtet, enMatAusfuehrung.Edelstahl, enMatAusfuehrung.Geometisiert}
                CheckMatAusfuehrungen(matAusf)
                Return matAusf
        End Select
    End Function

    Private Function GetMatAusfuehrungen_Hulsen_HA07() As enMatAusfuehrung()
        Dim matAusf() As enMatAusfuehrung
        Select Case Me.Ankertyp
            Case enAnkertyp.Hulsen_Stabanker_6319_
                ' Stabanker 6319 allows only Dickschichtpassiviert. Every other type of the family
                ' allows Dickschichtpassiviert plus Edelstahl.
                matAusf = {enMatAusfuehrung.Dickschichtpassiviert}
                CheckMatAusfuehrungen(matAusf)
                Return matAusf
            Case enAnkertyp.Hulsen_Combianker_6351_, enAnkertyp.Hulsen_Hebehulse_6372_, enAnkertyp.Hulsen_Kronenanker_6380_, enAnkertyp.Hulsen_Hulsenplattenanker_6346_
                matAusf = {enMatAusfuehrung.Dickschichtpassiviert, enMatAusfuehrung.Edelstahl}
                CheckMatAusfuehrungen(matAusf)
                Return matAusf
            Case Else
                matAusf = {enMatAusfuehrung.Dickschichtpassiviert, enMatAusfuehrung.Edelstahl}
                CheckMatAusfuehrungen(matAusf)
                Return matAusf
        End Select
    End Function

#Region " --- Selection Lists --- "
    ''' <summary>
    ''' Builds the display names of the anchor systems allowed for the current usage and element
    ''' type. It refills liAktiveAnkersysteme with the matching enum values in the same order, so
    ''' list position i names system i. Transport anchors get four entries on plates, standard walls
    ''' and rectangular beams and three on the other element types; Kein gives empty lists.
    ''' Aufstellanker always get three.
    ''' </summary>
    Public Function Get_Ankersysteme(ByRef selIndex As Integer, ByRef liAktiveAnkersysteme As System.Collections.Generic.List(Of cInputData.enAnkersystem)) As List(Of String)
        Dim retVal As New List(Of String)
        Dim selectedIndex As Integer = -1
        liAktiveAnkersysteme.Clear()

        If Me.AnkerVerwendung = enAnkerVerwendung.Transportanker Then
            Select Case Me.ElementTyp
                Case enElementTyp.Platte_Standard, enElementTyp.Platte_Pi, enElementTyp.Platte_Kassettendecke, enElementTyp.Wand_Standard, enElementTyp.Balken_Rechteck
                    retVal.Add("- " & My.Resources.cDataBox_Alle & " -")
                    retVal.Add(My.Resources.cDataBox_DEHA_Kugelkopfanker)
                    retVal.Add(My.Resources.cDataBox_Obvotra_Ringanker)
                    retVal.Add(My.Resources.cDataBox_HD_Anker)
                    liAktiveAnkersysteme.Add(enAnkersystem.Alle)
                    liAktiveAnkersysteme.Add(enAnkersystem.LANLADEX_Kugelkopfanker)
                    liAktiveAnkersysteme.Add(enAnkersystem.Obvotra_Ringanker)
                    liAktiveAnkersysteme.Add(enAnkersystem.HD_Anker)
                    ' Here the numeric value of Ankersystem serves as the index; for example,
                    ' Obvotra_Ringanker, value 2, selects the third entry.
                    selectedIndex = Me.Ankersystem

                Case enElementTyp.Wand_Sandwich, enElementTyp.Balken_Doppel_T_Traeger, enElementTyp.Balken_Binder, enElementTyp.Stuetze, enElementTyp.Rohr, enElementTyp.SchachtKasten_Rund, enElementTyp.SchachtKasten_Rechteckig
                    retVal.Add("- " & My.Resources.cDataBox_Alle & " -")
                    retVal.Add(My.Resources.cDataBox_DEHA_Kugelkopfanker)
                    retVal.Add(My.Resources.cDataBox_Obvotra_Ringanker)
                    liAktiveAnkersysteme.Add(enAnkersystem.Alle)
                    liAktiveAnkersysteme.Add(enAnkersystem.LANLADEX_Kugelkopfanker)
                    liAktiveAnkersysteme.Add(enAnkersystem.Obvotra_Ringanker)
                    ' These branches map explicitly. A system not in the three-entry list, such as
                    ' HD_Anker, falls back to index 0, the Alle entry.
                    If Me.Ankersystem = enAnkersystem.Alle Then
                        selectedIndex = 0
                    ElseIf Me.Ankersystem = enAnkersystem.LANLADEX_Kugelkopfanker Then
                        selectedIndex = 1
                    ElseIf Me.Ankersystem = enAnkersystem.Obvotra_Ringanker Then
                        selectedIndex = 2
                    Else
                        selectedIndex = 0
                    End If

            End Select

        ElseIf Me.AnkerVerwendung = enAnkerVerwendung.Aufstellanker Then
            retVal.Add("- " & My.Resources.cDataBox_Alle & " -")
            retVal.Add(My.Resources.cDataBox_DEHA_Kugelkopfanker)
            retVal.Add(My.Resources.cDataBox_Obvotra_Ringanker)
            liAktiveAnkersysteme.Add(enAnkersystem.Alle)
            liAktiveAnkersysteme.Add(enAnkersystem.LANLADEX_Kugelkopfanker)
            liAktiveAnkersysteme.Add(enAnkersystem.Obvotra_Ringanker)
            If Me.Ankersystem = enAnkersystem.Alle Then
                selectedIndex = 0
            ElseIf Me.Ankersystem = enAnkersystem.LANLADEX_Kugelkopfanker Then
                selectedIndex = 1
            ElseIf Me.Ankersystem = enAnkersystem.Obvotra_Ringanker Then
                selectedIndex = 2
            Else
                selectedIndex = 0
            End If
        End If

        Return retVal
    End Function

    ''' <summary>
    ''' Fills liAktiveAnkertypen with the types of this family offered for the current element,
    ''' usage and principle, and returns their display names in the same order. selectedIndex
    ''' becomes 0 in AutoAnkerMode, otherwise the current type's position, or -1 when that type is
    ''' not offered. An empty list always gives -1.
    ''' </summary>
    Public Function Get_LANLADEX_Kugelkopfanker(ByRef selectedIndex As Integer, ByRef liAktiveAnkertypen As List(Of enAnkertyp)) As List(Of String)
        Dim retVal As New List(Of String)
        Dim tSelectedIndex As Integer = -1
        liAktiveAnkertypen.Clear()

        Select Case Me.ElementTyp

            ' Walls offer three types for transport and only 6006 as Aufstellanker.
            Case enElementTyp.Wand_Standard
                If Me.AnkerVerwendung = enAnkerVerwendung.Transportanker Then
                    retVal.Add(My.Resources.cDataBox_DEHA_Kugelkopfanker_6000_)
                    retVal.Add(My.Resources.cDataBox_DEHA_Kugelkopf_Stabanker_6050_)
                    retVal.Add(My.Resources.cDataBox_DEHA_Kugelkopf_Augenanker_6001_)
                    liAktiveAnkertypen.Add(enAnkertyp.LANLADEX_Kugelkopfanker_6000_)
                    liAktiveAnkertypen.Add(enAnkertyp.LANLADEX_Kugelkopf_Stabanker_6050_)
                    liAktiveAnkertypen.Add(enAnkertyp.LANLADEX_Kugelkopf_Augenanker_6001_)
                    If Me.Ankertyp = enAnkertyp.LANLADEX_Kugelkopfanker_6000_ Then
                        tSelectedIndex = 0
                    ElseIf Me.Ankertyp = enAnkertyp.LANLADEX_Kugelkopf_Stabanker_6050_ Then
                        tSelectedIndex = 1
                    ElseIf Me.Ankertyp = enAnkertyp.LANLADEX_Kugelkopf_Augenanker_6001_ Then
                        tSelectedIndex = 2
                    End If
                End If
                If Me.AnkerVerwendung = enAnkerVerwendung.Aufstellanker Then
                    retVal.Add(My.Resources.cDataBox_DEHA_Aufstellanker_6006_)
                    liAktiveAnkertypen.Add(enAnkertyp.LANLADEX_Aufstellanker_6006_)
                    If Me.Ankertyp = enAnkertyp.LANLADEX_Aufstellanker_6006_ Then
                        tSelectedIndex = 0
                    End If
                End If
            Case enElementTyp.Wand_Sandwich
                If Me.AnkerVerwendung = enAnkerVerwendung.Transportanker Then
                    retVal.Add(My.Resources.cDataBox_DEHA_Gekropfte_KK_Anker_6002_)
                    retVal.Add(My.Resources.cDataBox_DEHA_KK_Stabanker_gekropft_6052_)
                    liAktiveAnkertypen.Add(enAnkertyp.LANLADEX_Gekropfte_KK_Anker_6002_)
                    liAktiveAnkertypen.Add(enAnkertyp.LANLADEX_KK_Stabanker_gekropft_6052_)
                    If Me.Ankertyp = enAnkertyp.LANLADEX_Gekropfte_KK_Anker_6002_ Then
                        tSelectedIndex = 0
                    ElseIf Me.Ankertyp = enAnkertyp.LANLADEX_KK_Stabanker_gekropft_6052_ Then
                        tSelectedIndex = 1
                    End If
                End If
                If Me.AnkerVerwendung = enAnkerVerwendung.Aufstellanker Then
                    retVal.Add(My.Resources.cDataBox_DEHA_Aufstellanker_6006_)
                    liAktiveAnkertypen.Add(enAnkertyp.LANLADEX_Aufstellanker_6006_)
                    If Me.Ankertyp = enAnkertyp.LANLADEX_Aufstellanker_6006_ Then
                        tSelectedIndex = 0
                    End If
                End If

            ' All plate kinds share the same two types.
            Case enElementTyp.Platte_Standard, enElementTyp.Platte_Pi, enElementTyp.Platte_Kassettendecke
                retVal.Add(My.Resources.cDataBox_DEHA_Kugelkopfanker_6000_)
                retVal.Add(My.Resources.cDataBox_DEHA_Kugelkopf_Plattenanker_6010_)
                liAktiveAnkertypen.Add(enAnkertyp.LANLADEX_Kugelkopfanker_6000_)
                liAktiveAnkertypen.Add(enAnkertyp.LANLADEX_Kugelkopf_Plattenanker_6010_)
                If Me.Ankertyp = enAnkertyp.LANLADEX_Kugelkopfanker_6000_ Then
                    tSelectedIndex = 0
                ElseIf Me.Ankertyp = enAnkertyp.LANLADEX_Kugelkopf_Plattenanker_6010_ Then
                    tSelectedIndex = 1
                End If

            Case enElementTyp.Balken_Rechteck
                retVal.Add(My.Resources.cDataBox_DEHA_Kugelkopfanker_6000_)
                liAktiveAnkertypen.Add(enAnkertyp.LANLADEX_Kugelkopfanker_6000_)
                If Me.Ankertyp = enAnkertyp.LANLADEX_Kugelkopfanker_6000_ Then
                    tSelectedIndex = 0
                End If

            Case enElementTyp.Balken_Doppel_T_Traeger, enElementTyp.Balken_Binder
                retVal.Add(My.Resources.cDataBox_DEHA_Doppelkopfanker_6000_D)
                retVal.Add(My.Resources.cDataBox_DEHA_Kugelkopf_Stabanker_6050_)
                retVal.Add(My.Resources.cDataBox_DEHA_Kugelkopf_Augenanker_6001_)
                liAktiveAnkertypen.Add(enAnkertyp.LANLADEX_Doppelkopfanker_6000_D)
                liAktiveAnkertypen.Add(enAnkertyp.LANLADEX_Kugelkopf_Stabanker_6050_)
                liAktiveAnkertypen.Add(enAnkertyp.LANLADEX_Kugelkopf_Augenanker_6001_)
                If Me.Ankertyp = enAnkertyp.LANLADEX_Doppelkopfanker_6000_D Then
                    tSelectedIndex = 0
                ElseIf Me.Ankertyp = enAnkertyp.LANLADEX_Kugelkopf_Stabanker_6050_ Then
                    tSelectedIndex = 1
                ElseIf Me.Ankertyp = enAnkertyp.LANLADEX_Kugelkopf_Augenanker_6001_ Then
                    tSelectedIndex = 2
                End If
            ' A Stuetze offers only 6000 for transport, and 6000 plus 6000_D as Aufstellanker.
            Case enElementTyp.Stuetze
                If Me.AnkerVerwendung = enAnkerVerwendung.Transportanker Then
                    retVal.Add(My.Resources.cDataBox_DEHA_Kugelkopfanker_6000_)
                    liAktiveAnkertypen.Add(enAnkertyp.LANLADEX_Kugelkopfanker_6000_)
                    If Me.Ankertyp = enAnkertyp.LANLADEX_Kugelkopfanker_6000_ Then
                        tSelectedIndex = 0
                    End If
                End If
                If Me.AnkerVerwendung = enAnkerVerwendung.Aufstellanker Then
                    retVal.Add(My.Resources.cDataBox_DEHA_Kugelkopfanker_6000_)
                    retVal.Add(My.Resources.cDataBox_DEHA_Doppelkopfanker_6000_D)
                    liAktiveAnkertypen.Add(enAnkertyp.LANLADEX_Kugelkopfanker_6000_)
                    liAktiveAnkertypen.Add(enAnkertyp.LANLADEX_Doppelkopfanker_6000_D)
                    If Me.Ankertyp = enAnkertyp.LANLADEX_Kugelkopfanker_6000_ Then
                        tSelectedIndex = 0
                    ElseIf Me.Ankertyp = enAnkertyp.LANLADEX_Doppelkopfanker_6000_D Then
                        tSelectedIndex = 1
                    End If
                End If

            Case enElementTyp.Rohr
                retVal.Add(My.Resources.cDataBox_DEHA_Kugelkopfanker_6000_)
                retVal.Add(My.Resources.cDataBox_DEHA_DSM_Anker_6073_)
                retVal.Add(My.Resources.cDataBox_DEHA_DKR_Anker_6003_)
                liAktiveAnkertypen.Add(enAnkertyp.LANLADEX_Kugelkopfanker_6000_)
                liAktiveAnkertypen.Add(enAnkertyp.LANLADEX_DSM_Anker_6073_)
                liAktiveAnkertypen.Add(enAnkertyp.LANLADEX_DKR_Anker_6003_)
                If Me.Ankertyp = enAnkertyp.LANLADEX_Kugelkopfanker_6000_ Then
                    tSelectedIndex = 0
                ElseIf Me.Ankertyp = enAnkertyp.LANLADEX_DSM_Anker_6073_ Then
                    tSelectedIndex = 1
                ElseIf Me.Ankertyp = enAnkertyp.LANLADEX_DKR_Anker_6003_ Then
                    tSelectedIndex = 2
                End If

            ' Shafts offer 6050 and 6000_D only with end-face wall anchors, and 6000 is always
            ' first.
            Case enElementTyp.SchachtKasten_Rund, enElementTyp.SchachtKasten_Rechteckig
                retVal.Add(My.Resources.cDataBox_DEHA_Kugelkopfanker_6000_)
                If Me.AnkerAnordnungsPrinzip = enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenStirnseitig Then
                    retVal.Add(My.Resources.cDataBox_DEHA_Kugelkopf_Stabanker_6050_)
                    retVal.Add(My.Resources.cDataBox_DEHA_Doppelkopfanker_6000_D)
                End If
                liAktiveAnkertypen.Add(enAnkertyp.LANLADEX_Kugelkopfanker_6000_)
                If Me.AnkerAnordnungsPrinzip = enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenStirnseitig Then
                    liAktiveAnkertypen.Add(enAnkertyp.LANLADEX_Kugelkopf_Stabanker_6050_)
                    liAktiveAnkertypen.Add(enAnkertyp.LANLADEX_Doppelkopfanker_6000_D)
                End If
                If Me.Ankertyp = enAnkertyp.LANLADEX_Kugelkopfanker_6000_ Then
                    tSelectedIndex = 0
                ElseIf Me.Ankertyp = enAnkertyp.LANLADEX_Kugelkopf_Stabanker_6050_ Then
                    ' If the stored type is 6050 or 6000_D but the list holds only 6000,
                    ' AutoAnkerMode is switched on. It stays on, so later calls of every list
                    ' method report index 0 until something sets it False again.
                    If liAktiveAnkertypen.Count > 1 Then
                        tSelectedIndex = 1
                    Else
                        Me.AutoAnkerMode = True
                        tSelectedIndex = 0
                    End If
                ElseIf Me.Ankertyp = enAnkertyp.LANLADEX_Doppelkopfanker_6000_D Then
                    If liAktiveAnkertypen.Count > 1 Then
                        tSelectedIndex = 2
                    Else
                        Me.AutoAnkerMode = True
                        tSelectedIndex = 0
                    End If
                End If

        End Select

        ' The final index is 0 in AutoAnkerMode, the type's position otherwise, and -1 for an
        ' empty list. The same rule ends each Get_ type-list method.
        If retVal.Count > 0 Then
            If Me.AutoAnkerMode Then
                selectedIndex = 0
            Else
                selectedIndex = tSelectedIndex
            End If
        Else
            selectedIndex = -1
        End If

        Return retVal
    End Function

    ''' <summary>
    ''' Same contract as Get_LANLADEX_Kugelkopfanker: parallel lists, and index 0, the current
    ''' type's position, or -1.
    ''' </summary>
    Public Function Get_Obvotra_Ringanker(ByRef selectedIndex As Integer, ByRef liAktiveAnkertypen As List(Of enAnkertyp)) As List(Of String)
        Dim retVal As New List(Of String)
        Dim tSelectedIndex As Integer = -1
        liAktiveAnkertypen.Clear()

        Select Case Me.ElementTyp
            Case enElementTyp.Wand_Standard
                If Me.AnkerVerwendung = enAnkerVerwendung.Transportanker Then
                    retVal.Add(My.Resources.cDataBox_Obvotra_Spreizanker_TPA_FS)
                    retVal.Add(My.Resources.cDataBox_Obvotra_Zweilochanker_TPA_FZ)
                    liAktiveAnkertypen.Add(enAnkertyp.Obvotra_Spreizanker_TPA_FS)
                    liAktiveAnkertypen.Add(enAnkertyp.Obvotra_Zweilochanker_TPA_FZ)
                    If Me.Ankertyp = enAnkertyp.Obvotra_Spreizanker_TPA_FS Then
                        tSelectedIndex = 0
                    ElseIf Me.Ankertyp = enAnkertyp.Obvotra_Zweilochanker_TPA_FZ Then
                        tSelectedIndex = 1
                    End If
                End If
                If Me.AnkerVerwendung = enAnkerVerwendung.Aufstellanker Then
                    retVal.Add(My.Resources.cDataBox_Obvotra_Aufstellanker_TPA_FA)
                    retVal.Add(My.Resources.cDataBox_Obvotra_Aufstellanker_TPA_FE)
                    liAktiveAnkertypen.Add(enAnkertyp.Obvotra_Aufstellanker_TPA_FA)
                    liAktiveAnkertypen.Add(enAnkertyp.Obvotra_Aufstellanker_TPA_FE)
                    If Me.Ankertyp = enAnkertyp.Obvotra_Aufstellanker_TPA_FA Then
                        tSelectedIndex = 0
                    ElseIf Me.Ankertyp = enAnkertyp.Obvotra_Aufstellanker_TPA_FE Then
                        tSelectedIndex = 1
                    End If
                End If

            Case enElementTyp.Wand_Sandwich
                If Me.AnkerVerwendung = enAnkerVerwendung.Transportanker Then
                    retVal.Add(My.Resources.cDataBox_Obvotra_Sandwichanker_TPA_FX)
                    liAktiveAnkertypen.Add(enAnkertyp.Obvotra_Sandwichanker_TPA_FX)
                    If Me.Ankertyp = enAnkertyp.Obvotra_Sandwichanker_TPA_FX Then
                        tSelectedIndex = 0
                    End If
                End If
                If Me.AnkerVerwendung = enAnkerVerwendung.Aufstellanker Then
                    retVal.Add(My.Resources.cDataBox_Obvotra_Aufstellanker_TPA_FA)
                    retVal.Add(My.Resources.cDataBox_Obvotra_Aufstellanker_TPA_FE)
                    liAktiveAnkertypen.Add(enAnkertyp.Obvotra_Aufstellanker_TPA_FA)
                    liAktiveAnkertypen.Add(enAnkertyp.Obvotra_Aufstellanker_TPA_FE)
                    If Me.Ankertyp = enAnkertyp.Obvotra_Aufstellanker_TPA_FA Then
                        tSelectedIndex = 0
                    ElseIf Me.Ankertyp = enAnkertyp.Obvotra_Aufstellanker_TPA_FE Then
                        tSelectedIndex = 1
                    End If
                End If

            ' Plates offer four types, and the index follows the order in which they are added.
            Case enElementTyp.Platte_Standard, enElementTyp.Platte_Pi, enElementTyp.Platte_Kassettendecke
                retVal.Add(My.Resources.cDataBox_Obvotra_Spreizanker_TPA_FS)
                retVal.Add(My.Resources.cDataBox_Obvotra_Flachfussanker_TPA_FF)
                retVal.Add(My.Resources.cDataBox_Obvotra_Plattenanker_TPA_FP)
                retVal.Add(My.Resources.cDataBox_Obvotra_Garagenanker_TPA_FG)
                liAktiveAnkertypen.Add(enAnkertyp.Obvotra_Spreizanker_TPA_FS)
                liAktiveAnkertypen.Add(enAnkertyp.Obvotra_Flachfussanker_TPA_FF)
                liAktiveAnkertypen.Add(enAnkertyp.Obvotra_Plattenanker_TPA_FP)
                liAktiveAnkertypen.Add(enAnkertyp.Obvotra_Garagenanker_TPA_FG)
                If Me.Ankertyp = enAnkertyp.Obvotra_Spreizanker_TPA_FS Then
                    tSelectedIndex = 0
                ElseIf Me.Ankertyp = enAnkertyp.Obvotra_Flachfussanker_TPA_FF Then
                    tSelectedIndex = 1
                ElseIf Me.Ankertyp = enAnkertyp.Obvotra_Plattenanker_TPA_FP Then
                    tSelectedIndex = 2
                ElseIf Me.Ankertyp = enAnkertyp.Obvotra_Garagenanker_TPA_FG Then
                    tSelectedIndex = 3
                End If

            Case enElementTyp.Balken_Rechteck
                retVal.Add(My.Resources.cDataBox_Obvotra_Spreizanker_TPA_FS)
                liAktiveAnkertypen.Add(enAnkertyp.Obvotra_Spreizanker_TPA_FS)
                If Me.Ankertyp = enAnkertyp.Obvotra_Spreizanker_TPA_FS Then
                    tSelectedIndex = 0
                End If
            Case enElementTyp.Balken_Doppel_T_Traeger, enElementTyp.Balken_Binder
                retVal.Add(My.Resources.cDataBox_Obvotra_Zweilochanker_TPA_FZ)
                liAktiveAnkertypen.Add(enAnkertyp.Obvotra_Zweilochanker_TPA_FZ)
                If Me.Ankertyp = enAnkertyp.Obvotra_Zweilochanker_TPA_FZ Then
                    tSelectedIndex = 0
                End If
            Case enElementTyp.Stuetze
                If Me.AnkerVerwendung = enAnkerVerwendung.Transportanker Then
                    retVal.Add(My.Resources.cDataBox_Obvotra_Spreizanker_TPA_FS)
                    If Me.AnkerAnordnungsPrinzip = enAnkerAnordnungsPrinzip.Stuetze_QuerDurch Then
                        retVal.Add(My.Resources.cDataBox_Obvotra_Doppelkopfanker_TPA_FD)
                    End If
                    liAktiveAnkertypen.Add(enAnkertyp.Obvotra_Spreizanker_TPA_FS)
                    If Me.AnkerAnordnungsPrinzip = enAnkerAnordnungsPrinzip.Stuetze_QuerDurch Then
                        liAktiveAnkertypen.Add(enAnkertyp.Obvotra_Doppelkopfanker_TPA_FD)
                    End If
                    If Me.Ankertyp = enAnkertyp.Obvotra_Spreizanker_TPA_FS Then
                        tSelectedIndex = 0
                    ElseIf Me.Ankertyp = enAnkertyp.Obvotra_Doppelkopfanker_TPA_FD Then
                        ' TPA_FD is offered only with Stuetze_QuerDurch. Otherwise AutoAnkerMode
                        ' is switched on and stays on, as for the shafts in the LANLADEX list.
                        If liAktiveAnkertypen.Count > 1 Then
                            tSelectedIndex = 1
                        Else
                            Me.AutoAnkerMode = True
                            tSelectedIndex = 0
                        End If
                    End If
                End If
                ' As Aufstellanker a Stuetze is offered TPA_FD alone, whatever the principle.
                If Me.AnkerVerwendung = enAnkerVerwendung.Aufstellanker Then
                    retVal.Add(My.Resources.cDataBox_Obvotra_Doppelkopfanker_TPA_FD)
                    liAktiveAnkertypen.Add(enAnkertyp.Obvotra_Doppelkopfanker_TPA_FD)
                    If Me.Ankertyp = enAnkertyp.Obvotra_Doppelkopfanker_TPA_FD Then
                        tSelectedIndex = 0
                    End If
                End If
            ' A Rohr is offered only FF.
            Case enElementTyp.Rohr
                retVal.Add(My.Resources.cDataBox_Obvotra_Flachfussanker_TPA_FF)
                liAktiveAnkertypen.Add(enAnkertyp.Obvotra_Flachfussanker_TPA_FF)
                If Me.Ankertyp = enAnkertyp.Obvotra_Flachfussanker_TPA_FF Then
                    tSelectedIndex = 0
                End If

            Case enElementTyp.SchachtKasten_Rund, enElementTyp.SchachtKasten_Rechteckig
                retVal.Add(My.Resources.cDataBox_Obvotra_Spreizanker_TPA_FS)
                liAktiveAnkertypen.Add(enAnkertyp.Obvotra_Spreizanker_TPA_FS)
                If Me.Ankertyp = enAnkertyp.Obvotra_Spreizanker_TPA_FS Then
                    tSelectedIndex = 0
                End If

        End Select

        If retVal.Count > 0 Then
            If Me.AutoAnkerMode Then
                selectedIndex = 0
            Else
                selectedIndex = tSelectedIndex
            End If
        Else
            selectedIndex = -1
        End If

        Return retVal
    End Function

    ''' <summary>
    ''' Follows the same contract as the other type-list methods. This family has entries only for
    ''' Wand_Standard transport anchors, the plates and Balken_Rechteck. Every other combination
    ''' returns empty lists and index -1.
    ''' </summary>
    Public Function Get_Hulsenanker(ByRef selectedIndex As Integer, ByRef liAktiveAnkerTyps As List(Of enAnkertyp)) As List(Of String)
        Dim retVal As New List(Of String)
        Dim tSelectedIndex As Integer = -1
        liAktiveAnkerTyps.Clear()

        Select Case Me.ElementTyp
            Case enElementTyp.Wand_Standard
                If Me.AnkerVerwendung = enAnkerVerwendung.Transportanker Then
                    retVal.Add(My.Resources.cDataBox_Hulsen_Combianker_6351_)
                    retVal.Add(My.Resources.cDataBox_Hulsen_Stabanker_6319_)
                    retVal.Add(My.Resources.cDataBox_Hulsen_Hebehulse_6372_)
                    liAktiveAnkerTyps.Add(enAnkertyp.Hulsen_Combianker_6351_)
                    liAktiveAnkerTyps.Add(enAnkertyp.Hulsen_Stabanker_6319_)
                    liAktiveAnkerTyps.Add(enAnkertyp.Hulsen_Hebehulse_6372_)
                    If Me.Ankertyp = enAnkertyp.Hulsen_Combianker_6351_ Then
                        tSelectedIndex = 0
                    ElseIf Me.Ankertyp = enAnkertyp.Hulsen_Stabanker_6319_ Then
                        tSelectedIndex = 1
                    ElseIf Me.Ankertyp = enAnkertyp.Hulsen_Hebehulse_6372_ Then
                        tSelectedIndex = 2
                    End If
                End If
                If Me.AnkerVerwendung = enAnkerVerwendung.Aufstellanker Then
                End If

            Case enElementTyp.Wand_Sandwich
                If Me.AnkerVerwendung = enAnkerVerwendung.Transportanker Then
                End If
                If Me.AnkerVerwendung = enAnkerVerwendung.Aufstellanker Then
                End If

            Case enElementTyp.Platte_Standard, enElementTyp.Platte_Pi, enElementTyp.Platte_Kassettendecke
                retVal.Add(My.Resources.cDataBox_Hulsen_Kronenanker_6380_)
                retVal.Add(My.Resources.cDataBox_Hulsen_Hulsenplattenanker_6346_)
                liAktiveAnkerTyps.Add(enAnkertyp.Hulsen_Kronenanker_6380_)
                liAktiveAnkerTyps.Add(enAnkertyp.Hulsen_Hulsenplattenanker_6346_)
                If Me.Ankertyp = enAnkertyp.Hulsen_Kronenanker_6380_ Then
                    tSelectedIndex = 0
                ElseIf Me.Ankertyp = enAnkertyp.Hulsen_Hulsenplattenanker_6346_ Then
                    tSelectedIndex = 1
                End If

            Case enElementTyp.Balken_Rechteck
                retVal.Add(My.Resources.cDataBox_Hulsen_Combianker_6351_)
                liAktiveAnkerTyps.Add(enAnkertyp.Hulsen_Combianker_6351_)
                If Me.Ankertyp = enAnkertyp.Hulsen_Combianker_6351_ Then
                    tSelectedIndex = 0
                End If
            Case enElementTyp.Balken_Doppel_T_Traeger, enElementTyp.Balken_Binder
            Case enElementTyp.Stuetze
                If Me.AnkerVerwendung = enAnkerVerwendung.Transportanker Then
                End If
                If Me.AnkerVerwendung = enAnkerVerwendung.Aufstellanker Then
                End If

            Case enElementTyp.Rohr
            Case enElementTyp.SchachtKasten_Rund
            Case enElementTyp.SchachtKasten_Rechteckig

        End Select

        If retVal.Count > 0 Then
            If Me.AutoAnkerMode Then
                selectedIndex = 0
            Else
                selectedIndex = tSelectedIndex
            End If
        Else
            selectedIndex = -1
        End If

        Return retVal
    End Function

    ''' <summary>
    ''' Follows the same contract. Entries exist only for Wand_Standard transport anchors, the
    ''' plates and Balken_Rechteck. Platte_Standard gets 6360k, while Platte_Pi and
    ''' Platte_Kassettendecke get 6360_, each together with the plate anchor 6370.
    ''' </summary>
    Public Function Get_HD_Anker(ByRef selectedIndex As Integer, ByRef liAktiveAnkerTyps As List(Of enAnkertyp)) As List(Of String)
        Dim retVal As New List(Of String)
        Dim tSelectedIndex As Integer = -1
        liAktiveAnkerTyps.Clear()

        Select Case Me.ElementTyp
            Case enElementTyp.Wand_Standard
                If Me.AnkerVerwendung = enAnkerVerwendung.Transportanker Then
                    retVal.Add(My.Resources.cDataBox_HD_HD_Anker_6360_)
                    retVal.Add(My.Resources.cDataBox_HD_HD_Stabanker_6361)
                    retVal.Add(My.Resources.cDataBox_HD_HD_Hebehulse_6376)
                    liAktiveAnkerTyps.Add(enAnkertyp.HD_HD_Anker_6360_)
                    liAktiveAnkerTyps.Add(enAnkertyp.HD_HD_Stabanker_6361)
                    liAktiveAnkerTyps.Add(enAnkertyp.HD_HD_Hebehulse_6376)
                    If Me.Ankertyp = enAnkertyp.HD_HD_Anker_6360_ Then
                        tSelectedIndex = 0
                    ElseIf Me.Ankertyp = enAnkertyp.HD_HD_Stabanker_6361 Then
                        tSelectedIndex = 1
                    ElseIf Me.Ankertyp = enAnkertyp.HD_HD_Hebehulse_6376 Then
                        tSelectedIndex = 2
                    End If
                End If
                If Me.AnkerVerwendung = enAnkerVerwendung.Aufstellanker Then
                End If

            Case enElementTyp.Wand_Sandwich
                If Me.AnkerVerwendung = enAnkerVerwendung.Transportanker Then
                End If
                If Me.AnkerVerwendung = enAnkerVerwendung.Aufstellanker Then
                End If

            Case enElementTyp.Platte_Standard
                retVal.Add(My.Resources.cDataBox_HD_HD_Anker_6360k_)
                retVal.Add(My.Resources.cDataBox_HD_HD_Plattenanker_6370)
                liAktiveAnkerTyps.Add(enAnkertyp.HD_HD_Anker_6360k_)
                liAktiveAnkerTyps.Add(enAnkertyp.HD_HD_Plattenanker_6370)
                If Me.Ankertyp = enAnkertyp.HD_HD_Anker_6360k_ Then
                    tSelectedIndex = 0
                ElseIf Me.Ankertyp = enAnkertyp.HD_HD_Plattenanker_6370 Then
                    tSelectedIndex = 1
                End If
            Case enElementTyp.Platte_Pi, enElementTyp.Platte_Kassettendecke
                retVal.Add(My.Resources.cDataBox_HD_HD_Anker_6360_)
                retVal.Add(My.Resources.cDataBox_HD_HD_Plattenanker_6370)
                liAktiveAnkerTyps.Add(enAnkertyp.HD_HD_Anker_6360_)
                liAktiveAnkerTyps.Add(enAnkertyp.HD_HD_Plattenanker_6370)
                If Me.Ankertyp = enAnkertyp.HD_HD_Anker_6360_ Then
                    tSelectedIndex = 0
                ElseIf Me.Ankertyp = enAnkertyp.HD_HD_Plattenanker_6370 Then
                    tSelectedIndex = 1
                End If

            Case enElementTyp.Balken_Rechteck
                retVal.Add(My.Resources.cDataBox_HD_HD_Anker_6360_)
                liAktiveAnkerTyps.Add(enAnkertyp.HD_HD_Anker_6360_)
                If Me.Ankertyp = enAnkertyp.HD_HD_Anker_6360_ Then
                    tSelectedIndex = 0
                End If
            Case enElementTyp.Balken_Doppel_T_Traeger, enElementTyp.Balken_Binder
            Case enElementTyp.Stuetze
                If Me.AnkerVerwendung = enAnkerVerwendung.Transportanker Then
                End If
                If Me.AnkerVerwendung = enAnkerVerwendung.Aufstellanker Then
                End If

            Case enElementTyp.Rohr
            Case enElementTyp.SchachtKasten_Rund
            Case enElementTyp.SchachtKasten_Rechteckig

        End Select

        If retVal.Count > 0 Then
            If Me.AutoAnkerMode Then
                selectedIndex = 0
            Else
                selectedIndex = tSelectedIndex
            End If
        Else
            selectedIndex = -1
        End If

        Return retVal
    End Function
#End Region
End Class
