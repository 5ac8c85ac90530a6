' Works out the weight, centre of gravity, anchor positions and per-anchor loads for a standard
' wall element that is lifted by two or four anchors. The wall is treated as a block: window
' openings are subtracted and point loads are added. Calculate is the main entry point. It fills
' Results with volume, weight and centre, then the total load for each load-case group and the
' rope inclination factor, and then calls the base class's CalculateAnkerLasten. The
' anchor-placement methods overwrite the anchor positions in InputData, placing them symmetrically
' about the centre that CalculateCenterOfHeaviness returns. All methods share data only through
' the cDataElement they are given.
Imports dkOnlineDoc.clsDirectory
Imports System.Windows.Forms
Imports dkOnlineDoc.clsVersionInfo
Imports SellaVia.clsStringSplitter

''' <summary>
''' Wall-specific calculation on top of cCalculationBase. It reads geometry from
''' InputData.Geom_WandStd.Wand and writes into the element's Results and InputData.AnkerLage. It
''' keeps no state of its own between calls.
''' </summary>
Public Class cCalculation_WandStandard
    Inherits cCalculationBase

    Public Sub New()

    End Sub

    '###############################################################################################################################
    '   Calculate Center of Heaviness
    '###############################################################################################################################

#Region "Calculate Center of Heaviness"


    ''' <summary>
    ''' Returns the centre of gravity in the wall's input units: X along the length, Y at half the
    ''' thickness and Z across the width. Openings move X and Z by the area-moment method. If there
    ''' are point loads, X is recomputed from force moments instead. Y always stays at half the
    ''' thickness. The result is a new cPoint3D, so Results is not changed here.
    ''' </summary>
    Public Function CalculateCenterOfHeaviness(ByVal locPosition As cDataElement) As cPoint3D
        ' Every dimension is divided by this value before the arithmetic, and the result is
        ' multiplied by it again at the end. Lengths, dX and dY must therefore all share one input
        ' unit.
        Dim Faktor_mmInM As Single = 100.0                              'INPUT in cm      - Result in m  --> TPA3 in mm
        Dim locInput As cInputData = locPosition.InputData          'Local Variable for Input Data

        'Values in m !!! 
        Dim locLength As Single = 0.0F
        Dim locWidth As Single = 0.0F
        Dim locHeight As Single = 0.0F

        ' BauteilLaenge becomes X, BauteilDicke becomes Y and BauteilBreite becomes Z. This
        ' mapping is repeated in the point built below and in the anchor setters.
        locLength = locInput.Geom_WandStd.Wand.BauteilLaenge / Faktor_mmInM
        locWidth = locInput.Geom_WandStd.Wand.BauteilBreite / Faktor_mmInM
        locHeight = locInput.Geom_WandStd.Wand.BauteilDicke / Faktor_mmInM

        'Schwerpunkt bei Quader ist auf der Hälfte...
        Dim Schwerpunkt As cPoint3D = New cPoint3D((locLength / 2.0F), (locHeight / 2.0F), (locWidth / 2.0F))
        'Schwerpunkt in x wenn Aussparungen vorhanden sind
        If locInput.Geom_WandStd.Wand.Aussparungen.Count > 0 Then
            ' Area-moment method in the X-Z plane. Start with the full rectangle and its first
            ' moments, then subtract each opening's area and moments. Example: a 4 m × 3 m face
            ' with one 1 m × 1 m opening at dX = 0 gives Ax = 12 − 1 = 11 and AxSx = 24 − 0.5 =
            ' 23.5. X is then 2.136 m, which is returned as 213.6 after scaling.
            Dim Ax As Single = 0.0
            Dim AxSx As Single
            Dim AxSz As Single

            Ax = (locLength * locWidth)
            AxSx = Ax * (locLength / 2.0F)
            AxSz = Ax * (locWidth / 2.0F)

            Dim delta_Ax As Single
            Dim delta_AxSx As Single
            Dim delta_AxSz As Single

            Dim locOpening As cOpening
            For i As Integer = 0 To locInput.Geom_WandStd.Wand.Aussparungen.Count - 1
                locOpening = locInput.Geom_WandStd.Wand.Aussparungen.Item(i)

                ' Each opening is a rectangle whose own centroid lies at dX + Laenge/2 along X and
                ' dY + Breite/2 along Z, measured from the wall's origin.
                delta_Ax = locOpening.Laenge / Faktor_mmInM * locOpening.Breite / Faktor_mmInM
                delta_AxSz = delta_Ax * ((locOpening.dY / Faktor_mmInM) + (locOpening.Breite / Faktor_mmInM / 2.0F))
                delta_AxSx = delta_Ax * ((locOpening.dX / Faktor_mmInM) + (locOpening.Laenge / Faktor_mmInM / 2.0F))

                'Aussparung von Ax, AxSz und AxSx abziehen
                Ax -= delta_Ax
                AxSx -= delta_AxSx
                AxSz -= delta_AxSz
            Next
            'Berechnen
            Schwerpunkt.X = (AxSx / Ax)
            ' Single division does not throw. If the openings remove the whole area, Ax is 0 and X
            ' and Z become Infinity or NaN.
            Schwerpunkt.Z = (AxSz / Ax)
        End If

        ' With point loads, X becomes the force-weighted mean of the wall's self-weight, the loads
        ' and the removed openings. Example: 4 × 3 × 0.2 m at SpezGewicht 25 gives Fx = 60 and
        ' Fxsx = 120. Adding a load of 10 at dX = 300 gives X = (120 + 30) / (60 + 10) = 2.143 m.
        ' This overwrites the X from the area method, while Z keeps its area-based value.
        If locInput.Geom_WandStd.Wand.Punktlasten.Count > 0 Then
            Dim Fxsx As Single = locLength * locWidth * locHeight * locInput.SpezGewicht * (locLength / 2.0F)
            Dim Fx As Single = (locLength * locWidth * locHeight * locInput.SpezGewicht)

            Dim delta_Fxsx As Single = 0.0
            For Each locLast As cPointLoad In locInput.Geom_WandStd.Wand.Punktlasten
                ' Each load's Belastung acts at its dX only. Its dY has no effect on the centre.
                delta_Fxsx += locLast.Belastung * locLast.dX / Faktor_mmInM
            Next
            Dim delta_Fx As Single = 0.0
            For Each locLast As cPointLoad In locInput.Geom_WandStd.Wand.Punktlasten
                delta_Fx += locLast.Belastung
            Next

            Dim delta_Fxsx_Ausparungen As Single = 0.0

            For Each locOpening As cOpening In locInput.Geom_WandStd.Wand.Aussparungen
                ' Each opening takes away its own weight (area × wall thickness × SpezGewicht) and
                ' the moment of that weight about its centroid in X.
                delta_Fxsx_Ausparungen += locOpening.Laenge / Faktor_mmInM * locOpening.Breite / Faktor_mmInM * locHeight * locInput.SpezGewicht * ((locOpening.dX / Faktor_mmInM) + (locOpening.Laenge / Faktor_mmInM / 2.0F))
            Next

            Dim delta_Fx_Ausparungen As Single = 0.0
            For Each locOpening As cOpening In locInput.Geom_WandStd.Wand.Aussparungen
                delta_Fx_Ausparungen += locOpening.Laenge / Faktor_mmInM * locOpening.Breite / Faktor_mmInM * locHeight * locInput.SpezGewicht
            Next

            'Aussparungen...
            Schwerpunkt.X = (Fxsx + delta_Fxsx - delta_Fxsx_Ausparungen) / (Fx + delta_Fx - delta_Fx_Ausparungen)
        End If

        ' Converts back from metres to input units, so callers can compare the centre directly
        ' with AnkerLage dX values.
        Schwerpunkt.X *= Faktor_mmInM
        Schwerpunkt.Y *= Faktor_mmInM
        Schwerpunkt.Z *= Faktor_mmInM

        Return Schwerpunkt
    End Function

#End Region

    '###############################################################################################################################
    '   Calculate Anchor Position
    '###############################################################################################################################

#Region "Calculate Anchor Position"

    ''' <summary>
    ''' Places the anchors automatically when AnkerAnzahl is 2 or 4, and passes on the placement
    ''' routine's False. Any other anchor count leaves AnkerLage untouched and still returns True.
    ''' </summary>
    Friend Function CalculateAnchorPositions_AutoMode(ByRef locPosition As cDataElement) As Boolean
        Select Case locPosition.InputData.AnkerAnzahl

            Case Is = 2
                If CalculateAnchorPositions_2Anchors_Auto(locPosition) = False Then Return False
            Case Is = 4
                If CalculateAnchorPositions_4Anchors_Auto(locPosition) = False Then Return False
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Dispatches on AnkerAnzahl to the same automatic placement routines as the auto mode. Other
    ''' anchor counts do nothing, and no success flag is passed back to the caller.
    ''' </summary>
    Friend Sub CalculateAnchorPositions_UserMode(ByRef locPosition As cDataElement)
        Select Case locPosition.InputData.AnkerAnzahl

            Case Is = 2
                CalculateAnchorPositions_2Anchors_Auto(locPosition)
            Case Is = 4
                CalculateAnchorPositions_4Anchors_Auto(locPosition)
        End Select
    End Sub


    ''' <summary>
    ''' Returns False at once unless exactly two anchors are set. Otherwise it places them a quarter
    ''' of the wall length either side of the centre of gravity. Example: length 400 with the centre
    ''' at 200 gives anchors at 100 and 300.
    ''' </summary>
    Private Function CalculateAnchorPositions_2Anchors_Auto(ByVal localPosition As cDataElement) As Boolean
        If Not localPosition.InputData.AnkerAnzahl = 2 Then Return False
        Dim locResult As Boolean = True

        Dim Schwerpunkt As cPoint3D = CalculateCenterOfHeaviness(localPosition)

        Dim locResults As cResults = localPosition.Results
        Dim locInput As cInputData = localPosition.InputData

        Dim Laenge As Single = locInput.Geom_WandStd.Wand.BauteilLaenge

        Dim Anchor As System.Drawing.PointF() = Nothing
        'automatisch befüllen
        Anchor = SetAnchorPositions_2Anchors_Auto(Schwerpunkt, Laenge / 4.0F)
        ' Writes straight into the backing fields of the first AnkerAnzahl entries of AnkerLage,
        ' so that list must already hold at least that many anchors. IsValid is called on each
        ' anchor after its coordinates change.
        For i As Integer = 0 To locInput.AnkerAnzahl - 1
            locInput.AnkerLage(i)._dX = Anchor(i).X
            locInput.AnkerLage(i)._dY = Anchor(i).Y
            locInput.AnkerLage.Item(i).IsValid()
        Next

        locResults = Nothing
        Return locResult


    End Function


    ''' <summary>
    ''' Returns False unless four anchors are set. It spaces them in steps of one sixth of the wall
    ''' length about the centre. Example: length 400 with the centre at 200 gives 66.7, 133.3, 266.7
    ''' and 333.3.
    ''' </summary>
    Private Function CalculateAnchorPositions_4Anchors_Auto(ByVal localPosition As cDataElement) As Boolean
        If Not localPosition.InputData.AnkerAnzahl = 4 Then Return False
        Dim locResult As Boolean = True

        Dim Schwerpunkt As cPoint3D = CalculateCenterOfHeaviness(localPosition)

        Dim locResults As cResults = localPosition.Results
        Dim locInput As cInputData = localPosition.InputData

        Dim Laenge As Single = locInput.Geom_WandStd.Wand.BauteilLaenge

        Dim Anchor As System.Drawing.PointF() = Nothing
        'automatisch befüllen
        Anchor = SetAnchorPositions_4Anchors_Auto(Schwerpunkt, Laenge / 6.0F)
        For i As Integer = 0 To locInput.AnkerAnzahl - 1
            locInput.AnkerLage(i)._dX = Anchor(i).X
            locInput.AnkerLage(i)._dY = Anchor(i).Y
            locInput.AnkerLage.Item(i).IsValid()
        Next

        locResults = Nothing
        Return locResult
    End Function

    ''' <summary>
    ''' Returns four points in a row at −2, −1, +1 and +2 offsets from the centre's X. All four
    ''' share the centre's Y (half the thickness). The outer pair is therefore always twice as far
    ''' out as the inner pair.
    ''' </summary>
    Private Function SetAnchorPositions_4Anchors_Auto(ByVal schwerpunkt As cPoint3D, ByVal baseOffset_X As Single) As System.Drawing.PointF()
        Dim locAnchor As System.Drawing.PointF() = {New System.Drawing.PointF(0.0F, 0.0F), New System.Drawing.PointF(0.0F, 0.0F), New System.Drawing.PointF(0.0F, 0.0F), New System.Drawing.PointF(0.0F, 0.0F)}
        locAnchor(0).X = schwerpunkt.X - (2.0F * baseOffset_X)
        locAnchor(0).Y = schwerpunkt.Y

        locAnchor(1).X = schwerpunkt.X - baseOffset_X
        locAnchor(1).Y = schwerpunkt.Y

        locAnchor(2).X = schwerpunkt.X + baseOffset_X
        locAnchor(2).Y = schwerpunkt.Y

        locAnchor(3).X = schwerpunkt.X + (2.0F * baseOffset_X)
        locAnchor(3).Y = schwerpunkt.Y

        Return locAnchor

    End Function

    ''' <summary>
    ''' Same row as the automatic four-anchor layout, but the inner pair (indices 1 and 2) uses
    ''' offsetX_Near and the outer pair (0 and 3) uses offsetX_Far. The far offset is not checked
    ''' against the near one.
    ''' </summary>
    Private Function SetAnchorPositions_4Anchors_User(ByVal schwerpunkt As cPoint3D, ByVal offsetX_Near As Single, ByVal offsetX_Far As Single) As System.Drawing.PointF()

        Dim locAnchor As System.Drawing.PointF() = {New System.Drawing.PointF(0.0F, 0.0F), New System.Drawing.PointF(0.0F, 0.0F), New System.Drawing.PointF(0.0F, 0.0F), New System.Drawing.PointF(0.0F, 0.0F)}
        locAnchor(0).X = schwerpunkt.X - offsetX_Far
        locAnchor(0).Y = schwerpunkt.Y

        locAnchor(1).X = schwerpunkt.X - offsetX_Near
        locAnchor(1).Y = schwerpunkt.Y

        locAnchor(2).X = schwerpunkt.X + offsetX_Near
        locAnchor(2).Y = schwerpunkt.Y

        locAnchor(3).X = schwerpunkt.X + offsetX_Far
        locAnchor(3).Y = schwerpunkt.Y

        Return locAnchor

    End Function

    ''' <summary>
    ''' Returns two points symmetric about the centre's X at the given offset, both at the centre's
    ''' Y.
    ''' </summary>
    Private Function SetAnchorPositions_2Anchors_Auto(ByVal schwerpunkt As cPoint3D, ByVal baseOffset_X As Single) As System.Drawing.PointF()
        Dim locAnchor As System.Drawing.PointF() = {New System.Drawing.PointF(0.0F, 0.0F), New System.Drawing.PointF(0.0F, 0.0F)}
        locAnchor(0).X = schwerpunkt.X - baseOffset_X
        locAnchor(0).Y = schwerpunkt.Y

        locAnchor(1).X = schwerpunkt.X + baseOffset_X
        locAnchor(1).Y = schwerpunkt.Y

        Return locAnchor
    End Function

#End Region

    '###############################################################################################################################
    '   Calculate Anchor Positions
    '###############################################################################################################################


#Region "Calculate Anchor Positions"

    ''' <summary>
    ''' Main calculation for one wall. In order, it computes volume and weight, the centre of
    ''' gravity, the total loads per load-case group and the rope inclination factor. The
    ''' anchor-load step comes last because it works from those stored results. Gewicht already
    ''' includes point loads when the adhesion and impact values are derived from it.
    ''' </summary>
    Friend Sub Calculate(ByRef locPosition As cDataElement)
        Dim locResults As cResults = locPosition.Results

        '##################################################
        'Calculate Weight and related issues
        Dim Faktor_mmInM As Single = 100.0                              'INPUT in cm      - Result in m  --> TPA3 in mm

        Dim locInput As cInputData = locPosition.InputData          'Local Variable for Input Data

        'Values in m !!! 
        Dim locLength As Single = 0.0F
        Dim locWidth As Single = 0.0F
        Dim locHeight As Single = 0.0F


        ' Volume and weight are computed in metres and cubic metres. Results.Gewicht is therefore
        ' volume times SpezGewicht, without further scaling.
        locLength = locInput.Geom_WandStd.Wand.BauteilLaenge / Faktor_mmInM
        locWidth = locInput.Geom_WandStd.Wand.BauteilBreite / Faktor_mmInM
        locHeight = locInput.Geom_WandStd.Wand.BauteilDicke / Faktor_mmInM

        'Wenn keine Aussparungen
        If locInput.Geom_WandStd.Wand.Aussparungen.Count = 0 Then
            '--> Volumen & Gewicht
            locResults.Volumen = (locLength * locWidth * locHeight)
            ' Both branches start from the full block volume. The Else branch then subtracts each
            ' opening through the full wall thickness.
            locResults.Gewicht = locResults.Volumen * locInput.SpezGewicht

            'Ansonsten Volumen berechnen...
        Else
            '--> Volumen & Gewicht
            locResults.Volumen = (locLength * locWidth * locHeight)
            locResults.Gewicht = locResults.Volumen * locInput.SpezGewicht

            'Von Volumen & Gewicht Aussparungen abziehen...
            Dim locOpening As cOpening

            ' Example: a 4 × 3 × 0.2 m wall with one 100 × 100 opening goes from 2.4 m³ to 2.2 m³.
            ' At SpezGewicht 25, the weight goes from 60 to 55.
            For i As Integer = 0 To locInput.Geom_WandStd.Wand.Aussparungen.Count - 1
                locOpening = locInput.Geom_WandStd.Wand.Aussparungen.Item(i)

                'Teilvolumen mit Teilgewicht
                Dim delta_TeilVolumen As Single = locOpening.Laenge / Faktor_mmInM * locOpening.Breite / Faktor_mmInM * locHeight
                'von Gesamtgewicht abziehen
                locResults.Volumen -= delta_TeilVolumen
                Dim delta_Teilgewicht As Single = delta_TeilVolumen * locInput.SpezGewicht
                locResults.Gewicht -= delta_Teilgewicht

            Next
        End If

        'Punktlasten addieren            
        For Each locLast As cPointLoad In locInput.Geom_WandStd.Wand.Punktlasten
            ' Point loads are added to the weight after the openings are subtracted, as a force in
            ' the same unit as Gewicht. They do not change Volumen.
            locResults.Gewicht += locLast.Belastung
        Next
        'END Calculate Weight and related issues
        '##################################################


        locResults.Schwerpunkt = CalculateCenterOfHeaviness(locPosition)

        ' Re-validates every anchor after the centre is known and before any loads are derived
        ' from their positions.
        For Each locAnker As cAnchor In locPosition.InputData.AnkerLage
            locAnker.IsValid()
        Next

        '##################################################
        'Calculate WSP and related issues            
        Dim WertMaximal As Single = 0.0F
        Dim Wertabheben As Single = 0.0F
        Dim WertTransport As Single = 0.0F
        Dim WertBaustelle As Single = 0.0F

        ' The formwork area is the face area minus the openings. It is stored as Schalungsflaeche
        ' only when the works load-case group is active, together with the chosen formwork
        ' adhesion.
        If locInput.LastfallGruppe_Werk = True Then
            'Schalungsfläche berechnen              
            Dim SchalungsFlaeche As Single = (locLength * locWidth)

            'ggf. - Fläche von Aussparungen abziehen
            For Each locOpening As cOpening In locInput.Geom_WandStd.Wand.Aussparungen

                Dim deltaGroße As Single = locOpening.Laenge / Faktor_mmInM * locOpening.Breite / Faktor_mmInM
                SchalungsFlaeche -= deltaGroße

            Next


            'Schalungshaftung
            Dim Schalungshaftung_Flaechenlast As Single = 0.0F
            Dim Schalungshaftung_Last As Single = 0.0F

            ' Adhesion is either an area load times the formwork area or a multiple of the weight.
            ' Example: an area of 12 m² with Value_2kN gives 24, while Faktor_3 with Gewicht 55
            ' gives 165. An enum value not listed here leaves the adhesion at 0.
            Select Case locInput.Schalungshaftung

                Case Is = cInputData.enSchalungshaftung.Value_1kN
                    Schalungshaftung_Flaechenlast = 1.0F
                    Schalungshaftung_Last = (Schalungshaftung_Flaechenlast * SchalungsFlaeche)

                Case Is = cInputData.enSchalungshaftung.Value_2kN
                    Schalungshaftung_Flaechenlast = 2.0F
                    Schalungshaftung_Last = (Schalungshaftung_Flaechenlast * SchalungsFlaeche)

                Case Is = cInputData.enSchalungshaftung.Value_3kN
                    Schalungshaftung_Flaechenlast = 3.0F
                    Schalungshaftung_Last = (Schalungshaftung_Flaechenlast * SchalungsFlaeche)

                Case Is = cInputData.enSchalungshaftung.Faktor_2
                    ' The factor options multiply the weight, point loads included.
                    Schalungshaftung_Last = (2.0F * locResults.Gewicht)

                Case Is = cInputData.enSchalungshaftung.Faktor_3
                    Schalungshaftung_Last = (3.0F * locResults.Gewicht)

                Case Is = cInputData.enSchalungshaftung.Faktor_4
                    Schalungshaftung_Last = (4.0F * locResults.Gewicht)

                Case Is = cInputData.enSchalungshaftung.Keine
                    Schalungshaftung_Last = (0.0F)

            End Select

            locResults.Schalungsflaeche = SchalungsFlaeche
            locResults.Schalungshaftung = Schalungshaftung_Last

            ' For Aufstellanker, lifting off the form counts only half of weight plus adhesion.
            ' Example: (60 + 24) / 2 = 42, compared with 84 for other uses.
            If locInput.AnkerVerwendung = cInputData.enAnkerVerwendung.Aufstellanker Then
                Wertabheben = ((locResults.Gewicht + locResults.Schalungshaftung) / 2.0F)
            Else
                Wertabheben = (locResults.Gewicht + locResults.Schalungshaftung)
            End If

            'neu 20150422
            WertTransport = locResults.Gewicht * locInput.Stossfaktor_Werk

        End If

        ' The site value is the weight times the site impact factor. A group that is switched off
        ' leaves its value at 0, so it cannot win the maximum below.
        If locInput.LastfallGruppe_Baustelle = True Then
            WertBaustelle = locResults.Gewicht * locInput.Stossfaktor_Baustelle

        End If

        'size was calculated with the highest bearing force
        WertMaximal = Math.Max(Wertabheben, WertTransport)
        ' Gesamtlast is the largest of lifting, works transport and site.
        WertMaximal = Math.Max(WertMaximal, WertBaustelle)

        'neu 20150422
        If locInput.GehaengeTyp = cInputData.enGehaengeTyp.SeilKette Then
            ' A rope or chain sling, or a Traverse with four anchors, is charged 1/cos of the rope
            ' angle. Example: 30° gives 1.1547. Every other sling type, and a Traverse with two
            ' anchors, uses 1.0.
            locResults.Seilneigungsfaktor = 1.0 / Math.Cos(locInput.Seilneigungswinkel * (Math.PI / 180.0))
        Else
            If locInput.GehaengeTyp = cInputData.enGehaengeTyp.Traverse Then
                If locInput.AnkerAnzahl = 4 Then
                    locResults.Seilneigungsfaktor = 1.0 / Math.Cos(locInput.Seilneigungswinkel * (Math.PI / 180.0))
                Else
                    locResults.Seilneigungsfaktor = 1.0
                End If
            Else
                locResults.Seilneigungsfaktor = 1.0
            End If
        End If

        'Gesamtlast an Busi übergeben...
        locResults.Gesamtlast_WerkAbheben = Wertabheben                     'local value for applied force                   'TPA3 - Result
        ' Each group's total is kept separately so the anchor-load step can choose per load-case
        ' group.
        locResults.Gesamtlast_WerkTransport = WertTransport
        locResults.Gesamtlast_Baustelle = WertBaustelle
        ' CalculateAnkerLasten is called only after Results holds the totals, the centre and
        ' Seilneigungsfaktor set above.
        locResults.Gesamtlast = WertMaximal                                 'size was calculated with the highest bearing force       'TPA3 - Result

        'Calculate WSP and related issues
        '##################################################


        CalculateAnkerLasten(locPosition)

        locResults = Nothing
    End Sub

    ''' <summary>
    ''' Splits one group's load over the anchors. lastfallGruppe 0 uses the larger works value, 1
    ''' uses the site value, and any other value uses Gesamtlast. The result goes into
    ''' Results.AnkerLasten and is then copied into the list for that group. Symmetric layouts share
    ''' the load evenly. Asymmetric ones use the lever rule, with rope-angle corrections for rope or
    ''' chain slings.
    ''' </summary>
    Protected Overrides Sub CalculateAnkerLasten_LastfallBedingt(ByRef locPosition As cDataElement, ByVal lastfallGruppe As Integer)
        Dim locResults As cResults = locPosition.Results
        Dim locInput As cInputData = locPosition.InputData

        ' Example: WerkAbheben 42 and WerkTransport 66 give 66 for group 0, regardless of the site
        ' value.
        Dim locTeilLast As Single = locResults.Gesamtlast
        If lastfallGruppe = 0 Then
            locTeilLast = Math.Max(locResults.Gesamtlast_WerkAbheben, locResults.Gesamtlast_WerkTransport)
        Else
            If lastfallGruppe = 1 Then
                locTeilLast = locResults.Gesamtlast_Baustelle
            End If
        End If


        '#################################################################################################################
        ' Calculate Anchor Lasten
        '#################################################################################################################

        Dim needCalculation As Boolean = False

        Select Case locInput.AnkerAnzahl

            ' The symmetric case is the automatic mode, or manual mode with full symmetry. Both
            ' anchors carry half the load times Seilneigungsfaktor. Example: 60 at 30° gives 34.64
            ' each.
            Case 2
                If locInput.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.automatisch Or (locInput.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.manuell AndAlso locInput.AnkerSymetrie = cInputData.enAnkerSymetrie.Voll) Then
                    'Symmetrische Ankerlage
                    needCalculation = True

                    'Berechnung Werte: Normalwert
                    Dim teilLast As Single = 0.0F
                    locResults.AnzahlTragAnker = 2
                    '20130227...alle Anker gleichmäßig belasten.
                    teilLast = locTeilLast / locResults.AnzahlTragAnker * locResults.Seilneigungsfaktor

                    'Bei dieser vereinfachten Berechnung für symmetrische Last/Ankerverteilung sind die Anker gleichmäßig belastet.
                    locResults.AnkerLasten.Clear()
                    For i As Integer = 0 To locInput.AnkerAnzahl - 1
                        locResults.AnkerLasten.Add(teilLast)
                    Next
                Else               'Unsymmetrische Ankerlage

                    ' Asymmetric pair: the anchor nearer the centre carries more.
                    needCalculation = True

                    locResults.AnzahlTragAnker = 2

                    'Array für Abstand Anker zu Spgk (tmpAnker Reihung: SPGK zu Anker als positives Ergebnis)
                    Dim tmpAnker(1) As Single
                    ' Both distances are positive when anchor 0 lies left of the centre and anchor
                    ' 1 lies right of it. If their sum is zero, the division below yields Infinity
                    ' or NaN.
                    tmpAnker(0) = locResults.Schwerpunkt.X - locInput.AnkerLage(0).dX
                    tmpAnker(1) = locInput.AnkerLage(1).dX - locResults.Schwerpunkt.X

                    Dim tmpEckLagenDelta As Single = tmpAnker(0) + tmpAnker(1)

                    ' The value returned by Calculate_HakenHoehe is used as the vertical leg when
                    ' the angle is computed for the anchor nearer the centre.
                    Dim tmpSeilNeigungsWinkel_Alt As Single = Me.Calculate_HakenHoehe(locPosition)

                    'SeilKorrekturFaktor für Seil weiter vom Schwerpunkt berechnen (nur wenn Seil&Kette)
                    Dim tmpSeilNeigungsWinkel(1) As Single          ' AnkerNeigungsWinkel
                    Dim tmpSeilKorrekturFaktor(1) As Single          'SeitenNeigungsWinkel
                    If locInput.GehaengeTyp = cInputData.enGehaengeTyp.SeilKette Then
                        ' The anchor farther from the centre keeps the input rope angle and
                        ' Seilneigungsfaktor. The nearer one gets atan(distance / hook value) and
                        ' its own 1/cos factor. On equal distances, the Else branch gives anchor 1
                        ' the input angle.
                        If tmpAnker(0) > tmpAnker(1) Then         'wenn auf der Seite von Anker1 der größere Seilwinkel 
                            tmpSeilNeigungsWinkel(0) = locInput.Seilneigungswinkel
                            tmpSeilNeigungsWinkel(1) = CType((Math.Atan(tmpAnker(1) / tmpSeilNeigungsWinkel_Alt) * (180.0 / Math.PI)), Single)
                            tmpSeilKorrekturFaktor(0) = locResults.Seilneigungsfaktor
                            tmpSeilKorrekturFaktor(1) = CType((1.0 / Math.Cos(tmpSeilNeigungsWinkel(1) * (Math.PI / 180.0))), Single)

                        Else                          'wenn auf der Seite von Anker2 der größere Seilwinkel
                            tmpSeilNeigungsWinkel(0) = CType((Math.Atan(tmpAnker(0) / tmpSeilNeigungsWinkel_Alt) * (180.0 / Math.PI)), Single)
                            tmpSeilNeigungsWinkel(1) = locInput.Seilneigungswinkel
                            tmpSeilKorrekturFaktor(0) = CType((1.0 / Math.Cos(tmpSeilNeigungsWinkel(0) * (Math.PI / 180.0))), Single)
                            tmpSeilKorrekturFaktor(1) = locResults.Seilneigungsfaktor
                        End If

                    Else
                        'Bei nicht Seil&Kette (ergo FIX...)
                        tmpSeilKorrekturFaktor(0) = 1.0F
                        tmpSeilKorrekturFaktor(1) = 1.0F
                    End If

                    'in tmpArrayAusLast: gleich mit Verhältnisrechnung AnkerLast*AbstandAnker / Eckenabstandsumme (tmpEckLagenDelta )
                    Dim tmpArrayAusLast(1) As Single
                    ' Lever rule: each anchor takes the load times the other anchor's distance
                    ' over the sum of both. Example: the centre at 200, anchors at 100 and 350,
                    ' and a load of 60 give distances 100 and 150. Anchor 0 then takes 60·150/250
                    ' = 36 and anchor 1 takes 24, before the rope factors.
                    tmpArrayAusLast(0) = (locTeilLast * tmpAnker(1) / tmpEckLagenDelta) * tmpSeilKorrekturFaktor(0)       'AndererAbstand*AnkerLast (=LastAufAnker2!) / Eckenabstandsumme (nur für jeweilige Anker!)
                    tmpArrayAusLast(1) = (locTeilLast * tmpAnker(0) / tmpEckLagenDelta) * tmpSeilKorrekturFaktor(1)

                    'Einsetzen am Schluss
                    locResults.AnkerLasten.Clear()
                    locResults.AnkerLasten.Add(tmpArrayAusLast(0))
                    locResults.AnkerLasten.Add(tmpArrayAusLast(1))
                End If

            ' With four anchors, only a rope or chain sling without a compensating rocker stops
            ' the four-anchor split. In that case two anchors are taken to carry, and the
            ' individual-force method is used instead.
            Case 4
                'Bei Seil/Kette ohne Ausgleichswippe wird über die Einzelkräfte gerechnet
                If locInput.GehaengeTyp = cInputData.enGehaengeTyp.SeilKette Then
                    If locInput.AusgleichsWippe = cInputData.enYesNo.No Then
                        needCalculation = False
                    Else
                        needCalculation = True
                    End If

                Else            'Traverse                        
                    needCalculation = True
                End If

                ' The symmetric test is the same as for two anchors: automatic mode, or manual
                ' mode with full symmetry.
                If locInput.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.automatisch Or (locInput.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.manuell AndAlso locInput.AnkerSymetrie = cInputData.enAnkerSymetrie.Voll) Then
                    'Symmetrische Ankerlage
                    Dim LastProAnker As Single = 0.0F

                    If needCalculation = True Then
                        locResults.AnzahlTragAnker = 4     'Änderung 20150420

                        If locInput.GehaengeTyp = cInputData.enGehaengeTyp.Traverse Then     '(gleichmäßige Verteilung bei Traverse also hier auch).
                            ' On a Traverse, each anchor gets a quarter of the load times
                            ' Seilneigungsfaktor.
                            LastProAnker = locTeilLast / locResults.AnzahlTragAnker
                            locResults.AnkerLasten.Clear()
                            '...So sind alle Anker gleichmäßig belastet.
                            For i As Integer = 0 To locInput.AnkerAnzahl - 1
                                locResults.AnkerLasten.Add(LastProAnker * locResults.Seilneigungsfaktor)
                            Next

                        Else        'Bei gleichmäßiger Verteilung, wenn Seil/Kette... müssen alle 4 Anker tragen.
                            ' For a rope with a rocker, the hook distance is derived from the
                            ' outer anchor's distance and the rope angle. The inner anchors' angle
                            ' then follows from their smaller distance. Example: 30°, centre at
                            ' 200, anchors at 66.7 and 133.3 give a hook distance of 230.9. The
                            ' inner angle is then 16.1°, which gives a factor of 1.041.
                            Dim deltaAnkerBreite As Single = locPosition.Results.Schwerpunkt.X - locInput.AnkerLage(0).dX
                            Dim teilSeilAbstand As Single = CType((deltaAnkerBreite / Math.Tan(locInput.Seilneigungswinkel * (Math.PI / 180.0))), Single)

                            Dim teilSeilNeigung As Single = CType((locPosition.Results.Schwerpunkt.X - locInput.AnkerLage(1).dX), Single)
                            teilSeilNeigung = CType(Math.Atan(teilSeilNeigung / teilSeilAbstand), Single)
                            teilSeilNeigung = CType((teilSeilNeigung * (180.0 / Math.PI)), Single)
                            Dim korrekturFaktor As Single = CType((1.0 / Math.Cos(teilSeilNeigung * (Math.PI / 180.0))), Single)

                            LastProAnker = locTeilLast / locResults.AnzahlTragAnker

                            locResults.AnkerLasten.Clear()

                            For i As Integer = 0 To locInput.AnkerAnzahl - 1
                                ' Outer anchors 0 and 3 use Seilneigungsfaktor, inner ones use the
                                ' smaller correction. Example: 60 / 4 = 15 gives 17.32 outside and
                                ' 15.62 inside.
                                If i = 0 Or i = 3 Then
                                    locResults.AnkerLasten.Add(LastProAnker * locResults.Seilneigungsfaktor)
                                Else
                                    locResults.AnkerLasten.Add(LastProAnker * korrekturFaktor)
                                End If
                            Next
                        End If

                    Else
                        'Nur 2 Anker tragen, Rechnung über die Einzelkräfte
                        locResults.AnzahlTragAnker = 2
                        ' Only the distance-based loads matter here. The returned maximum is not
                        ' used, and this method works from the largest of all group totals rather
                        ' than from locTeilLast.
                        CalculateAnchorPower_4Anchors_User(locPosition)
                    End If

                Else

                    'Separat zu rechnen, sobald Anker nicht symmetrisch verteilt.
                    'Erneute Rechnung mit Zuhilfenahme der Gleichgewichtsbedingungen...
                    Dim tmpAnkerLast As Single = 0.0F

                    ' For an asymmetric four-anchor layout, each side's two anchors are replaced
                    ' by their mean distance from the centre. The lever rule is then applied to
                    ' the two sides.
                    If needCalculation = True Then
                        locResults.AnzahlTragAnker = 4        'Änderung 20150420 
                        Dim hilfsLast As Single = 0.0F
                        Dim rgt_hilfsLast As Single = 0.0F

                        'Temporäres Array für Abstände Anker zu Schwerpunkt SpGk: tmpAnker-Reihung: SPGK zu Anker als positives Ergebnis
                        Dim tmpAnker(3) As Single
                        ' Anchors 0 and 1 are expected left of the centre and 2 and 3 right of it,
                        ' so that all four distances come out positive.
                        tmpAnker(0) = locResults.Schwerpunkt.X - locInput.AnkerLage(0).dX
                        tmpAnker(1) = locResults.Schwerpunkt.X - locInput.AnkerLage(1).dX

                        'Mit je Ankers zwei helfen: dadurch wird der mittlere Abstand der Abstände des Schwerpunktes zu den 4 Ankern betrachtet...
                        tmpAnker(2) = locInput.AnkerLage(2).dX - locResults.Schwerpunkt.X
                        tmpAnker(3) = locInput.AnkerLage(3).dX - locResults.Schwerpunkt.X

                        'Die Seitenabstände S1 und S2 werden festgelegt auf S1=(A0+A1)/2 und auch S2=(A2+A3)/2
                        Dim tmpSeite1 As Single = (tmpAnker(0) + tmpAnker(1)) / 2.0F
                        ' Example: anchors at 50, 150, 250 and 330 with the centre at 200 give
                        ' distances 150, 50, 50 and 130. The side distances are then S1 = 100 and
                        ' S2 = 90.
                        Dim tmpSeite2 As Single = (tmpAnker(2) + tmpAnker(3)) / 2.0F
                        Dim tmpEckLagenDifference As Single = tmpSeite1 + tmpSeite2
                        ' With a load of 60, the left side takes 60·90/190 = 28.42 and the right
                        ' side 31.58. Each side's share is then halved between its two anchors.
                        hilfsLast = locTeilLast * tmpSeite2 / tmpEckLagenDifference                   'Da wir hier den Seitenabstand ansetzen, brauchen wir kein Seilkorrekturfaktor (oberen Teil von Tangens-Seite1)
                        rgt_hilfsLast = locTeilLast * tmpSeite1 / tmpEckLagenDifference

                        If locInput.GehaengeTyp = cInputData.enGehaengeTyp.Traverse Then
                            'Aufteilung der zwei Seitenlasten auf die vier Anker
                            locResults.AnkerLasten.Clear()
                            For i As Integer = 0 To locInput.AnkerAnzahl - 1
                                If i = 0 Or i = 1 Then
                                    ' On a Traverse, every anchor's half-side load is also
                                    ' multiplied by Seilneigungsfaktor.
                                    tmpAnkerLast = hilfsLast / (2.0F) * locResults.Seilneigungsfaktor
                                    locResults.AnkerLasten.Add(tmpAnkerLast)
                                Else
                                    tmpAnkerLast = rgt_hilfsLast / (2.0F) * locResults.Seilneigungsfaktor
                                    locResults.AnkerLasten.Add(tmpAnkerLast)
                                End If
                            Next

                        Else

                            'Aufteilung der zwei Seitenlasten auf die vier Anker mit Seilkorrekturfaktoren
                            Dim tmpSeilAbstand As Single = 0.0F                'tmpSeilAbstand (Ankeraufstand zu Spgk) muss sich automatisch anpassen
                            'Anker mit dem größten Abstand zum Schwerpunkt
                            Dim tmpFlagArray(3) As Boolean

                            ' Only the outer anchors 0 and 3 are compared, and a tie picks anchor
                            ' 0. The farther one keeps the input angle, and its distance fixes the
                            ' hook distance that the other three anchors' angles are measured
                            ' against.
                            If tmpAnker(0) >= tmpAnker(3) Then
                                tmpFlagArray(0) = True
                                tmpSeilAbstand = CType(tmpAnker(0) / Math.Tan((locInput.Seilneigungswinkel) * (Math.PI / 180.0)), Single)
                            Else
                                tmpFlagArray(3) = True
                                tmpSeilAbstand = CType(tmpAnker(3) / Math.Tan((locInput.Seilneigungswinkel) * (Math.PI / 180.0)), Single)
                            End If

                            Dim tmpSeilKorrekturFaktor As Single = 0.0F
                            locResults.AnkerLasten.Clear()
                            For i As Integer = 0 To locInput.AnkerAnzahl - 1

                                If tmpFlagArray(i) = True Then
                                    tmpSeilKorrekturFaktor = CType((1.0 / Math.Cos(locInput.Seilneigungswinkel * (Math.PI / 180.0))), Single)       'neu ab V142 hier so ansetzen...
                                Else
                                    ' Non-flagged anchors get atan(distance / hook distance). A
                                    ' nearer anchor therefore gets a smaller angle and a
                                    ' correction closer to 1.
                                    Dim tmpSeilNeigungsWinkel As Single = CType(Math.Atan(tmpAnker(i) / tmpSeilAbstand), Single)
                                    tmpSeilNeigungsWinkel = CType((tmpSeilNeigungsWinkel * (180.0 / Math.PI)), Single)
                                    tmpSeilKorrekturFaktor = CType((1.0 / Math.Cos(tmpSeilNeigungsWinkel * (Math.PI / 180.0))), Single)
                                End If

                                If i = 0 Or i = 1 Then
                                    locResults.AnkerLasten.Add(hilfsLast / 2.0F * tmpSeilKorrekturFaktor)
                                Else
                                    locResults.AnkerLasten.Add(rgt_hilfsLast / 2.0F * tmpSeilKorrekturFaktor)
                                End If

                            Next      'Von 0 bis AnkerAnzahl
                        End If
                    Else
                        'Nur 2 Anker tragen, Rechnung über die Einzelkräfte
                        locResults.AnzahlTragAnker = 2
                        CalculateAnchorPower_4Anchors_User(locPosition)
                    End If
                End If
        End Select


        ' The list just built is copied into the works or site list. Any other group value leaves
        ' both lists unchanged. If AnkerAnzahl is neither 2 nor 4, AnkerLasten keeps whatever it
        ' held before and is copied as it is.
        If lastfallGruppe = 0 Then
            locResults.AnkerLasten_Werk.Clear()
            For Each lst As Single In locResults.AnkerLasten
                locResults.AnkerLasten_Werk.Add(lst)
            Next
        Else
            If lastfallGruppe = 1 Then
                locResults.AnkerLasten_Baustelle.Clear()
                For Each lst As Single In locResults.AnkerLasten
                    locResults.AnkerLasten_Baustelle.Add(lst)
                Next
            End If
        End If

        locResults = Nothing

    End Sub

    ''' <summary>
    ''' Individual-force method for four anchors when only two are taken to carry. It returns 0
    ''' unless there are four anchors. Each left/right pair is treated as the only two carrying
    ''' anchors, and each anchor keeps the highest load it gets in any pair. The loads go into
    ''' AnkerLasten, and the largest one is returned.
    ''' </summary>
    Protected Shadows Function CalculateAnchorPower_4Anchors_User(ByVal locPosition As cDataElement) As Single
        If Not locPosition.InputData.AnkerAnzahl = 4 Then Return 0.0F

        Dim locInput As cInputData = locPosition.InputData
        Dim locResults As cResults = locPosition.Results

        ' The largest of the lifting, works transport and site totals is used, so the result does
        ' not depend on the load-case group being processed.
        Dim locTeilLast As Single = Math.Max(locResults.Gesamtlast_WerkAbheben, locResults.Gesamtlast_WerkTransport)
        locTeilLast = Math.Max(locTeilLast, locResults.Gesamtlast_Baustelle)

        Dim tmpAnkerLast(3) As Single           'Temporäres Array mit Einzelkräften                
        Dim tmpAnkerLastTeilkraft(3) As Single          'Array für Kraftanteile für Einzelergebnis
        Dim locAnkerAbstand(3) As Single            'Abstände vom Schwerpunkt zu je einem Anker

        ' The signs follow the same convention as the asymmetric branch above: anchors 0 and 1 are
        ' measured to the left of the centre, and 2 and 3 to the right.
        locAnkerAbstand(0) = locResults.Schwerpunkt.X - locInput.AnkerLage(0).dX
        locAnkerAbstand(1) = locResults.Schwerpunkt.X - locInput.AnkerLage(1).dX
        locAnkerAbstand(2) = locInput.AnkerLage(2).dX - locResults.Schwerpunkt.X
        locAnkerAbstand(3) = locInput.AnkerLage(3).dX - locResults.Schwerpunkt.X

        'Summen der Abstände je Ankerpaar (Kreuzmessung in der Draufsicht Anker/Schwerpunkt)
        Dim locAnkerAbstand_Distance_Sum_TL_BR As Single = locAnkerAbstand(0) + locAnkerAbstand(2)       'ZwischenArrayLaengeSumV_TL_BR
        'ZwischenArrayLaengeSumV_BL_TR
        Dim locAnkerAbstand_Distance_Sum_BL_TR As Single = locAnkerAbstand(0) + locAnkerAbstand(3)
        Dim tmpZwischenArrayLaengeSumV_BL_TL As Single = locAnkerAbstand(1) + locAnkerAbstand(2)       'ZwischenArrayLaengeSumV_BL_TR
        Dim tmpZwischenArrayLaengeSumV_BR_TL As Single = locAnkerAbstand(1) + locAnkerAbstand(3)

        'Kraft auf Anker 0 und 2
        'ZwischenArrayEinzelLastBerechnung
        tmpAnkerLastTeilkraft(0) = locTeilLast * locAnkerAbstand(2) / locAnkerAbstand_Distance_Sum_TL_BR
        tmpAnkerLastTeilkraft(2) = locTeilLast * locAnkerAbstand(0) / locAnkerAbstand_Distance_Sum_TL_BR

        ' The accumulators start at 0, so Math.Max keeps the worst pair. Example: distances 150,
        ' 50, 50 and 130 with a load of 60 give pair 0-2 → 15/45, pair 0-3 → 27.86/32.14, pair 1-2
        ' → 30/30 and pair 1-3 → 43.33/16.67. The final loads are 27.86, 43.33, 45 and 32.14.
        tmpAnkerLast(0) = Math.Max(tmpAnkerLast(0), tmpAnkerLastTeilkraft(0))
        tmpAnkerLast(2) = Math.Max(tmpAnkerLast(2), tmpAnkerLastTeilkraft(2))

        'Kraft Anker 0und3
        tmpAnkerLastTeilkraft(0) = locTeilLast * locAnkerAbstand(3) / locAnkerAbstand_Distance_Sum_BL_TR
        tmpAnkerLastTeilkraft(3) = locTeilLast * locAnkerAbstand(0) / locAnkerAbstand_Distance_Sum_BL_TR
        tmpAnkerLast(0) = Math.Max(tmpAnkerLast(0), tmpAnkerLastTeilkraft(0))
        tmpAnkerLast(3) = Math.Max(tmpAnkerLast(3), tmpAnkerLastTeilkraft(3))
        'Kraft Anker 1und2
        'ZwischenArrayEinzelLastBerechnung
        tmpAnkerLastTeilkraft(1) = locTeilLast * locAnkerAbstand(2) / tmpZwischenArrayLaengeSumV_BL_TL
        tmpAnkerLastTeilkraft(2) = locTeilLast * locAnkerAbstand(1) / tmpZwischenArrayLaengeSumV_BL_TL
        tmpAnkerLast(1) = Math.Max(tmpAnkerLast(1), tmpAnkerLastTeilkraft(1))
        tmpAnkerLast(2) = Math.Max(tmpAnkerLast(2), tmpAnkerLastTeilkraft(2))
        'Kraft Anker 1und3
        'ZwischenArrayEinzelLastBerechnung
        tmpAnkerLastTeilkraft(1) = locTeilLast * locAnkerAbstand(3) / tmpZwischenArrayLaengeSumV_BR_TL
        tmpAnkerLastTeilkraft(3) = locTeilLast * locAnkerAbstand(1) / tmpZwischenArrayLaengeSumV_BR_TL
        tmpAnkerLast(1) = Math.Max(tmpAnkerLast(1), tmpAnkerLastTeilkraft(1))
        tmpAnkerLast(3) = Math.Max(tmpAnkerLast(3), tmpAnkerLastTeilkraft(3))

        Dim tmpSeilAbstand As Single = 0.0F                 'tmpSeilAbstand (Ankeraufstand zu Spgk) muss sich automatisch anpassen

        'Das Array markiert den Anker, der am weitesten vom Schwerpunkt weg liegt (bzgl Winkelrechnung bei Seil/Kette)
        Dim tmpFlagArray(3) As Boolean

        ' As in the asymmetric branch, the farther of the outer anchors 0 and 3 (anchor 0 on a
        ' tie) sets the hook distance from the input rope angle.
        If locAnkerAbstand(0) >= locAnkerAbstand(3) Then
            tmpFlagArray(0) = True
            tmpSeilAbstand = CType((locAnkerAbstand(0) / Math.Tan((locInput.Seilneigungswinkel) * (Math.PI / 180.0))), Single)
        Else
            tmpFlagArray(3) = True
            tmpSeilAbstand = CType((locAnkerAbstand(3) / Math.Tan((locInput.Seilneigungswinkel) * (Math.PI / 180.0))), Single)
        End If


        ' The rope corrections apply only to rope or chain slings. On other sling types the
        ' lever-rule maxima are stored unchanged.
        If locPosition.InputData.GehaengeTyp = cInputData.enGehaengeTyp.SeilKette Then
            'Seilkorrekturwinkel
            For i As Integer = 0 To tmpAnkerLast.GetLength(0) - 1
                If tmpFlagArray(i) = True Then
                    Dim tmpKorrekturFaktorSeilWinkel As Single = CType((1.0 / Math.Cos(locInput.Seilneigungswinkel * (Math.PI / 180.0))), Single)       'neu ab V142 hier so ansetzen...
                    tmpAnkerLast(i) *= tmpKorrekturFaktorSeilWinkel
                Else
                    'Kraftkorrektur Seilschrägstellung
                    Dim tmpSeilNeigungsWinkel_Anker As Single = CType(Math.Atan(locAnkerAbstand(i) / tmpSeilAbstand), Single)
                    tmpSeilNeigungsWinkel_Anker = CType((tmpSeilNeigungsWinkel_Anker * (180.0 / Math.PI)), Single)
                    Dim tmpKorrekturFaktorSeilNeigung As Single = CType((1.0 / Math.Cos(tmpSeilNeigungsWinkel_Anker * (Math.PI / 180.0))), Single)
                    tmpAnkerLast(i) *= tmpKorrekturFaktorSeilNeigung
                End If
            Next
        End If

        ' AnkerLasten is replaced with exactly four values, in anchor order.
        locResults.AnkerLasten.Clear()
        For i As Integer = 0 To tmpAnkerLast.GetLength(0) - 1
            locResults.AnkerLasten.Add(tmpAnkerLast(i))
        Next

        ' The largest corrected anchor load.
        Dim locAnkerLasten As Single = Math.Max(Math.Max(tmpAnkerLast(0), tmpAnkerLast(1)), Math.Max(tmpAnkerLast(2), tmpAnkerLast(3)))

        Return locAnkerLasten

    End Function

#End Region

    '###############################################################################################################################
    '   User-Depending Changes
    '###############################################################################################################################

#Region "User Depending Changes"

    ''' <summary>
    ''' Keeps a manually edited layout symmetric. It does nothing unless the element is
    ''' Wand_Standard and its symmetry is Voll. The anchor nearer the centre sets the distance, and
    ''' its partner is mirrored about the centre. The Y of every anchor is reset to half the
    ''' thickness.
    ''' </summary>
    Friend Sub UpdateAnchorPositions_UserMode(ByVal localPosition As cDataElement)


        Dim locInput As cInputData = localPosition.InputData
        If Not locInput.ElementTyp = cInputData.enElementTyp.Wand_Standard Then Return

        Dim schwerpunkt As cPoint3D = CalculateCenterOfHeaviness(localPosition)
        Dim Anchor As System.Drawing.PointF() = Nothing

        If locInput.AnkerAnzahl = 2 Then
            Select Case locInput.AnkerSymetrie
                Case Is = cInputData.enAnkerSymetrie.Voll
                    ' Example: centre at 200 with anchors at 80 and 290 gives distances 120 and
                    ' 90. Both anchors are then placed 90 from the centre, at 110 and 290.
                    Dim distanceOffset_X As Single = Math.Min(Math.Abs(schwerpunkt.X - locInput.AnkerLage(0).dX), Math.Abs(schwerpunkt.X - locInput.AnkerLage(1).dX))
                    Anchor = SetAnchorPositions_2Anchors_Auto(schwerpunkt, distanceOffset_X)
                    ' The loop runs over AnkerLage.Count, but Anchor holds only two points.
                    ' AnkerLage must therefore hold exactly two entries here, and exactly four in
                    ' the branch below.
                    For i As Integer = 0 To locInput.AnkerLage.Count - 1
                        locInput.AnkerLage(i)._dX = Anchor(i).X
                        locInput.AnkerLage(i)._dY = Anchor(i).Y
                        locInput.AnkerLage.Item(i).IsValid()
                    Next
                Case Else
                    'do nothing                        
                    Exit Select

            End Select


        ElseIf locInput.AnkerAnzahl = 4 Then

            Select Case locInput.AnkerSymetrie
                Case Is = cInputData.enAnkerSymetrie.Voll
                    ' The inner offset is the smaller of the distances of anchors 1 and 2, and the
                    ' outer offset the smaller of anchors 0 and 3. Example: centre at 200 with
                    ' anchors 40, 140, 270 and 350 gives offsets 60 and 150. The anchors become
                    ' 50, 140, 260 and 350.
                    Dim offSetX_Ankerleiste1 As Single = Math.Min(Math.Abs(schwerpunkt.X - locInput.AnkerLage(1).dX), Math.Abs(schwerpunkt.X - locInput.AnkerLage(2).dX))
                    Dim offSetX_Ankerleiste2 As Single = Math.Min(Math.Abs(schwerpunkt.X - locInput.AnkerLage(0).dX), Math.Abs(schwerpunkt.X - locInput.AnkerLage(3).dX))

                    Anchor = SetAnchorPositions_4Anchors_User(schwerpunkt, offSetX_Ankerleiste1, offSetX_Ankerleiste2)

                    For i As Integer = 0 To locInput.AnkerLage.Count - 1
                        locInput.AnkerLage(i)._dX = Anchor(i).X
                        locInput.AnkerLage(i)._dY = Anchor(i).Y
                        locInput.AnkerLage.Item(i).IsValid()
                    Next
                Case Else
                    'do nothing                        
                    Exit Select

            End Select

        End If

    End Sub

#End Region

    ''' <summary>
    ''' Computes volume, weight and an area-based centre straight into Results. Point loads and the
    ''' formwork adhesion are not included.
    ''' </summary>
    Private Sub Calculate_Wand_Standard_bcp(ByVal locPosition As cDataElement)
        Dim locResults As cResults = locPosition.Results

        'Calculate Weight and related issues
        Dim Faktor_mmInM As Single = 100.0F                             'INPUT in cm      - Result in m --> TPA3 in mm
        Dim locInput As cInputData = locPosition.InputData          'Local Variable for Input Data

        Dim locLength As Single = 0.0F
        Dim locWidth As Single = 0.0F
        Dim locHeight As Single = 0.0F

        ' The dimensions stay in input units here. Volume divides each one by the factor, while
        ' the centre remains in input units without any scaling back.
        locLength = locInput.Geom_WandStd.Wand.BauteilLaenge
        locWidth = locInput.Geom_WandStd.Wand.BauteilBreite
        locHeight = locInput.Geom_WandStd.Wand.BauteilDicke

        '--> Volumen & Gewicht
        locResults.Volumen = locLength / Faktor_mmInM * locWidth / Faktor_mmInM * locHeight / Faktor_mmInM
        ' Unlike CalculateCenterOfHeaviness, this writes into the cPoint3D already held by Results
        ' instead of replacing it.
        locResults.Gewicht = locResults.Volumen * locInput.SpezGewicht

        'Schwerpunkt bei Quader ist auf der Hälfte...
        locResults.Schwerpunkt.X = (locLength / 2.0F)
        locResults.Schwerpunkt.Y = (locHeight / 2.0F)
        locResults.Schwerpunkt.Z = (locWidth / 2.0F)

        'Wenn keine Aussparungen
        If locInput.Geom_WandStd.Wand.Aussparungen.Count = 0 Then
        Else
            ' The same area-moment method as in CalculateCenterOfHeaviness, worked in input units.
            Dim Ax As Single = 0.0
            Dim AxSx As Single
            Dim AxSz As Single

            Ax = (locLength * locWidth)
            AxSx = Ax * (locLength / 2.0F)
            AxSz = Ax * (locWidth / 2.0F)
            Dim locOpening As cOpening

            For i As Integer = 0 To locInput.Geom_WandStd.Wand.Aussparungen.Count - 1
                locOpening = locInput.Geom_WandStd.Wand.Aussparungen.Item(i)

                'Volumen und Gewicht der Aussparungen...
                Dim delta_Volumen As Single = locOpening.Laenge / Faktor_mmInM * locOpening.Breite / Faktor_mmInM * locHeight / Faktor_mmInM
                Dim delta_Gewicht As Single = delta_Volumen * locInput.SpezGewicht
                locResults.Volumen -= delta_Volumen
                locResults.Gewicht -= delta_Gewicht

                ' The opening's volume is subtracted with all three dimensions divided by the
                ' factor, while its area moments stay in input units.
                Dim delta_Ax As Single = locOpening.Laenge * locOpening.Breite
                Dim delta_AxSz As Single = delta_Ax * (locOpening.dY + (locOpening.Breite / 2.0F))
                Dim delta_AxSx As Single = delta_Ax * (locOpening.dX + (locOpening.Laenge / 2.0F))

                'Aussparung von Ax, AxSz und AxSx abziehen
                Ax -= delta_Ax
                AxSx -= delta_AxSx
                AxSz -= delta_AxSz
            Next

            'Berechnen
            locResults.Schwerpunkt.X = (AxSx / Ax)
            ' Y is set back to half the thickness. Z is taken from the area moments exactly as X
            ' is.
            locResults.Schwerpunkt.Y = (locHeight / 2.0F)
            locResults.Schwerpunkt.Z = (AxSz / Ax)
        End If

        locResults = Nothing
    End Sub

End Class
