''' <summary>
''' Klasseneigenschaft für das Speichern aller errechneten Werte eines Projektes.
''' </summary>
<Serializable()> Public Class cResults
    '''<summary>Volumen des Bauteils - berechnet aus den Bauteilmaßen im Modul Berechnungsgrößen'NEU</summary>
    Public Volumen As Single = 0
    '''<summary>Gewicht des Bauteils - berechnet aus Volumen * 25kN/m³ im Modul Berechnungsgrößen'NEU</summary>
    Public Gewicht As Single = 0
    '''<summary>Schalungsfläche gemäß Angabe des PlanerLiners 1a: 2*(Länge+Breite)*Dicke + (Länge*Breite)/100</summary>
    Public Schalungsflaeche As Single = 0 'NEU in Versie 2.2.0.1
    '''<summary>Flächenabhängige Schalungshaftung (Eigenlast Schalung) Schalungshaftung = 50(kN/m²) * Schalungsfläche</summary>
    Public Schalungshaftung As Single = 0 'NEU in Versie 2.2.0.1
    '''<summary>Seilneigungsfaktor - für VBA-Berechnungen</summary>
    Public Seilneigungsfaktor As Single = 0

    '''<summary>Seilneigungsfaktoren - für VBA-Berechnungen (Binderträger)</summary>
    Public Seilneigungswinkel As Single = 0         'NEU in Versie 2.2.0.1
    '''<summary>Seilneigungsfaktoren - für VBA-Berechnungen (Binderträger)</summary>
    Public Seilneigungswinkel_Binder As New List(Of Single)     'NEU in Versie 2.2.0.1
    '''<summary>Seilneigungsfaktoren - für VBA-Berechnungen (Binderträger)</summary>
    Public Seilneigungsfaktoren_Binder As New List(Of Single)

    '''<summary>Anzahl der Tragbolzenanker im Mittel</summary>
    Public AnzahlTragAnker As Integer = 0      'Aktualisierung in Version 2.2.0.1

    '''<summary>Berechnung der Tonnagenempfehlung Lasten (Gesamtlast DIN 1055 Teil 4)
    '''Die Last wird auf die theoriebasierte Ankeranzahl bezogen.
    '''Mehrere Lastannahmen durch zusätzliche Lastkombinationen möglich.
    '''Aktualisierung in Version 2.2.0.1 (Berechnung, vorheriger Wert wurde herangezogen)
    '''</summary>
    Public Gesamtlast As Single
    '''<summary>Berechnung der Tonnagenempfehlung Lasten (Gesamtlast DIN 1055 Teil 4) zum Werk</summary>
    Public Gesamtlast_WerkAbheben As Single
    '''<summary>Berechnung der Tonnagenempfehlung Lasten (Gesamtlast DIN 1055 Teil 4) zum Werk</summary>
    Public Gesamtlast_WerkTransport As Single
    '''<summary>Berechnung der Tonnagenempfehlung Lasten (Gesamtlast DIN 1055 Teil 4) zur Baustelle</summary>
    Public Gesamtlast_Baustelle As Single

    '''<summary>Alle Ankerlasten im Antrag (nach DIN EN 1992-4:2018-10)</summary>
    Public AnkerLasten As New List(Of Single)      'Aktualisierung in Version 2.2.0.1
    ''' <summary>Alle Ankerlasten im Werk Weitergegeben an TPA ab DIN EN 1992-4 Version 2019</summary>
    Public AnkerLasten_Werk As New List(Of Single)
    ''' <summary>Alle Ankerlasten im Baustelle Weitergegeben an TPA ab DIN EN 1992-4 Version 2019</summary>
    Public AnkerLasten_Baustelle As New List(Of Single)

    ''' <summary>Ankeranordnungsradius gerechnet als Kreis um den Schwerpunkt - gerechnet nach den Träger-Koordinaten.</summary>
    Public AnkerAnordnungsRadius As Single = 0 'NEW in  Version 2.2.0.1
    ''' <summary>Empfehlung zur Höhe des Aussenhaken gerechnet ab UK Platte.</summary>
    Public HakenHoehe As Single = 0 'NEW in  Version 2.2.0.1

    ''' <summary>Ausgewählte Ankerdetails aus der Lastentabelle für die Nachweise.
    ''' Der erste Parameter [0][0] enthält Informationen zur Zoll-Kennzeichnung bzw. 0 für metrische Anker.</summary>
    Public dsSelAnchors_Ankerdetails As DataSet
    ''' <summary>Ausgewählte Bewehrungsdeteils (Netzdurchmesser, Betondeckung) aus der Lastentabelle für die Nachweise bzw. Standardzulagen.</summary>
    Public dsSelAnchors_Bewehrung As DataSet
    ''' <summary>Ausgewählte Aussparungskörperdeteils aus der Lastentabelle für die Nachweise bzw. Standardzulagen.</summary>
    Public dsSelAnchors_AusspKoerper As DataSet

    'Das cResultsListing Objekt wird als Parameter für den späteren Ausdruck übergeben
    Public Listing As New cResultsListing

    'Liste mit den Nachrichten Informationen/Warnungen/Fehler -> wird oberhalb des Gitternetz-Picture sichtbar gemacht.
    Public AppNotices As List(Of cNotice)

    Private _SelAnchorDetails As New cSelAnchorDetails

    Public Event Schwerpunkt_ValueChanged(ByVal sender As Object)
    Private _Schwerpunkt As New cPoint3D

    Public Sub New()

    End Sub

#Region "Properties"

    'Speichert die Werte für den ausgewählten Ankertype ab. Die Properies sind dann im Modul grafExpandedAnchorDetails gespeichert.
    Public Property SelAnchorDetails() As cSelAnchorDetails
        Get
            Return _SelAnchorDetails
        End Get
        Set(value As cSelAnchorDetails)
            _SelAnchorDetails = value
        End Set
    End Property

    Public Property Schwerpunkt As cPoint3D
        Get
            Return _Schwerpunkt
        End Get
        Set(value As cPoint3D)
            ' The centre of gravity is replaced only when at least one axis moves by more than
            ' 0.01. For example, X going from 2.000 to 2.008 keeps the old point and raises no
            ' event. Small changes are dropped, not stored quietly.
            Dim x As Single = Math.Abs(_Schwerpunkt.X - value.X)
            Dim y As Single = Math.Abs(_Schwerpunkt.Y - value.Y)
            Dim z As Single = Math.Abs(_Schwerpunkt.Z - value.Z)
            If x > 0.01 Or y > 0.01 Or z > 0.01 Then
                _Schwerpunkt = value
                ' Listeners get the new point as sender, and they only hear about changes
                ' beyond the tolerance.
                RaiseEvent Schwerpunkt_ValueChanged(_Schwerpunkt)
            End If
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Resets the computed values so the object can be reused. Seilneigungswinkel,
    ''' Seilneigungswinkel_Binder, Listing and AppNotices are left as they are. The
    ''' SelAnchorDetails instance is kept, so holders of that reference see the blanked fields.
    ''' </summary>
    Public Sub Clear()
        Volumen = 0
        Gewicht = 0
        Schalungsflaeche = 0
        Schalungshaftung = 0
        Seilneigungsfaktor = 0
        Seilneigungsfaktoren_Binder.Clear()
        Gesamtlast = 0
        Gesamtlast_WerkAbheben = 0
        Gesamtlast_WerkTransport = 0
        Gesamtlast_Baustelle = 0

        AnzahlTragAnker = 0
        AnkerLasten.Clear()
        AnkerLasten_Werk.Clear()
        AnkerLasten_Baustelle.Clear()
        AnkerAnordnungsRadius = 0
        HakenHoehe = 0

        dsSelAnchors_Ankerdetails = Nothing
        dsSelAnchors_Bewehrung = Nothing
        dsSelAnchors_AusspKoerper = Nothing

        ' Only these three anchor fields are reset. Other members of SelAnchorDetails keep
        ' their values.
        SelAnchorDetails.Artikelbezeichnung = ""
        SelAnchorDetails.BestellNr = ""
        SelAnchorDetails.Lastgruppe = CStr(0)

        ' An emptied result counts as valid again.
        _IsValid = True
    End Sub

    ''' <summary>Methoden zum Kopieren des Objektes</summary>
    Public Function Clone() As cResults
        ' The new instance starts with default values. CloneTo then fills in only the anchor
        ' details and the three DataSets, so the clone's volume, weight, loads and lists stay
        ' at zero or empty.
        Dim data As New cResults
        CloneTo(data)
        Return data
    End Function
    Public Sub CloneTo(ByRef CloneObj As cResults)
        With CloneObj
            ' Copies into the target's existing SelAnchorDetails object rather than replacing
            ' it.
            Me.SelAnchorDetails.CloneTo(.SelAnchorDetails)

            'DataSets werden auch kopiert durch die Copy() Methode - Die Kopie erfolgt als Kopieobjekt im ByRef Parameter.
            If Not Me.dsSelAnchors_Ankerdetails Is Nothing Then .dsSelAnchors_Ankerdetails = Me.dsSelAnchors_Ankerdetails.Copy Else .dsSelAnchors_Ankerdetails = Nothing
            ' An empty source DataSet sets the target to Nothing, so stale tables in the
            ' target are dropped.
            If Not Me.dsSelAnchors_AusspKoerper Is Nothing Then .dsSelAnchors_AusspKoerper = Me.dsSelAnchors_AusspKoerper.Copy Else .dsSelAnchors_AusspKoerper = Nothing
            If Not Me.dsSelAnchors_Bewehrung Is Nothing Then .dsSelAnchors_Bewehrung = Me.dsSelAnchors_Bewehrung.Copy Else .dsSelAnchors_Bewehrung = Nothing
        End With
    End Sub

    ''' <summary>
    ''' Equality is judged only by the selected anchor details. Two results with different loads
    ''' or weights still compare equal.
    ''' </summary>
    Public Function DataEquals(data As cResults) As Boolean
        If data Is Nothing Then Return False
        If Not Me.SelAnchorDetails.DataEquals(data.SelAnchorDetails) Then Return False
        Return True
    End Function

    Public Property IsValid As Boolean
        Get
            Return _IsValid
        End Get
        Set(value As Boolean)
            _IsValid = value
        End Set
    End Property
    Private _IsValid As Boolean

#Region "<Load/Get>XML-Method"
    ''' <summary>Laden der Klasse im XML-Format aus dem übergebenen XML-Knoten.</summary>
    Public Sub LoadXML(node As Xml.XmlNode)
        ' Only the anchor selection is restored from XML. All computed values have to be
        ' recalculated after loading.
        Me.SelAnchorDetails.LoadXML(node.SelectSingleNode("SelAnchorDetails"))
    End Sub

    ''' <summary>Ausgeben der Klasse im XML-Format.</summary>
    Public Function GetXML() As String
        Dim str As String = ""

        str &= "<Results>"
        ' The XML keeps only the anchor selection, matching what LoadXML reads back.
        str &= Me.SelAnchorDetails.GetXML
        str &= "</Results>"

        Return str
    End Function
#End Region

End Class

''' <summary>
''' Linear Loads am Deckenelement
''' </summary>
Public Class cLinearLoad
    'Für das Collection Object zur Reihenfolgen-Sorierung:
    ''' <summary>Optionale Ordnungsnummer. Ausgabe erfolgt in der Reihefolge der Hinzufügung, nicht nach Num!</summary>
    Public Property Num As Integer = 1

    ''' <summary>Flächenlasten am Bauteil</summary>
    Public Property Belastung As Single = 0

    Private _StartPt_dX As Single = 0
    Private _StartPt_dY As Single = 0
    Private _EndPt_dX As Single = 0
    Private _EndPt_dY As Single = 0
    Private _SelectedAnchorPt As Integer = 0

    Public Property StartPt_dX As Single
        Get
            Return _StartPt_dX
        End Get
        Set(value As Single)
            ' Each coordinate setter checks the whole line, with the new value combined with
            ' the three current ones. A rejected value is dropped with no event and no error,
            ' so the old line stays.
            If IsValid(New PointF(value, _StartPt_dY), New PointF(_EndPt_dX, _EndPt_dY)) Then
                _StartPt_dX = value
                ' Raised only after an accepted change. The sender is the new coordinate
                ' value, not this object.
                RaiseEvent ValueChanged(_StartPt_dX)
            End If
        End Set
    End Property
    Public Property StartPt_dY As Single
        Get
            Return _StartPt_dY
        End Get
        Set(value As Single)
            If IsValid(New PointF(_StartPt_dX, value), New PointF(_EndPt_dX, _EndPt_dY)) Then
                _StartPt_dY = value
                RaiseEvent ValueChanged(_StartPt_dY)
            End If
        End Set
    End Property
    Public Property EndPt_dX As Single
        Get
            Return _EndPt_dX
        End Get
        Set(value As Single)
            If IsValid(New PointF(_StartPt_dX, _StartPt_dY), New PointF(value, _EndPt_dY)) Then
                _EndPt_dX = value
                RaiseEvent ValueChanged(_EndPt_dX)
            End If
        End Set
    End Property
    Public Property EndPt_dY As Single
        Get
            Return _EndPt_dY
        End Get
        Set(value As Single)
            If IsValid(New PointF(_StartPt_dX, _StartPt_dY), New PointF(_EndPt_dX, value)) Then
                _EndPt_dY = value
                RaiseEvent ValueChanged(_EndPt_dY)
            End If
        End Set
    End Property

    Public Property SelectedAnchorPt As Integer
        Get
            Return _SelectedAnchorPt
        End Get
        Set(value As Integer)
            ' No ValueChanged is raised for this property.
            If Not value = _SelectedAnchorPt Then _SelectedAnchorPt = value
        End Set
    End Property

    Protected WithEvents prop As New meldeFen.cProperty
    Protected Sub Property_ValueChanged(ByVal sender As Object)
        RaiseEvent ValueChanged(sender)
    End Sub
    Public Event ValueChanged(ByVal sender As Object)

    Private Sub AddEventHandlers()
        ' The handler has no Handles clause, so this AddHandler is the only wiring. Each Add
        ' has to be paired with a Remove, or the event fires more than once.
        AddHandler prop.ValueChanged, AddressOf Property_ValueChanged
    End Sub
    Private Sub RemoveEventHandlers()
        RemoveHandler prop.ValueChanged, AddressOf Property_ValueChanged
    End Sub

#Region "IsValid"
    ''' <summary>
    ''' A line is accepted only if both ends lie on the slab (0,0 to BauteilLaenge by
    ''' BauteilBreite). For every opening, neither end may lie inside it and the segment may not
    ''' cross it. ParentElement must be set before any coordinate setter runs.
    ''' </summary>
    Public Function IsValid(ByVal startPt As PointF, ByVal endPt As PointF) As Boolean
        Dim foundFitting As Boolean = False
        Dim rectF As RectangleF

        Dim foundLineCrossing As Boolean = False
        'Prüft, ob das Linienlast nicht mit einer Aussparung kollidiert bzw. innerhalb der Platte ist und innerhalb des Bauteilbereichs liegt
        'Das Bauteil prüfung
        rectF = New RectangleF(0, 0, Me.ParentElement.BauteilLaenge, Me.ParentElement.BauteilBreite)
        foundFitting = meldeFen.cGeometrie2D.IsPointFittingInRectangle(startPt, rectF, True)
        If foundFitting = False Then Return False

        foundFitting = meldeFen.cGeometrie2D.IsPointFittingInRectangle(endPt, rectF, True)
        If foundFitting = False Then Return False

        'Prüfung der Aussparung
        Dim foundIntersect1 As Boolean = False
        Dim foundIntersect2 As Boolean = False
        ' Openings use the same origin and axes as the slab rectangle: position dX/dY, size
        ' Laenge/Breite.
        For Each ausspObj As cOpening In _ParentElement.Aussparungen
            rectF = New RectangleF(ausspObj.dX, ausspObj.dY, ausspObj.Laenge, ausspObj.Breite)
            foundIntersect1 = meldeFen.cGeometrie2D.IsPointFittingInRectangle(startPt, rectF, True)
            If foundIntersect1 = True Then Return False
            foundIntersect2 = meldeFen.cGeometrie2D.IsPointFittingInRectangle(endPt, rectF, True)
            If foundIntersect2 = True Then Return False
            foundLineCrossing = CBool(meldeFen.cGeometrie2D.IsLineCrossingRectangle(startPt, endPt, rectF))
            ' This catches lines that pass through an opening with both ends outside it.
            If foundLineCrossing = True Then Return False
        Next
        ' With no openings, only the slab bounds are checked.
        Return True
    End Function
#End Region

#Region "<Load/Get>XML-Method"
    ''' <summary>Laden der Klasse im XML-Format aus dem übergebenen XML-Knoten.</summary>
    Public Sub LoadXML(node As Xml.XmlNode)
        ' Unhooking first keeps exactly one subscription after the Add at the end, because the
        ' constructors have already added one.
        RemoveEventHandlers()
        ' Num is read from the LinearLoad node itself, while the other values come from its
        ' child elements.
        Me._Num = CInt(meldeFen.cXMLWorks.GetValue(node, 1))
        ' A missing Belastung defaults to 100, and missing coordinates default to 0. Commas
        ' become dots so values saved with either decimal separator parse the same way. Text
        ' that is not a number still makes Single.Parse throw.
        Me._Belastung = Single.Parse(meldeFen.cXMLWorks.GetValue(node.SelectSingleNode("Belastung"), 100).ToString.Replace(",", "."), System.Globalization.CultureInfo.InvariantCulture)
        ' Loaded coordinates bypass the setters, so IsValid is not applied and no ValueChanged
        ' is raised.
        Me._StartPt_dX = Single.Parse(meldeFen.cXMLWorks.GetValue(node.SelectSingleNode("StartPt_dX"), 0).ToString.Replace(",", "."), System.Globalization.CultureInfo.InvariantCulture)
        Me._StartPt_dY = Single.Parse(meldeFen.cXMLWorks.GetValue(node.SelectSingleNode("StartPt_dY"), 0).ToString.Replace(",", "."), System.Globalization.CultureInfo.InvariantCulture)
        Me._EndPt_dX = Single.Parse(meldeFen.cXMLWorks.GetValue(node.SelectSingleNode("EndPt_dX"), 0).ToString.Replace(",", "."), System.Globalization.CultureInfo.InvariantCulture)
        Me._EndPt_dY = Single.Parse(meldeFen.cXMLWorks.GetValue(node.SelectSingleNode("EndPt_dY"), 0).ToString.Replace(",", "."), System.Globalization.CultureInfo.InvariantCulture)
        AddEventHandlers()
    End Sub

    ''' <summary>Ausgeben der Klasse im XML-Format.</summary>
    Public Function GetXML() As String
        Dim str As String = ""
        ' Writing with the invariant culture always gives a dot decimal separator, which
        ' LoadXML reads back unchanged.
        str &= "<LinearLoad num='" & Num.ToString & "'>"
        str &= "<Belastung value='" & Belastung.ToString(System.Globalization.CultureInfo.InvariantCulture) & "'/>"
        str &= "<StartPt_dX value='" & StartPt_dX.ToString(System.Globalization.CultureInfo.InvariantCulture) & "'/>"
        str &= "<StartPt_dY value='" & StartPt_dY.ToString(System.Globalization.CultureInfo.InvariantCulture) & "'/>"
        str &= "<EndPt_dX value='" & EndPt_dX.ToString(System.Globalization.CultureInfo.InvariantCulture) & "'/>"
        str &= "<EndPt_dY value='" & EndPt_dY.ToString(System.Globalization.CultureInfo.InvariantCulture) & "'/>"
        str &= "</LinearLoad>"
        Return str
    End Function
#End Region

    Public Sub New(num As Integer, belastung As Single, startPt As PointF, endPt As PointF, parentElem As cGeometrie_PlatteStandard)
        ' Non-positive numbers are stored as 0, although the property default is 1.
        If num > 0 Then _Num = num Else _Num = 0
        ' Negative or zero loads are stored as 0.
        If belastung > 0 Then _Belastung = belastung Else _Belastung = 0
        ' Comparing with Nothing means comparing with an empty PointF (0,0). A point at the
        ' origin is skipped, but the fields are already 0, so the result is the same.
        If startPt <> Nothing Then
            ' Constructor coordinates are not run through IsValid.
            Me._StartPt_dX = startPt.X
            Me._StartPt_dY = startPt.Y
        End If
        If endPt <> Nothing Then
            Me._EndPt_dX = endPt.X
            Me._EndPt_dY = endPt.Y
        End If

        ' The parent is assigned after the coordinates. That works only because the backing
        ' fields, not the validating setters, are written above.
        Me._ParentElement = parentElem

        AddEventHandlers()
    End Sub

    ''' <summary>
    ''' Num starts at 1, while the load and all coordinates start at 0.
    ''' </summary>
    Public Sub New(parentElem As cGeometrie_PlatteStandard)
        Me._ParentElement = parentElem
        AddEventHandlers()
    End Sub

    Public Property ParentElement As cGeometrie_PlatteStandard

End Class
