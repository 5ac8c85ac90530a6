' Computes the volume, weight, centre of gravity, formwork area and anchor loads of a girder whose
' overall height runs linearly from a start height to the height at a kink axis, and from there to
' an end height. Every geometric input is divided by 100 on entry, so areas and volumes come out
' in square and cubic metres, and the centre of gravity is scaled back to centimetres before it is
' stored. Calculate is the entry point: it writes volume and weight into locPosition.Results, adds
' the point loads, stores the point from CalculateCenterOfHeaviness, handles anchor positions and
' formwork area, and only then calls CalculateBauteilLasten and CalculateAnkerLasten. The
' load-case anchor routines read the group totals, the centre of gravity and the rope inclination
' factors from that same Results object and write per-anchor loads back into it, kept separately
' for the works and site groups.
Imports System.Math

''' <summary>
''' Specialises the rectangular-beam calculation for the kinked girder by overriding Calculate,
''' CalculateCenterOfHeaviness and the load-case anchor distribution.
''' </summary>
Public Class cCalculation_BalkenBinder
    Inherits cCalculation_BalkenRechteck

#Region "Bauteil-Berechnungen"

    ''' <summary>
    ''' Writes volume, weight and centre of gravity straight into locPosition.Results, using the
    ''' same left/right decomposition as CalculateCenterOfHeaviness but without point loads.
    ''' </summary>
    Private Sub Calculate_Balken_Binder_bcp(ByVal locPosition As cDataElement)
        'Parameters
        'locPosition - Aktuelle Tragwerkposition

        Dim cFaktor_CmToM As Single = 100
        Dim InputData As cInputData = locPosition.InputData

        Dim Vol_Q2, Vol_Q1, Masse_Q2, Masse_Q1, MomStat_X_Gesamt, MomStat_Z_Gesamt As Single

        With InputData.Geom_BalkenBinder

            ' Each dimension is divided by 100; for example BauteilLaenge 1200 becomes 12.0, and
            ' every area and moment below is worked out in these metre values.
            Dim Laenge As Single = .BauteilLaenge / cFaktor_CmToM
            Dim KnickAchse As Single = .KnickAchse / cFaktor_CmToM
            ' Breite, the wider of the two flanges, is used only for the final Y coordinate, while
            ' the part centroids use bOG / 2.
            Dim Breite As Single = Max(.BreiteOben, .BreiteUnten) / cFaktor_CmToM
            Dim hOG As Single = .HoeheGurtOben / cFaktor_CmToM
            Dim hUG As Single = .HoeheGurtUnten / cFaktor_CmToM
            Dim hSO As Single = .HoeheSchraegeOben / cFaktor_CmToM
            Dim hSU As Single = .HoeheSchraegeUnten / cFaktor_CmToM
            Dim bOG As Single = .BreiteOben / cFaktor_CmToM
            Dim bUG As Single = .BreiteUnten / cFaktor_CmToM
            Dim bMitte As Single = .BreiteMitte / cFaktor_CmToM
            Dim hStart As Single = .BinderHoeheStart / cFaktor_CmToM
            Dim hMitte As Single = .BinderHoeheMitte / cFaktor_CmToM

            ' **************** Linker Teil (bis zur Knickachse) ****************
            Dim Hoehe_Steg As Single = hStart - hOG - hUG - hSO - hSU

            ' V1: Oberer Gurt:
            Dim Flaeche_GurtOben As Single = bOG * hOG

            ' V2: Unterer Gurt:
            Dim Flaeche_GurtUnten As Single = bUG * hUG

            Dim Flaeche_SchraegeOben, Flaeche_SchraegeUnten As Single
            ' The web height is what is left of hStart after both flanges and both haunches. With
            ' hStart 0.8, hOG 0.1, hUG 0.15, hSO 0.05 and hSU 0.05 it is 0.45, so the web area is
            ' 0.045 at bMitte 0.1.
            Dim Flaeche_Steg As Single = bMitte * Hoehe_Steg

            ' V3: Schräge Oben (Rechteck und zwei Dreiecke):
            Dim vol_schraege1 As Single = bMitte * hSO
            ' Each haunch triangle spans half the overhang of the flange beyond the web, over the
            ' haunch height. bOG 0.4, bMitte 0.1 and hSO 0.05 give 0.15 * 0.05 / 2 = 0.00375, so
            ' the upper haunch area is 0.005 + 2 * 0.00375 = 0.0125.
            Dim vol_schraege2 As Single = (bOG - bMitte) / 2 * hSO / 2
            Flaeche_SchraegeOben = vol_schraege1 + vol_schraege2 * 2

            ' Schräge unten (Rechteck und zwei Dreiecke):
            Dim vol_schraege5 As Single = bMitte * hSU
            ' The lower haunch is split the same way against the bottom flange width. If a flange
            ' is narrower than bMitte, the triangle area turns negative and reduces the haunch
            ' area.
            Dim vol_schraege6 As Single = (bUG - bMitte) / 2 * hSU / 2
            Flaeche_SchraegeUnten = vol_schraege5 + vol_schraege6 * 2

            ' V4: Prisma oben zusätzlich zu V1-V3:
            Dim vol_prisma_oben As Single = (hMitte - (hStart - Hoehe_Steg) - Hoehe_Steg) * KnickAchse / 2 * bMitte

            ' The wedge term above reduces to (hMitte - hStart) * KnickAchse / 2 * bMitte, the
            ' web-wide wedge between the start height and the kink height. vol_reBalken is the
            ' constant cross-section at hStart.
            Dim vol_reBalken As Single = Flaeche_GurtOben + Flaeche_GurtUnten + Flaeche_Steg + Flaeche_SchraegeOben + Flaeche_SchraegeUnten
            ' The left volume is that cross-section extruded over the kink distance, plus the
            ' wedge. A 0.1525 section with KnickAchse 5 and a wedge of 0.4 * 5 / 2 * 0.1 = 0.1
            ' gives 0.7625 + 0.1 = 0.8625.
            Vol_Q2 = vol_reBalken * KnickAchse + vol_prisma_oben
            ' Mass is volume times InputData.SpezGewicht. A girder that gets lower towards the
            ' kink has a negative wedge height, so the wedge is subtracted.
            Masse_Q2 = Vol_Q2 * InputData.SpezGewicht

            ' These five points are reused for the right part, which overwrites each coordinate.
            Dim Punkt1 As New cPoint3D      'Schwerpunkt V1: Oberer Gurt
            Dim Punkt2 As New cPoint3D      'Schwerpunkt V2: Unterer Gurt
            Dim Punkt3 As New cPoint3D      'Schwerpunkt V3: Schräge oben
            Dim Punkt4 As New cPoint3D      'Schwerpunkt Schräge unten
            Dim Punkt5 As New cPoint3D      'Schwerpunkt Steg und Prisma oben

            Punkt1.X = KnickAchse / 2       'Mitte des linken Teils in x-Richtung
            Punkt1.Y = bOG / 2              'Mitte in y-Richtung
            ' The top flange sits at the mean of the start and kink heights, less half its
            ' thickness, so its centroid follows the average top edge of the left part.
            Punkt1.Z = hStart + (hMitte - hStart) / 2 - hOG / 2       'Mitte im oberen Gurt (hOG)
            Punkt2.X = KnickAchse / 2
            Punkt2.Y = bOG / 2
            Punkt2.Z = hUG / 2              'Mitte im unteren Gurt

            ' Schwerpunktlage der Schrägen im Binder berechnen:
            ' Abstand Schwerpunkt des Dreiecks: Höhe/3
            ' Abstand Schwerpunkt Rechteck: Höhe/2
            Dim Mom_Stat_Steg_Z, Mom_Stat_SchraegeOben_Z, Mom_Stat_SchraegeUnten_Z As Single
            ' The rectangle of the upper haunch is centred hOG + hSO / 2 below the mean top edge.
            ' The triangles are measured hSO / 3 below the flange, one third of the haunch height
            ' from their wide side.
            Dim Mom_Stat_Schraeg1_2 As Single = vol_schraege1 * (hStart + (hMitte - hStart) / 2 - (hOG + hSO / 2))
            Dim Mom_Stat_Schraeg2_2 As Single = vol_schraege2 * (hStart + (hMitte - hStart) / 2 - (hOG + hSO / 3))
            Mom_Stat_SchraegeOben_Z = Mom_Stat_Schraeg1_2 + 2 * Mom_Stat_Schraeg2_2
            ' The lower haunch is measured up from the base: its rectangle at hUG + hSU / 2 and
            ' its triangles at hUG + hSU / 3, because their wide side rests on the bottom flange.
            Dim Mom_Stat_Schraeg1_4 As Single = vol_schraege5 * (hUG + hSU / 2)
            Dim Mom_Stat_Schraeg2_4 As Single = vol_schraege6 * (hUG + hSU / 3)
            Mom_Stat_SchraegeUnten_Z = Mom_Stat_Schraeg1_4 + 2 * Mom_Stat_Schraeg2_4

            Punkt3.X = KnickAchse / 2
            Punkt3.Y = bOG / 2
            ' Moment over area gives the haunch centroid height. When hSO is 0 the area is 0, the
            ' Single division yields NaN, and that NaN carries into the Z moment of this element.
            Punkt3.Z = Mom_Stat_SchraegeOben_Z / Flaeche_SchraegeOben

            Punkt4.X = KnickAchse / 2
            Punkt4.Y = bOG / 2
            Punkt4.Z = Mom_Stat_SchraegeUnten_Z / Flaeche_SchraegeUnten

            ' The web and the wedge are treated together as one plane figure in the x-z plane: a
            ' rectangle of KnickAchse by Hoehe_Steg, plus a triangle of area KnickAchse * (hMitte
            ' - hStart) / 2 on top of it.
            Dim vol_vertGreyWithObliqueParts As Single = KnickAchse * Hoehe_Steg
            Dim vol_oblique_down As Single = KnickAchse * (hMitte - hStart) / 2
            Dim vol_oblique_one_field As Single = vol_vertGreyWithObliqueParts + vol_oblique_down
            ' For Z, the rectangle counts at its mid-height above the bottom flange and haunch,
            ' and the triangle one third of its height above the rectangle's top edge.
            Dim Mom_Stat_vertGreyWithObliqueParts As Single = vol_vertGreyWithObliqueParts * (hUG + hSU + Hoehe_Steg / 2)
            Dim Mom_Stat_oblique_down As Single = vol_oblique_down * (hUG + hSU + Hoehe_Steg + (hMitte - hStart) / 3)
            Mom_Stat_Steg_Z = Mom_Stat_vertGreyWithObliqueParts + Mom_Stat_oblique_down
            Dim Momstat_SpreadingLength1 As Single = vol_vertGreyWithObliqueParts * KnickAchse / 2
            ' The triangle is tallest at the kink, so its x centroid lies at two thirds of
            ' KnickAchse. The expression is the area times 2 * KnickAchse / 3; for KnickAchse 5
            ' that puts the centroid at 3.33.
            Dim Momstat_SpreadingLength2 As Single = vol_oblique_down * 2 * (KnickAchse / 3)
            Dim Mom_Stat_Steg_X As Single = Momstat_SpreadingLength1 + Momstat_SpreadingLength2
            ' With KnickAchse 0 the figure's area is 0 and this is 0 / 0, which gives NaN. That is
            ' why the left moments are reset further down.
            Punkt5.X = Mom_Stat_Steg_X / vol_oblique_one_field
            Punkt5.Y = bOG / 2
            Punkt5.Z = Mom_Stat_Steg_Z / vol_oblique_one_field

            ' Each element's moment is its area times the part length, which is a volume, times
            ' its centroid. The web instead multiplies its x-z area by bMitte to get its volume.
            Dim MomX_GurtOben As Single = Flaeche_GurtOben * KnickAchse * Punkt1.X
            Dim MomX_SchraegeOben As Single = Flaeche_SchraegeOben * KnickAchse * Punkt3.X
            Dim MomX_Steg As Single = vol_oblique_one_field * bMitte * Punkt5.X
            Dim MomX_SchraegeUnten As Single = Flaeche_SchraegeUnten * KnickAchse * Punkt4.X
            Dim MomX_GurtUnten As Single = Flaeche_GurtUnten * KnickAchse * Punkt2.X
            Dim MomX_Links As Single = MomX_GurtOben + MomX_SchraegeOben + MomX_Steg + MomX_SchraegeUnten + MomX_GurtUnten

            Dim MomZ_GurtOben As Single = Flaeche_GurtOben * KnickAchse * Punkt1.Z
            Dim MomZ_SchraegeOben As Single = Flaeche_SchraegeOben * KnickAchse * Punkt3.Z
            Dim MomZ_Steg As Single = vol_oblique_one_field * bMitte * Punkt5.Z
            Dim MomZ_SchraegeUnten As Single = Flaeche_SchraegeUnten * KnickAchse * Punkt4.Z
            Dim MomZ_GurtUnten As Single = Flaeche_GurtUnten * KnickAchse * Punkt2.Z
            Dim MomZ_Links As Single = MomZ_GurtOben + MomZ_SchraegeOben + MomZ_Steg + MomZ_SchraegeUnten + MomZ_GurtUnten

            Dim Schwerpunkt_Links As New cPoint3D
            ' The part centroid is moment over volume. The stored result is built from the summed
            ' moments of both parts.
            Schwerpunkt_Links.X = MomX_Links / Vol_Q2
            Schwerpunkt_Links.Y = bOG / 2
            Schwerpunkt_Links.Z = MomZ_Links / Vol_Q2

            ' **************** Rechter Teil (ab der Knickachse) ****************
            Dim Laenge_RechterTeil As Single = Laenge - KnickAchse         'Restlänge
            ' The right part runs from the kink to the end over Laenge - KnickAchse. It reuses
            ' every local, so only Vol_Q2, Masse_Q2, MomX_Links and MomZ_Links carry over from the
            ' left part.
            Dim hEnde As Single = .BinderHoeheEnde / cFaktor_CmToM

            Flaeche_GurtOben = bOG * hOG
            Flaeche_GurtUnten = bUG * hUG
            ' The web height now starts from the end height. The flange areas on the two lines
            ' above are recomputed but come out unchanged.
            Hoehe_Steg = hEnde - hOG - hUG - hSO - hSU
            Flaeche_Steg = bMitte * Hoehe_Steg

            vol_schraege1 = bMitte * hSO
            vol_schraege2 = (bOG - bMitte) / 2 * hSO / 2
            Flaeche_SchraegeOben = vol_schraege1 + vol_schraege2 * 2

            vol_schraege5 = bMitte * hSU
            vol_schraege6 = (bUG - bMitte) / 2 * hSU / 2
            Flaeche_SchraegeUnten = vol_schraege5 + vol_schraege6 * 2

            ' The wedge now sits between the end height and the kink height, and reduces to
            ' (hMitte - hEnde) * Laenge_RechterTeil / 2 * bMitte.
            vol_prisma_oben = (hMitte - (hEnde - Hoehe_Steg) - Hoehe_Steg) * Laenge_RechterTeil / 2 * bMitte

            vol_reBalken = Flaeche_GurtOben + Flaeche_GurtUnten + Flaeche_Steg + Flaeche_SchraegeOben + Flaeche_SchraegeUnten
            Vol_Q1 = vol_reBalken * Laenge_RechterTeil + vol_prisma_oben
            Masse_Q1 = Vol_Q1 * InputData.SpezGewicht

            ' The flanges and haunches are centred on the middle of the right part; KnickAchse 5
            ' and Laenge 12 give 8.5.
            Punkt1.X = KnickAchse + (Laenge - KnickAchse) / 2
            Punkt1.Y = bOG / 2
            Punkt1.Z = hEnde + (hMitte - hEnde) / 2 - hOG / 2
            Punkt2.X = KnickAchse + (Laenge - KnickAchse) / 2
            Punkt2.Y = bOG / 2
            Punkt2.Z = hUG / 2

            Mom_Stat_Schraeg1_2 = vol_schraege1 * (hEnde + (hMitte - hEnde) / 2 - (hOG + hSO / 2))
            Mom_Stat_Schraeg2_2 = vol_schraege2 * (hEnde + (hMitte - hEnde) / 2 - (hOG + hSO / 3))
            Mom_Stat_SchraegeOben_Z = Mom_Stat_Schraeg1_2 + 2 * Mom_Stat_Schraeg2_2
            Mom_Stat_Schraeg1_4 = vol_schraege5 * (hUG + hSU / 2)
            Mom_Stat_Schraeg2_4 = vol_schraege6 * (hUG + hSU / 3)
            Mom_Stat_SchraegeUnten_Z = Mom_Stat_Schraeg1_4 + 2 * Mom_Stat_Schraeg2_4

            Punkt3.X = KnickAchse + (Laenge - KnickAchse) / 2
            Punkt3.Y = bOG / 2
            Punkt3.Z = Mom_Stat_SchraegeOben_Z / Flaeche_SchraegeOben

            Punkt4.X = KnickAchse + (Laenge - KnickAchse) / 2
            Punkt4.Y = bOG / 2
            Punkt4.Z = Mom_Stat_SchraegeUnten_Z / Flaeche_SchraegeUnten

            vol_vertGreyWithObliqueParts = (Laenge - KnickAchse) * Hoehe_Steg
            ' The right wedge is tallest at the kink, which is its left end, so its x centroid
            ' lies one third of the right length past the kink rather than two thirds.
            vol_oblique_down = (Laenge - KnickAchse) * (hMitte - hEnde) / 2
            vol_oblique_one_field = vol_vertGreyWithObliqueParts + vol_oblique_down
            Mom_Stat_vertGreyWithObliqueParts = vol_vertGreyWithObliqueParts * (hUG + hSU + Hoehe_Steg / 2)
            Mom_Stat_oblique_down = vol_oblique_down * (hUG + hSU + Hoehe_Steg + (hMitte - hEnde) / 3)
            Mom_Stat_Steg_Z = Mom_Stat_vertGreyWithObliqueParts + Mom_Stat_oblique_down
            Momstat_SpreadingLength1 = vol_vertGreyWithObliqueParts * (KnickAchse + (Laenge - KnickAchse) / 2)
            ' With KnickAchse 5 and Laenge 12, the rectangle's centroid is at 8.5 and the
            ' triangle's at 5 + 7 / 3 = 7.33.
            Momstat_SpreadingLength2 = vol_oblique_down * (KnickAchse + (Laenge - KnickAchse) / 3)
            Mom_Stat_Steg_X = Momstat_SpreadingLength1 + Momstat_SpreadingLength2
            Punkt5.X = Mom_Stat_Steg_X / vol_oblique_one_field
            Punkt5.Y = bOG / 2
            Punkt5.Z = Mom_Stat_Steg_Z / vol_oblique_one_field

            MomX_GurtOben = Flaeche_GurtOben * (Laenge - KnickAchse) * Punkt1.X
            MomX_SchraegeOben = Flaeche_SchraegeOben * (Laenge - KnickAchse) * Punkt3.X
            MomX_Steg = vol_oblique_one_field * bMitte * Punkt5.X
            MomX_SchraegeUnten = Flaeche_SchraegeUnten * (Laenge - KnickAchse) * Punkt4.X
            MomX_GurtUnten = Flaeche_GurtUnten * (Laenge - KnickAchse) * Punkt2.X
            Dim MomX_Rechts As Single = MomX_GurtOben + MomX_SchraegeOben + MomX_Steg + MomX_SchraegeUnten + MomX_GurtUnten

            MomZ_GurtOben = Flaeche_GurtOben * (Laenge - KnickAchse) * Punkt1.Z
            MomZ_SchraegeOben = Flaeche_SchraegeOben * (Laenge - KnickAchse) * Punkt3.Z
            MomZ_Steg = vol_oblique_one_field * bMitte * Punkt5.Z
            MomZ_SchraegeUnten = Flaeche_SchraegeUnten * (Laenge - KnickAchse) * Punkt4.Z
            MomZ_GurtUnten = Flaeche_GurtUnten * (Laenge - KnickAchse) * Punkt2.Z
            Dim MomZ_Rechts As Single = MomZ_GurtOben + MomZ_SchraegeOben + MomZ_Steg + MomZ_SchraegeUnten + MomZ_GurtUnten

            Dim Schwerpunkt_Rechts As New cPoint3D
            Schwerpunkt_Rechts.X = MomX_Rechts / Vol_Q1
            Schwerpunkt_Rechts.Y = bOG / 2
            Schwerpunkt_Rechts.Z = MomZ_Rechts / Vol_Q1

            ' Binder ohne Knick: nur ein Teil vorhanden
            If KnickAchse = 0 Then
                ' Without a kink the left part has zero length, its divisions above produced NaN,
                ' and zeroing volume, mass and both moments keeps NaN out of the totals. Only one
                ' branch runs, so when KnickAchse is 0 an empty right part is not cleared.
                Vol_Q2 = 0
                Masse_Q2 = 0
                MomX_Links = 0
                MomZ_Links = 0
            ElseIf Laenge_RechterTeil = 0 Then
                ' A kink at the very end leaves the right part empty; it is cleared the same way.
                Vol_Q1 = 0
                Masse_Q1 = 0
                MomX_Rechts = 0
                MomZ_Rechts = 0
            End If

            ' The volume and weight of both parts are stored, without any point loads.
            locPosition.Results.Volumen = Vol_Q2 + Vol_Q1
            locPosition.Results.Gewicht = Masse_Q2 + Masse_Q1

            MomStat_X_Gesamt = MomX_Links + MomX_Rechts
            MomStat_Z_Gesamt = MomZ_Links + MomZ_Rechts

            'Schwerpunkt in cm
            locPosition.Results.Schwerpunkt.X = MomStat_X_Gesamt / locPosition.Results.Volumen * cFaktor_CmToM
            locPosition.Results.Schwerpunkt.Y = Breite / 2 * cFaktor_CmToM
            locPosition.Results.Schwerpunkt.Z = MomStat_Z_Gesamt / locPosition.Results.Volumen * cFaktor_CmToM

        End With

    End Sub

    ''' <summary>
    ''' Berechnet den Schwerpunkt des Bauteils unter Berücksichtigung der Punktlasten
    ''' </summary>
    ''' <param name="locPosition"></param>
    ''' <returns>Schwerpunkt in cm</returns>
    ''' <remarks></remarks>
    Public Overrides Function CalculateCenterOfHeaviness(ByVal locPosition As cDataElement) As cPoint3D

        ' Repeats the same left/right decomposition, returns the point instead of writing Results,
        ' and then shifts X towards the point loads.
        Dim cFaktor_CmToM As Single = 100             'Faktor: Umrechnung von cm in m
        Dim InputData As cInputData = locPosition.InputData

        Dim Vol_Q2, Vol_Q1 As Single
        Dim Masse_Q2, Masse_Q1 As Single
        Dim MomStat_X_Gesamt, MomStat_Z_Gesamt As Single

        With InputData.Geom_BalkenBinder

            Dim Laenge As Single = .BauteilLaenge / cFaktor_CmToM
            Dim KnickAchse As Single = .KnickAchse / cFaktor_CmToM
            ' Breite sets the returned Y. The point loads below change neither Y nor Z.
            Dim Breite As Single = Max(.BreiteOben, .BreiteUnten) / cFaktor_CmToM
            Dim hOG As Single = .HoeheGurtOben / cFaktor_CmToM
            Dim hUG As Single = .HoeheGurtUnten / cFaktor_CmToM
            Dim hSO As Single = .HoeheSchraegeOben / cFaktor_CmToM
            Dim hSU As Single = .HoeheSchraegeUnten / cFaktor_CmToM
            Dim bOG As Single = .BreiteOben / cFaktor_CmToM
            Dim bUG As Single = .BreiteUnten / cFaktor_CmToM
            Dim bMitte As Single = .BreiteMitte / cFaktor_CmToM
            Dim hStart As Single = .BinderHoeheStart / cFaktor_CmToM
            Dim hMitte As Single = .BinderHoeheMitte / cFaktor_CmToM

#Region "Alle geometrie-spezifischen Berechnungen nur Schwerpunkt"

            ' **************** Linker Teil (bis zur Knickachse) ****************
            Dim Hoehe_Steg As Single = hStart - hOG - hUG - hSO - hSU

            ' V1: Oberer Gurt:
            Dim Flaeche_GurtOben As Single = bOG * hOG

            ' V2: Unterer Gurt:
            Dim Flaeche_GurtUnten As Single = bUG * hUG

            Dim Flaeche_SchraegeOben, Flaeche_SchraegeUnten As Single
            Dim Flaeche_Steg As Single = bMitte * Hoehe_Steg

            ' V3: Schräge Oben (Rechteck und zwei Dreiecke):
            Dim vol_schraege1 As Single = bMitte * hSO
            Dim vol_schraege2 As Single = (bOG - bMitte) / 2 * hSO / 2
            Flaeche_SchraegeOben = vol_schraege1 + vol_schraege2 * 2

            ' Schräge unten (Rechteck und zwei Dreiecke):
            Dim vol_schraege5 As Single = bMitte * hSU
            Dim vol_schraege6 As Single = (bUG - bMitte) / 2 * hSU / 2
            Flaeche_SchraegeUnten = vol_schraege5 + vol_schraege6 * 2

            ' V4: Prisma oben zusätzlich zu V1-V3:
            Dim vol_prisma_oben As Single = (hMitte - (hStart - Hoehe_Steg) - Hoehe_Steg) * KnickAchse / 2 * bMitte

            Dim vol_reBalken As Single = Flaeche_GurtOben + Flaeche_GurtUnten + Flaeche_Steg + Flaeche_SchraegeOben + Flaeche_SchraegeUnten
            ' The left volume is kept because the weighting below needs the total volume
            ' Vol_Gesamt, both as the centroid divisor and to form the element's weight.
            Vol_Q2 = vol_reBalken * KnickAchse + vol_prisma_oben
            Masse_Q2 = Vol_Q2 * InputData.SpezGewicht

            Dim Punkt1 As New cPoint3D      'Schwerpunkt V1: Oberer Gurt
            Dim Punkt2 As New cPoint3D      'Schwerpunkt V2: Unterer Gurt
            Dim Punkt3 As New cPoint3D      'Schwerpunkt V3: Schräge oben
            Dim Punkt4 As New cPoint3D      'Schwerpunkt Schräge unten
            Dim Punkt5 As New cPoint3D      'Schwerpunkt Steg und Prisma oben

            Punkt1.X = KnickAchse / 2       'Mitte des linken Teils in x-Richtung
            Punkt1.Y = bOG / 2              'Mitte in y-Richtung
            Punkt1.Z = hStart + (hMitte - hStart) / 2 - hOG / 2       'Mitte im oberen Gurt (hOG)
            Punkt2.X = KnickAchse / 2
            Punkt2.Y = bOG / 2
            Punkt2.Z = hUG / 2              'Mitte im unteren Gurt

            ' Schwerpunktlage der Schrägen im Binder berechnen:
            ' Abstand Schwerpunkt des Dreiecks: Höhe/3
            ' Abstand Schwerpunkt Rechteck: Höhe/2
            Dim Mom_Stat_Steg_Z, Mom_Stat_SchraegeOben_Z, Mom_Stat_SchraegeUnten_Z As Single
            Dim Mom_Stat_Schraeg1_2 As Single = vol_schraege1 * (hStart + (hMitte - hStart) / 2 - (hOG + hSO / 2))
            Dim Mom_Stat_Schraeg2_2 As Single = vol_schraege2 * (hStart + (hMitte - hStart) / 2 - (hOG + hSO / 3))
            Mom_Stat_SchraegeOben_Z = Mom_Stat_Schraeg1_2 + 2 * Mom_Stat_Schraeg2_2
            Dim Mom_Stat_Schraeg1_4 As Single = vol_schraege5 * (hUG + hSU / 2)
            Dim Mom_Stat_Schraeg2_4 As Single = vol_schraege6 * (hUG + hSU / 3)
            Mom_Stat_SchraegeUnten_Z = Mom_Stat_Schraeg1_4 + 2 * Mom_Stat_Schraeg2_4

            Punkt3.X = KnickAchse / 2
            Punkt3.Y = bOG / 2
            Punkt3.Z = Mom_Stat_SchraegeOben_Z / Flaeche_SchraegeOben

            Punkt4.X = KnickAchse / 2
            Punkt4.Y = bOG / 2
            Punkt4.Z = Mom_Stat_SchraegeUnten_Z / Flaeche_SchraegeUnten

            Dim vol_vertGreyWithObliqueParts As Single = KnickAchse * Hoehe_Steg
            Dim vol_oblique_down As Single = KnickAchse * (hMitte - hStart) / 2
            Dim vol_oblique_one_field As Single = vol_vertGreyWithObliqueParts + vol_oblique_down
            Dim Mom_Stat_vertGreyWithObliqueParts As Single = vol_vertGreyWithObliqueParts * (hUG + hSU + Hoehe_Steg / 2)
            Dim Mom_Stat_oblique_down As Single = vol_oblique_down * (hUG + hSU + Hoehe_Steg + (hMitte - hStart) / 3)
            Mom_Stat_Steg_Z = Mom_Stat_vertGreyWithObliqueParts + Mom_Stat_oblique_down
            Dim Momstat_SpreadingLength1 As Single = vol_vertGreyWithObliqueParts * KnickAchse / 2
            Dim Momstat_SpreadingLength2 As Single = vol_oblique_down * 2 * (KnickAchse / 3)
            Dim Mom_Stat_Steg_X As Single = Momstat_SpreadingLength1 + Momstat_SpreadingLength2
            ' When KnickAchse is 0 this produces NaN, exactly as in the routine above; the reset
            ' after the right part removes it from the totals.
            Punkt5.X = Mom_Stat_Steg_X / vol_oblique_one_field
            Punkt5.Y = bOG / 2
            Punkt5.Z = Mom_Stat_Steg_Z / vol_oblique_one_field

            Dim MomX_GurtOben As Single = Flaeche_GurtOben * KnickAchse * Punkt1.X
            Dim MomX_SchraegeOben As Single = Flaeche_SchraegeOben * KnickAchse * Punkt3.X
            Dim MomX_Steg As Single = vol_oblique_one_field * bMitte * Punkt5.X
            Dim MomX_SchraegeUnten As Single = Flaeche_SchraegeUnten * KnickAchse * Punkt4.X
            Dim MomX_GurtUnten As Single = Flaeche_GurtUnten * KnickAchse * Punkt2.X
            Dim MomX_Links As Single = MomX_GurtOben + MomX_SchraegeOben + MomX_Steg + MomX_SchraegeUnten + MomX_GurtUnten

            Dim MomZ_GurtOben As Single = Flaeche_GurtOben * KnickAchse * Punkt1.Z
            Dim MomZ_SchraegeOben As Single = Flaeche_SchraegeOben * KnickAchse * Punkt3.Z
            Dim MomZ_Steg As Single = vol_oblique_one_field * bMitte * Punkt5.Z
            Dim MomZ_SchraegeUnten As Single = Flaeche_SchraegeUnten * KnickAchse * Punkt4.Z
            Dim MomZ_GurtUnten As Single = Flaeche_GurtUnten * KnickAchse * Punkt2.Z
            Dim MomZ_Links As Single = MomZ_GurtOben + MomZ_SchraegeOben + MomZ_Steg + MomZ_SchraegeUnten + MomZ_GurtUnten

            Dim Schwerpunkt_Links As New cPoint3D
            Schwerpunkt_Links.X = MomX_Links / Vol_Q2
            Schwerpunkt_Links.Y = bOG / 2
            Schwerpunkt_Links.Z = MomZ_Links / Vol_Q2

            ' **************** Rechter Teil (ab der Knickachse) ****************
            Dim Laenge_RechterTeil As Single = Laenge - KnickAchse         'Restlänge
            Dim hEnde As Single = .BinderHoeheEnde / cFaktor_CmToM

            Flaeche_GurtOben = bOG * hOG
            Flaeche_GurtUnten = bUG * hUG
            Hoehe_Steg = hEnde - hOG - hUG - hSO - hSU
            Flaeche_Steg = bMitte * Hoehe_Steg

            vol_schraege1 = bMitte * hSO
            vol_schraege2 = (bOG - bMitte) / 2 * hSO / 2
            Flaeche_SchraegeOben = vol_schraege1 + vol_schraege2 * 2

            vol_schraege5 = bMitte * hSU
            vol_schraege6 = (bUG - bMitte) / 2 * hSU / 2
            Flaeche_SchraegeUnten = vol_schraege5 + vol_schraege6 * 2

            ' This is the right-hand wedge between the end height and the kink height, with a
            ' negative height when hEnde exceeds hMitte.
            vol_prisma_oben = (hMitte - (hEnde - Hoehe_Steg) - Hoehe_Steg) * Laenge_RechterTeil / 2 * bMitte

            vol_reBalken = Flaeche_GurtOben + Flaeche_GurtUnten + Flaeche_Steg + Flaeche_SchraegeOben + Flaeche_SchraegeUnten
            Vol_Q1 = vol_reBalken * Laenge_RechterTeil + vol_prisma_oben
            Masse_Q1 = Vol_Q1 * InputData.SpezGewicht

            Punkt1.X = KnickAchse + (Laenge - KnickAchse) / 2
            Punkt1.Y = bOG / 2
            Punkt1.Z = hEnde + (hMitte - hEnde) / 2 - hOG / 2
            Punkt2.X = KnickAchse + (Laenge - KnickAchse) / 2
            Punkt2.Y = bOG / 2
            Punkt2.Z = hUG / 2

            Mom_Stat_Schraeg1_2 = vol_schraege1 * (hEnde + (hMitte - hEnde) / 2 - (hOG + hSO / 2))
            Mom_Stat_Schraeg2_2 = vol_schraege2 * (hEnde + (hMitte - hEnde) / 2 - (hOG + hSO / 3))
            Mom_Stat_SchraegeOben_Z = Mom_Stat_Schraeg1_2 + 2 * Mom_Stat_Schraeg2_2
            Mom_Stat_Schraeg1_4 = vol_schraege5 * (hUG + hSU / 2)
            Mom_Stat_Schraeg2_4 = vol_schraege6 * (hUG + hSU / 3)
            Mom_Stat_SchraegeUnten_Z = Mom_Stat_Schraeg1_4 + 2 * Mom_Stat_Schraeg2_4

            Punkt3.X = KnickAchse + (Laenge - KnickAchse) / 2
            Punkt3.Y = bOG / 2
            Punkt3.Z = Mom_Stat_SchraegeOben_Z / Flaeche_SchraegeOben

            Punkt4.X = KnickAchse + (Laenge - KnickAchse) / 2
            Punkt4.Y = bOG / 2
            Punkt4.Z = Mom_Stat_SchraegeUnten_Z / Flaeche_SchraegeUnten

            vol_vertGreyWithObliqueParts = (Laenge - KnickAchse) * Hoehe_Steg
            vol_oblique_down = (Laenge - KnickAchse) * (hMitte - hEnde) / 2
            vol_oblique_one_field = vol_vertGreyWithObliqueParts + vol_oblique_down
            Mom_Stat_vertGreyWithObliqueParts = vol_vertGreyWithObliqueParts * (hUG + hSU + Hoehe_Steg / 2)
            Mom_Stat_oblique_down = vol_oblique_down * (hUG + hSU + Hoehe_Steg + (hMitte - hEnde) / 3)
            Mom_Stat_Steg_Z = Mom_Stat_vertGreyWithObliqueParts + Mom_Stat_oblique_down
            Momstat_SpreadingLength1 = vol_vertGreyWithObliqueParts * (KnickAchse + (Laenge - KnickAchse) / 2)
            ' The triangle's x centroid lies one third of the right length past the kink, where
            ' the wedge is tallest.
            Momstat_SpreadingLength2 = vol_oblique_down * (KnickAchse + (Laenge - KnickAchse) / 3)
            Mom_Stat_Steg_X = Momstat_SpreadingLength1 + Momstat_SpreadingLength2
            Punkt5.X = Mom_Stat_Steg_X / vol_oblique_one_field
            Punkt5.Y = bOG / 2
            Punkt5.Z = Mom_Stat_Steg_Z / vol_oblique_one_field

            MomX_GurtOben = Flaeche_GurtOben * (Laenge - KnickAchse) * Punkt1.X
            MomX_SchraegeOben = Flaeche_SchraegeOben * (Laenge - KnickAchse) * Punkt3.X
            MomX_Steg = vol_oblique_one_field * bMitte * Punkt5.X
            MomX_SchraegeUnten = Flaeche_SchraegeUnten * (Laenge - KnickAchse) * Punkt4.X
            MomX_GurtUnten = Flaeche_GurtUnten * (Laenge - KnickAchse) * Punkt2.X
            Dim MomX_Rechts As Single = MomX_GurtOben + MomX_SchraegeOben + MomX_Steg + MomX_SchraegeUnten + MomX_GurtUnten

            MomZ_GurtOben = Flaeche_GurtOben * (Laenge - KnickAchse) * Punkt1.Z
            MomZ_SchraegeOben = Flaeche_SchraegeOben * (Laenge - KnickAchse) * Punkt3.Z
            MomZ_Steg = vol_oblique_one_field * bMitte * Punkt5.Z
            MomZ_SchraegeUnten = Flaeche_SchraegeUnten * (Laenge - KnickAchse) * Punkt4.Z
            MomZ_GurtUnten = Flaeche_GurtUnten * (Laenge - KnickAchse) * Punkt2.Z
            Dim MomZ_Rechts As Single = MomZ_GurtOben + MomZ_SchraegeOben + MomZ_Steg + MomZ_SchraegeUnten + MomZ_GurtUnten

            Dim Schwerpunkt_Rechts As New cPoint3D
            Schwerpunkt_Rechts.X = MomX_Rechts / Vol_Q1
            Schwerpunkt_Rechts.Y = bOG / 2
            Schwerpunkt_Rechts.Z = MomZ_Rechts / Vol_Q1

            ' Binder ohne Knick: nur ein Teil vorhanden
            If KnickAchse = 0 Then
                ' This zeroes the empty left part so that its NaN moments do not reach the totals.
                ' As above, only one of the two branches can run.
                Vol_Q2 = 0
                Masse_Q2 = 0
                MomX_Links = 0
                MomZ_Links = 0
            ElseIf Laenge_RechterTeil = 0 Then
                Vol_Q1 = 0
                Masse_Q1 = 0
                MomX_Rechts = 0
                MomZ_Rechts = 0
            End If

            ' Vol_Gesamt divides both coordinates. If it is 0 the coordinates are not finite
            ' numbers.
            Dim Vol_Gesamt As Single = Vol_Q2 + Vol_Q1
            Dim Gewicht_GesamtesBauteil As Single = Masse_Q2 + Masse_Q1

            MomStat_X_Gesamt = MomX_Links + MomX_Rechts
            MomStat_Z_Gesamt = MomZ_Links + MomZ_Rechts

            ' This point holds metres until the scaling at the end of the point-load region.
            Dim PunktLast_Schwerp As New cPoint3D(0, 0, 0)
            PunktLast_Schwerp.X = MomStat_X_Gesamt / Vol_Gesamt
            PunktLast_Schwerp.Y = Breite / 2
            PunktLast_Schwerp.Z = MomStat_Z_Gesamt / Vol_Gesamt

#End Region

#Region "Punktlasten auf Bauteil verteilen"

            ' The x position is averaged by weight: the element contributes its weight times its
            ' centroid x, and each point load its Belastung times its dX.
            Dim ElementAnteil_hl_x As Single
            Dim ElementAnteil_hl As Single
            Dim PL_ElementVol As Single
            Dim Normierung As Single

            ' Without point loads, X stays the plain volume centroid.
            If InputData.Geom_BalkenBinder.Punktlasten.Count > 0 Then
                ' ElementAnteil_hl_x is the element's weight moment about x = 0, in weight times
                ' metres, and ElementAnteil_hl is the element weight.
                ElementAnteil_hl_x = Vol_Gesamt * InputData.SpezGewicht * PunktLast_Schwerp.X
                ElementAnteil_hl = Vol_Gesamt * InputData.SpezGewicht

                PL_ElementVol = 0

                Dim PL As cPointLoad
                For Each PL In InputData.Geom_BalkenBinder.Punktlasten
                    ' dX is divided by 100 so that point-load moments are in metres, like the
                    ' element moment.
                    PL_ElementVol += PL.Belastung * PL.dX / cFaktor_CmToM
                Next

                Normierung = 0
                For Each PL In InputData.Geom_BalkenBinder.Punktlasten
                    ' Normierung is the sum of all point loads and is added to the element weight
                    ' in the divisor.
                    Normierung += PL.Belastung
                Next

                ' An element weight of 10 at x 3 with one load of 5 at dX 600 gives (30 + 30) /
                ' (10 + 5) = 4, which is 400 after scaling. Loads enter directly as weights, so
                ' Belastung has to be in the same unit as Vol_Gesamt * SpezGewicht.
                PunktLast_Schwerp.X = (ElementAnteil_hl_x + PL_ElementVol) / (ElementAnteil_hl + Normierung)
            End If
            ' Scaling runs whether or not point loads exist, so every returned coordinate is in
            ' centimetres.
            PunktLast_Schwerp.X *= cFaktor_CmToM
            PunktLast_Schwerp.Y *= cFaktor_CmToM 'Mal Faktor_CMToM: [m->cm]
            PunktLast_Schwerp.Z *= cFaktor_CmToM

#End Region

            Return PunktLast_Schwerp

        End With

    End Function

    ''' <summary>
    ''' Fills volume, weight, centre of gravity and formwork area in locPosition.Results, then hands
    ''' over to the load-total and anchor-load routines, in that order.
    ''' </summary>
    Friend Overrides Sub Calculate(ByRef locPosition As cDataElement)
        Dim cFaktor_CmToM As Single = 100
        Dim InputData As cInputData = locPosition.InputData
        'Volumen und Gewicht: linker Teil (bis Knickachse) und rechter Teil
        Dim Vol_Links, Vol_Rechts, Masse_Links, Masse_Rechts As Single

        With InputData.Geom_BalkenBinder

            Dim Laenge As Single = .BauteilLaenge / cFaktor_CmToM
            Dim KnickAchse As Single = .KnickAchse / cFaktor_CmToM
            Dim Breite As Single = Max(.BreiteOben, .BreiteUnten) / cFaktor_CmToM
            Dim hOG As Single = .HoeheGurtOben / cFaktor_CmToM
            Dim hUG As Single = .HoeheGurtUnten / cFaktor_CmToM
            Dim hSO As Single = .HoeheSchraegeOben / cFaktor_CmToM
            Dim hSU As Single = .HoeheSchraegeUnten / cFaktor_CmToM
            Dim bOG As Single = .BreiteOben / cFaktor_CmToM
            Dim bUG As Single = .BreiteUnten / cFaktor_CmToM
            Dim bMitte As Single = .BreiteMitte / cFaktor_CmToM
            Dim hStart As Single = .BinderHoeheStart / cFaktor_CmToM
            Dim hMitte As Single = .BinderHoeheMitte / cFaktor_CmToM
            ' Unlike the centroid code, the end height is read up front here, because both parts
            ' are computed side by side.
            Dim hEnde As Single = .BinderHoeheEnde / cFaktor_CmToM

#Region "Volumen- und Gewichtsberechnung"

            ' This holds the combined height of both flanges and both haunches. Subtracting it
            ' from hStart or hEnde gives the web height of each part.
            Dim Hoehe_GurtOben As Single = hOG + hUG + hSO + hSU

            ' V1: Oberer Gurt:
            Dim Mantelflaeche_GurtOben As Single = bOG * hOG

            ' V2: Unterer Gurt:
            Dim Mantelflaeche_GurtUnten As Single = bUG * hUG

            Dim Flaeche_SchraegeOben, Flaeche_SchraegeUnten, Flaeche_Steg As Single

            ' V3: Schräge Oben (Rechteck und zwei Dreiecke):
            Dim vol_schraege1 As Single = bMitte * hSO
            Dim vol_schraege2 As Single = (bOG - bMitte) / 2 * hSO / 2
            Flaeche_SchraegeOben = vol_schraege1 + vol_schraege2 * 2

            ' Schräge unten (Rechteck und zwei Dreiecke):
            Dim vol_schraege5 As Single = bMitte * hSU
            Dim vol_schraege6 As Single = (bUG - bMitte) / 2 * hSU / 2
            Flaeche_SchraegeUnten = vol_schraege5 + vol_schraege6 * 2

            ' Flanges and haunches do not depend on the overall height, so their area is computed
            ' once and shared by both parts; only the web differs. With the numbers above it is
            ' 0.04 + 0.045 + 0.0125 + 0.01 = 0.1075.
            Dim Flaeche_Gurte As Single = Mantelflaeche_GurtOben + Mantelflaeche_GurtUnten + Flaeche_SchraegeOben + Flaeche_SchraegeUnten

            ' Linker Teil
            Dim Hoehe_Steg_Links As Single = hStart - Hoehe_GurtOben
            ' The left web is hStart - 0.35 high: 0.45 for hStart 0.8. That makes 0.045 at bMitte
            ' 0.1, for a section of 0.1525.
            Flaeche_Steg = bMitte * Hoehe_Steg_Links
            Dim Querschnitt_Links As Single = Flaeche_Gurte + Flaeche_Steg
            Dim Hoehe_Prisma_Links As Single = hMitte - hStart
            ' This is the web-wide wedge between the start height and the kink height, half of
            ' height times length times bMitte.
            Dim vol_prisma_Links As Single = Hoehe_Prisma_Links * KnickAchse / 2 * bMitte
            ' Extrusion plus wedge gives 0.1525 * 5 + 0.1 = 0.8625 for KnickAchse 5, the same
            ' value the centroid routines obtain.
            Vol_Links = Querschnitt_Links * KnickAchse + vol_prisma_Links
            Masse_Links = Vol_Links * InputData.SpezGewicht

            ' Rechter Teil
            Dim Laenge_RechterTeil As Single = Laenge - KnickAchse         'Restlänge
            Dim Hoehe_Steg_Rechts As Single = hEnde - Hoehe_GurtOben
            Flaeche_Steg = bMitte * Hoehe_Steg_Rechts
            Dim Querschnitt_Rechts As Single = Flaeche_Gurte + Flaeche_Steg
            Dim Hoehe_Prisma_Rechts As Single = hMitte - hEnde
            ' A girder whose height falls from the end towards the kink gets a negative wedge
            ' height here, so the wedge is subtracted.
            Dim vol_prisma_Rechts As Single = Hoehe_Prisma_Rechts * Laenge_RechterTeil / 2 * bMitte
            Vol_Rechts = Querschnitt_Rechts * Laenge_RechterTeil + vol_prisma_Rechts
            Masse_Rechts = Vol_Rechts * InputData.SpezGewicht

            ' With a zero length the part's volume is already 0 by the formulas above, and these
            ' checks force exact zeros. Unlike the centroid code, both checks run independently.
            If KnickAchse = 0 Then
                Vol_Links = 0
                Masse_Links = 0
            End If
            If Laenge_RechterTeil = 0 Then
                Vol_Rechts = 0
                Masse_Rechts = 0
            End If

            ' Volumen remains the element volume alone, while Gewicht is raised by the point loads
            ' just below.
            locPosition.Results.Volumen = Vol_Links + Vol_Rechts
            locPosition.Results.Gewicht = Masse_Links + Masse_Rechts
#End Region

            Dim Schalungsflaeche As Single

#Region "Punktlasten"
            ' Every point load's Belastung is added to the weight, so Results.Gewicht is the
            ' element weight plus all point loads.
            For Each PL As cPointLoad In InputData.Geom_BalkenBinder.Punktlasten
                locPosition.Results.Gewicht += PL.Belastung
            Next
#End Region

            ' The point is stored in centimetres. The anchor code in this class reads
            ' Results.Schwerpunkt.X, so it is set before the load routines at the end run.
            locPosition.Results.Schwerpunkt = CalculateCenterOfHeaviness(locPosition)

            '*************************************************************************
            'Anker-Verteilung
            '*************************************************************************

            For Each A As cAnchor In locPosition.InputData.AnkerLage
                ' IsValid runs on every anchor in AnkerLage before any position update.
                A.IsValid()
            Next

            ' Anchor positions are updated from the user's input only in manual arrangement mode;
            ' in automatic mode they are left as they are here.
            If locPosition.InputData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.manuell Then
                UpdateAnchorPositions_UserMode(locPosition)
            End If

#Region "Schalungsfläche Berechnung"

            Schalungsflaeche = 0
            ' Formwork area is the bottom width times the length in square metres, for example 0.3
            ' * 12 = 3.6. Sides and ends are not counted.
            Schalungsflaeche = bUG * Laenge

            locPosition.Results.Schalungsflaeche = Schalungsflaeche

#End Region

            ' Totals come first because the anchor distribution reads the Gesamtlast fields and
            ' the inclination factors written by the totals step.
            CalculateBauteilLasten(locPosition)

            CalculateAnkerLasten(locPosition)

        End With

    End Sub

    ''' <summary>
    ''' Computes the total load of each load-case group and the per-anchor rope inclination factors,
    ''' and stores them in Results. It needs Gewicht and Schalungsflaeche from Calculate, and the
    ''' angle routine it calls needs Schwerpunkt.
    ''' </summary>
    Protected Sub CalculateBauteilLasten_bcp_SeparateAngles(ByRef locPosition As cDataElement)
        ' completes data in results-object.

        Dim InputData As cInputData = locPosition.InputData
        Dim Results As cResults = locPosition.Results

        ' Stossfaktor ends up holding the largest total load, not a factor. A group total stays 0
        ' while its group is inactive, so an inactive group never governs.
        Dim Stossfaktor As Single = 0
        Dim LastfallGesamtlast_Werk As Single = 0
        Dim LastfallGesamtlast_WerkTransport As Single = 0
        Dim LastfallGesamtlast_Baustelle As Single = 0

        If InputData.LastfallGruppe_Werk Then
            ' case work is active

            If locPosition.InputData.ElementTyp = cInputData.enElementTyp.Rohr Or locPosition.InputData.ElementTyp = cInputData.enElementTyp.SchachtKasten_Rund Or locPosition.InputData.ElementTyp = cInputData.enElementTyp.SchachtKasten_Rechteckig Then
                ' keine Schalungshaftung bei Rohren und Schächten
                Results.Schalungshaftung = 0
            Else
                ' Formwork adhesion is derived from formwork area, weight and the adhesion input.
                ' For pipes and for round or rectangular shafts it is set to 0.
                Results.Schalungshaftung = Calculate_Schalungshaftung(Results.Schalungsflaeche, Results.Gewicht, InputData.Schalungshaftung)
            End If

            ' Lifting in the works adds adhesion to the weight. Works transport instead multiplies
            ' the weight by the works impact factor, without adhesion.
            LastfallGesamtlast_Werk = Results.Gewicht + Results.Schalungshaftung
            LastfallGesamtlast_WerkTransport = Results.Gewicht * InputData.Stossfaktor_Werk

        End If

        ' The site case is the weight times the site impact factor, again without adhesion.
        If InputData.LastfallGruppe_Baustelle Then
            ' case BauStelle is active

            LastfallGesamtlast_Baustelle = Results.Gewicht * InputData.Stossfaktor_Baustelle

        End If

        ' Weight 10, adhesion 2, works factor 1.3 and site factor 1.5 give 12, 13 and 15, so
        ' Gesamtlast is 15.
        Stossfaktor = Max(LastfallGesamtlast_Werk, LastfallGesamtlast_WerkTransport)
        Stossfaktor = Max(Stossfaktor, LastfallGesamtlast_Baustelle)

        ' Both lists are cleared so that repeated calls do not append to old values. Each angle
        ' and its factor are added together, keeping the two lists index-aligned.
        Results.Seilneigungswinkel_Binder.Clear()
        Results.Seilneigungsfaktoren_Binder.Clear()

        Dim ListNeig_winkels As List(Of Single) = CalculateSeilneigungswinkel_SeparateAngles(locPosition)

        Dim met As Single
        For Each met In ListNeig_winkels
            Results.Seilneigungswinkel_Binder.Add(met)
            ' The inclination factor is 1 / cos of the angle in degrees: 0° gives 1 and 30° gives
            ' 1.155. It grows without bound as the angle nears 90°.
            Results.Seilneigungsfaktoren_Binder.Add(1 / Cos(met * (Math.PI / 180)))
        Next

        ' The listed angles are absolute values, so starting the maximum at 0 loses nothing; an
        ' empty list leaves the angle at 0.
        Dim Max_winkel As Single = 0
        Dim met2 As Single

        For Each met2 In ListNeig_winkels
            Max_winkel = Max(Max_winkel, met2)
        Next

        Results.Seilneigungswinkel = Max_winkel

        ' The maximum factor starts at 1, the factor for a vertical strand, so an empty list gives
        ' 1.
        Dim SFBinder As Single = 1
        For Each met3 As Single In Results.Seilneigungsfaktoren_Binder
            SFBinder = Max(SFBinder, met3)
        Next
        Results.Seilneigungsfaktor = SFBinder

        ' werk
        Results.Gesamtlast_WerkAbheben = LastfallGesamtlast_Werk
        Results.Gesamtlast_WerkTransport = LastfallGesamtlast_WerkTransport
        ' baustelle
        Results.Gesamtlast_Baustelle = LastfallGesamtlast_Baustelle

        ' gesamt dynamisch/statisch
        Results.Gesamtlast = Stossfaktor

        Results = Nothing

    End Sub

    ''' <summary>
    ''' Returns one rope inclination angle in degrees per anchor, in anchor order. Each angle
    ''' combines the girder's top slope on the anchor's side with the direction from the anchor to
    ''' the hook. An anchor exactly at KnickAchse falls into neither branch and adds nothing, so the
    ''' list can be shorter than AnkerLage.
    ''' </summary>
    Protected Function CalculateSeilneigungswinkel_SeparateAngles(ByRef locPosition As cDataElement) As List(Of Single)

        Dim ListNeig_winkels As List(Of Single) = New List(Of Single)
        Dim InputData As cInputData = locPosition.InputData
        Dim Results As cResults = locPosition.Results

        ' The hook height above the girder comes from Calculate_HakenHoehe.
        Dim hhgt As Single = Calculate_HakenHoehe(locPosition)

        With InputData

            ' h_max, the highest of the three girder heights, is taken in input units. The hook is
            ' placed at h_max + hhgt, and each anchor's dZ is subtracted to get its vertical
            ' distance to the hook.
            Dim h_max As Single = Max(.Geom_BalkenBinder.BinderHoeheStart, .Geom_BalkenBinder.BinderHoeheMitte)
            h_max = Max(h_max, .Geom_BalkenBinder.BinderHoeheEnde)

            Dim winkel_hoehe, winkel_breite As Single
            Dim i As Integer
            Dim dx_abstand As Single
            For i = 0 To (.AnkerLage.Count - 1)
                ' With two anchors this is the horizontal distance from the centre of gravity to
                ' this anchor. With four it is half the spacing of the first two anchors, the same
                ' for all four. For any other count dx_abstand keeps its last value, which starts
                ' at 0.
                If (.AnkerLage.Count = 2) Then
                    dx_abstand = Abs(Results.Schwerpunkt.X - .AnkerLage(i).dX)
                ElseIf (.AnkerLage.Count = 4) Then
                    dx_abstand = (.AnkerLage(1).dX - .AnkerLage(0).dX) / 2
                End If

                Select Case InputData.GehaengeTyp
                    Case cInputData.enGehaengeTyp.SeilKette
                        ' Left of the kink, winkel_hoehe is the slope of the top edge between the
                        ' start and kink heights: 40 over 500 gives atan(0.08) = 4.57°. Adding 90
                        ' turns it into the direction normal to that edge.
                        If .AnkerLage(i).dX < .Geom_BalkenBinder.KnickAchse Then
                            winkel_hoehe = Atan((.Geom_BalkenBinder.BinderHoeheMitte - .Geom_BalkenBinder.BinderHoeheStart) / .Geom_BalkenBinder.KnickAchse) * (180 / Math.PI)
                            Dim winkel_hoehe_rot As Single = winkel_hoehe + 90
                            ' winkel_breite is the elevation of the line from the anchor up to the
                            ' hook; a vertical 200 over a horizontal 200 gives 45°.
                            winkel_breite = Atan((h_max + hhgt - .AnkerLage(i).dZ) / dx_abstand) * (180 / Math.PI)
                            ' Anchors 0 and 2 are measured against the hook direction, and anchors
                            ' 1 and 3 against the mirrored direction 180 - winkel_breite. With the
                            ' numbers above, anchor 0 gets |94.57 - 45| = 49.57° and anchor 1 gets
                            ' |94.57 - 135| = 40.43°.
                            If i = 0 Or i = 2 Then
                                ListNeig_winkels.Add(Abs(winkel_hoehe_rot - winkel_breite))
                            End If
                            If i = 1 Or i = 3 Then
                                ListNeig_winkels.Add(Abs(winkel_hoehe_rot - (180 - winkel_breite)))
                            End If
                        End If

                        ' Right of the kink, the slope is taken between the kink and end heights
                        ' over BauteilLaenge - KnickAchse, and the two anchor groups swap
                        ' formulas.
                        If .AnkerLage(i).dX > .Geom_BalkenBinder.KnickAchse Then
                            winkel_hoehe = Atan((.Geom_BalkenBinder.BinderHoeheMitte - .Geom_BalkenBinder.BinderHoeheEnde) / (.Geom_BalkenBinder.BauteilLaenge - .Geom_BalkenBinder.KnickAchse)) * (180 / Math.PI)
                            Dim winkel_hoehe_rot As Single = winkel_hoehe + 90
                            winkel_breite = Atan((h_max + hhgt - .AnkerLage(i).dZ) / dx_abstand) * (180 / Math.PI)
                            If i = 0 Or i = 2 Then
                                ListNeig_winkels.Add(Abs(winkel_hoehe_rot - (180 - winkel_breite)))
                            End If
                            If i = 1 Or i = 3 Then
                                ListNeig_winkels.Add(Abs(winkel_hoehe_rot - winkel_breite))
                            End If
                        End If
                    Case cInputData.enGehaengeTyp.Traverse
                        ' With a spreader beam and four anchors, the angles are computed exactly
                        ' as for rope or chain.
                        If .AnkerLage.Count = 4 Then
                            If .AnkerLage(i).dX < .Geom_BalkenBinder.KnickAchse Then
                                winkel_hoehe = Atan((.Geom_BalkenBinder.BinderHoeheMitte - .Geom_BalkenBinder.BinderHoeheStart) / .Geom_BalkenBinder.KnickAchse) * (180 / Math.PI)
                                Dim winkel_hoehe_rot As Single = winkel_hoehe + 90
                                winkel_breite = Atan((h_max + hhgt - .AnkerLage(i).dZ) / dx_abstand) * (180 / Math.PI)
                                If i = 0 Or i = 2 Then
                                    ListNeig_winkels.Add(Abs(winkel_hoehe_rot - winkel_breite))
                                End If
                                If i = 1 Or i = 3 Then
                                    ListNeig_winkels.Add(Abs(winkel_hoehe_rot - (180 - winkel_breite)))
                                End If
                            End If
                            If .AnkerLage(i).dX > .Geom_BalkenBinder.KnickAchse Then
                                winkel_hoehe = Atan((.Geom_BalkenBinder.BinderHoeheMitte - .Geom_BalkenBinder.BinderHoeheEnde) / (.Geom_BalkenBinder.BauteilLaenge - .Geom_BalkenBinder.KnickAchse)) * (180 / Math.PI)
                                Dim winkel_hoehe_rot As Single = winkel_hoehe + 90
                                winkel_breite = Atan((h_max + hhgt - .AnkerLage(i).dZ) / dx_abstand) * (180 / Math.PI)
                                If i = 0 Or i = 2 Then
                                    ListNeig_winkels.Add(Abs(winkel_hoehe_rot - (180 - winkel_breite)))
                                End If
                                If i = 1 Or i = 3 Then
                                    ListNeig_winkels.Add(Abs(winkel_hoehe_rot - winkel_breite))
                                End If
                            End If
                        ' With a spreader beam and two anchors, the angle is just the absolute top
                        ' slope on the anchor's side, with no hook-direction term. Other anchor
                        ' counts add nothing for a spreader beam.
                        ElseIf .AnkerLage.Count = 2 Then
                            If .AnkerLage(i).dX < .Geom_BalkenBinder.KnickAchse Then
                                winkel_hoehe = Atan((.Geom_BalkenBinder.BinderHoeheMitte - .Geom_BalkenBinder.BinderHoeheStart) / .Geom_BalkenBinder.KnickAchse) * (180 / Math.PI)
                                ListNeig_winkels.Add(Abs(winkel_hoehe))
                            End If
                            If .AnkerLage(i).dX > .Geom_BalkenBinder.KnickAchse Then
                                winkel_hoehe = Atan((.Geom_BalkenBinder.BinderHoeheMitte - .Geom_BalkenBinder.BinderHoeheEnde) / (.Geom_BalkenBinder.BauteilLaenge - .Geom_BalkenBinder.KnickAchse)) * (180 / Math.PI)
                                ListNeig_winkels.Add(Abs(winkel_hoehe))
                            End If
                        End If
                End Select

            Next
        End With
        Return ListNeig_winkels
    End Function

    ''' <summary>
    ''' Load-case anchor distribution that applies each anchor's own factor from
    ''' Seilneigungsfaktoren_Binder in the symmetric cases. It therefore expects that list to hold
    ''' at least AnkerAnzahl entries, in anchor order.
    ''' </summary>
    Protected Sub CalculateAnkerLasten_LastfallBedingt_bcp_SeparateAngles(ByRef locPosition As cDataElement, ByVal lastfallGruppe As Integer)
        'Work and Construction site case.
        'Calculates the tensile forces in the anchor points.

        'Parameters
        'locPosition            Data containing tracts and attachment points
        'lastfallGruppe         0=Work  1=Construction site

        Dim Results As cResults = locPosition.Results
        Dim InputData As cInputData = locPosition.InputData

        Dim Lastall_Gesamtlast As Single = Results.Gesamtlast

        ' Group 0 takes the larger of works lifting and works transport, and group 1 takes the
        ' site total. Any other value keeps the overall Gesamtlast.
        If lastfallGruppe = 0 Then
            Lastall_Gesamtlast = Max(Results.Gesamtlast_WerkAbheben, Results.Gesamtlast_WerkTransport)
        ElseIf lastfallGruppe = 1 Then
            Lastall_Gesamtlast = Results.Gesamtlast_Baustelle
        End If

        ' Calculation anchor load distribution

        Dim symmetrieCheck As Boolean = False

        Select Case InputData.AnkerAnzahl
            Case 2

                ' Automatic arrangement, or manual arrangement with full symmetry, is treated as
                ' symmetric. Each anchor then carries half the load times its own factor: 15 / 2 *
                ' 1.155 = 8.66.
                If InputData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.automatisch Or (InputData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.manuell AndAlso InputData.AnkerSymetrie = cInputData.enAnkerSymetrie.Voll) Then
                    '' SYMMETRISCH
                    symmetrieCheck = True

                    Dim AnkerLast As Single = 0
                    Results.AnzahlTragAnker = 2
                    Dim i As Integer
                    Results.AnkerLasten.Clear()
                    For i = 0 To (InputData.AnkerAnzahl - 1)
                        AnkerLast = Lastall_Gesamtlast / Results.AnzahlTragAnker * Results.Seilneigungsfaktoren_Binder(i)
                        Results.AnkerLasten.Add(AnkerLast)
                    Next

                Else

                    symmetrieCheck = True
                    Results.AnzahlTragAnker = 2

                    Dim dX(1) As Single
                    ' Otherwise the load is split by the lever rule about the centre of gravity.
                    ' dX(0) is how far the centre of gravity lies past anchor 0, and dX(1) is how
                    ' far anchor 1 lies past the centre of gravity.
                    dX(0) = Results.Schwerpunkt.X - InputData.AnkerLage(0).dX
                    dX(1) = InputData.AnkerLage(1).dX - Results.Schwerpunkt.X
                    Dim dX_ges As Single = dX(0) + dX(1)

                    Dim Hoehe_haken As Single = Calculate_HakenHoehe(locPosition)

                    Dim winkel(1) As Single
                    Dim SFFtm(1) As Single

                    If InputData.GehaengeTyp = cInputData.enGehaengeTyp.SeilKette Then
                        ' For rope or chain, the strand with the longer horizontal reach keeps the
                        ' input angle and Results.Seilneigungsfaktor. The shorter one gets atan(dX
                        ' / hook height), converted to degrees.
                        If dX(0) > dX(1) Then
                            winkel(0) = InputData.Seilneigungswinkel
                            winkel(1) = Atan(dX(1) / Hoehe_haken) * (180 / Math.PI)

                            SFFtm(0) = Results.Seilneigungsfaktor
                            SFFtm(1) = 1 / Cos(winkel(1) * (Math.PI / 180))

                        Else
                            winkel(0) = Atan(dX(0) / Hoehe_haken) * (180 / Math.PI)
                            winkel(1) = InputData.Seilneigungswinkel

                            SFFtm(0) = 1 / Cos(winkel(0) * (Math.PI / 180))
                            SFFtm(1) = Results.Seilneigungsfaktor

                        End If
                    Else        'Traverse
                        ' A spreader beam keeps its strands vertical, so both factors are 1.
                        SFFtm(0) = 1
                        SFFtm(1) = 1
                    End If

                    Dim AnkL(1) As Single
                    ' Each anchor carries the share set by the other anchor's distance. With the
                    ' centre of gravity at 400 and anchors at 100 and 900, dX is 300 and 500, so
                    ' anchor 0 carries 500 / 800 = 62.5 % and anchor 1 carries 37.5 %, before the
                    ' factors.
                    AnkL(0) = Lastall_Gesamtlast * dX(1) / dX_ges * SFFtm(0)
                    AnkL(1) = Lastall_Gesamtlast * dX(0) / dX_ges * SFFtm(1)

                    Results.AnkerLasten.Clear()
                    Results.AnkerLasten.Add(AnkL(0))
                    Results.AnkerLasten.Add(AnkL(1))

                End If

            Case 4

                ' The symmetric four-anchor case gives every anchor a quarter of the load times
                ' its own factor.
                If InputData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.automatisch Or (InputData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.manuell AndAlso InputData.AnkerSymetrie = cInputData.enAnkerSymetrie.Voll) Then
                    Dim AnkerLast As Single = 0
                    Results.AnzahlTragAnker = 4
                    AnkerLast = Lastall_Gesamtlast / Results.AnzahlTragAnker
                    Results.AnkerLasten.Clear()
                    Dim jf As Integer
                    For jf = 0 To (InputData.AnkerAnzahl - 1)
                        Results.AnkerLasten.Add(AnkerLast * Results.Seilneigungsfaktoren_Binder(jf))
                    Next
                Else

                    Dim AnkerLast As Single = 0

                    ' Four anchors on rope or chain without a balancing rocker (AusgleichsWippe 0)
                    ' go to CalculateAnchorPower_4Anchors_User with two carrying anchors. Every
                    ' other combination is spread over all four.
                    symmetrieCheck = Not (InputData.GehaengeTyp = cInputData.enGehaengeTyp.SeilKette AndAlso InputData.AusgleichsWippe = 0)

                    If symmetrieCheck Then
                        Results.AnzahlTragAnker = 4

                        Dim TraglastL, TraglastR As Single
                        TraglastL = 0
                        TraglastR = 0

                        Dim SPdfs(3) As Single
                        ' These are signed horizontal distances from the centre of gravity,
                        ' positive when anchors 0 and 1 lie before it and anchors 2 and 3 after
                        ' it. Each side's mean acts as that pair's lever arm.
                        SPdfs(0) = Results.Schwerpunkt.X - InputData.AnkerLage(0).dX
                        SPdfs(1) = Results.Schwerpunkt.X - InputData.AnkerLage(1).dX
                        SPdfs(2) = InputData.AnkerLage(2).dX - Results.Schwerpunkt.X
                        SPdfs(3) = InputData.AnkerLage(3).dX - Results.Schwerpunkt.X

                        Dim SPdfsL, SPdfsR As Single
                        SPdfsL = (SPdfs(0) + SPdfs(1)) / 2
                        SPdfsR = (SPdfs(2) + SPdfs(3)) / 2
                        Dim SPdfsLR As Single = SPdfsL + SPdfsR
                        'faktor von L und R
                        TraglastL = Lastall_Gesamtlast * SPdfsR / SPdfsLR
                        TraglastR = Lastall_Gesamtlast * SPdfsL / SPdfsLR

                        ' With a spreader beam, each anchor carries half its pair's load times
                        ' Results.Seilneigungsfaktor.
                        If InputData.GehaengeTyp = cInputData.enGehaengeTyp.Traverse Then
                            Results.AnkerLasten.Clear()
                            For Index = 0 To (InputData.AnkerAnzahl - 1)
                                If Index = 0 Or Index = 1 Then
                                    AnkerLast = (TraglastL / 2) * Results.Seilneigungsfaktor
                                    Results.AnkerLasten.Add(AnkerLast)
                                Else
                                    AnkerLast = (TraglastR / 2) * Results.Seilneigungsfaktor
                                    Results.AnkerLasten.Add(AnkerLast)
                                End If
                            Next
                        Else 'Seil/Kette

                            ' With a rocker on rope or chain, whichever outer anchor (0 or 3) lies
                            ' farther from the centre of gravity keeps the input angle. tanTheta
                            ' holds the hook height that angle implies: that anchor's distance
                            ' divided by tan(angle).
                            Dim tanTheta As Single = 0
                            Dim gleich As Boolean() = New Boolean(3) {}

                            'längster Strang
                            If SPdfs(0) >= SPdfs(3) Then
                                gleich(0) = True
                                tanTheta = SPdfs(0) / Tan(InputData.Seilneigungswinkel * (Math.PI / 180))
                            Else
                                gleich(3) = True
                                tanTheta = SPdfs(3) / Tan(InputData.Seilneigungswinkel * (Math.PI / 180))
                            End If

                            Dim SFFtm As Single = 0

                            Results.AnkerLasten.Clear()
                            For Index = 0 To (InputData.AnkerAnzahl - 1)

                                If gleich(Index) Then
                                    SFFtm = 1 / Cos(InputData.Seilneigungswinkel * (Math.PI / 180))
                                Else
                                    ' The other anchors take their angle from their own distance
                                    ' to that hook height. At 45° with SPdfs(0) 300, the height is
                                    ' 300, and anchor 3 at 200 gets atan(200 / 300) = 33.7° and
                                    ' factor 1.20, against 1.414 for anchor 0.
                                    Dim Werk_winkel As Single = Atan(SPdfs(Index) / tanTheta)
                                    Werk_winkel *= 180 / Math.PI
                                    SFFtm = 1 / Cos(Werk_winkel * (Math.PI / 180))
                                End If

                                If Index = 0 Or Index = 1 Then
                                    ' Anchors 0 and 1 share the left pair's load in halves, and
                                    ' anchors 2 and 3 share the right pair's.
                                    Results.AnkerLasten.Add((TraglastL / 2) * SFFtm)
                                Else
                                    Results.AnkerLasten.Add((TraglastR / 2) * SFFtm)
                                End If

                            Next

                        End If

                    Else

                        ' Rope or chain without a rocker is handed over with two carrying anchors.
                        Results.AnzahlTragAnker = 2

                        CalculateAnchorPower_4Anchors_User(locPosition)

                    End If

                End If

        End Select

        'Werk, Baustelle
        If lastfallGruppe = 0 Then
            ' AnkerLasten is overwritten on each call, so the result is copied into the group's
            ' own list, where works and site loads are kept side by side.
            Results.AnkerLasten_Werk.Clear()
            Dim load As Single
            For Each load In Results.AnkerLasten
                Results.AnkerLasten_Werk.Add(load)
            Next
        ElseIf lastfallGruppe = 1 Then
            Results.AnkerLasten_Baustelle.Clear()
            Dim load As Single
            For Each load In Results.AnkerLasten
                Results.AnkerLasten_Baustelle.Add(load)
            Next
        End If

        Results = Nothing

    End Sub

    ''' <summary>
    ''' Load-case anchor distribution for this girder. It works like the variant above, but uses the
    ''' single Results.Seilneigungsfaktor instead of per-anchor factors and has its own symmetric
    ''' rope-or-chain formula for four anchors.
    ''' </summary>
    Protected Overrides Sub CalculateAnkerLasten_LastfallBedingt(ByRef locPosition As cDataElement, ByVal lastfallGruppe As Integer)
        'Work and Construction site case.
        'Calculates the tensile forces in the anchor points.

        'Parameters
        'locPosition            Data containing tracts and attachment points
        'lastfallGruppe         0=Work  1=Construction site

        Dim Results As cResults = locPosition.Results
        Dim InputData As cInputData = locPosition.InputData

        ' Group 0 uses the larger works total, group 1 the site total, and any other value the
        ' overall Gesamtlast.
        Dim Lastall_Gesamtlast As Single = Results.Gesamtlast

        If lastfallGruppe = 0 Then
            Lastall_Gesamtlast = Max(Results.Gesamtlast_WerkAbheben, Results.Gesamtlast_WerkTransport)
        ElseIf lastfallGruppe = 1 Then
            Lastall_Gesamtlast = Results.Gesamtlast_Baustelle
        End If

        ' Calculation anchor load distribution
        Dim symmetrieCheck As Boolean = False

        Select Case InputData.AnkerAnzahl
            Case 2

                If InputData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.automatisch Or (InputData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.manuell AndAlso InputData.AnkerSymetrie = cInputData.enAnkerSymetrie.Voll) Then
                    '' SYMMETRISCH
                    symmetrieCheck = True

                    Dim AnkerLast As Single = 0
                    Results.AnzahlTragAnker = 2

                    ' Both anchors get the same load: the total over two, times the one
                    ' inclination factor.
                    AnkerLast = Lastall_Gesamtlast / Results.AnzahlTragAnker * Results.Seilneigungsfaktor

                    Dim i As Integer
                    Results.AnkerLasten.Clear()
                    For i = 0 To (InputData.AnkerAnzahl - 1)
                        Results.AnkerLasten.Add(AnkerLast)
                    Next
                Else

                    symmetrieCheck = True
                    Results.AnzahlTragAnker = 2

                    Dim dX(1) As Single
                    ' Lever rule about the centre of gravity, with the anchor that is nearer
                    ' carrying the larger share, as traced in the variant above.
                    dX(0) = Results.Schwerpunkt.X - InputData.AnkerLage(0).dX
                    dX(1) = InputData.AnkerLage(1).dX - Results.Schwerpunkt.X
                    Dim dX_ges As Single = dX(0) + dX(1)

                    Dim Hoehe_haken As Single = Calculate_HakenHoehe(locPosition)

                    Dim winkel(1) As Single
                    Dim SFFtm(1) As Single

                    If InputData.GehaengeTyp = cInputData.enGehaengeTyp.SeilKette Then
                        ' The strand with the longer horizontal reach keeps the input angle. The
                        ' other gets atan(dX / hook height) and its own factor.
                        If dX(0) > dX(1) Then
                            winkel(0) = InputData.Seilneigungswinkel
                            winkel(1) = Atan(dX(1) / Hoehe_haken) * (180 / Math.PI)

                            SFFtm(0) = Results.Seilneigungsfaktor
                            SFFtm(1) = 1 / Cos(winkel(1) * (Math.PI / 180))

                        Else
                            winkel(0) = Atan(dX(0) / Hoehe_haken) * (180 / Math.PI)
                            winkel(1) = InputData.Seilneigungswinkel

                            SFFtm(0) = 1 / Cos(winkel(0) * (Math.PI / 180))
                            SFFtm(1) = Results.Seilneigungsfaktor

                        End If
                    Else        'Traverse
                        SFFtm(0) = 1
                        SFFtm(1) = 1
                    End If

                    Dim AnkL(1) As Single
                    ' The shares are the opposite distances over the anchor spacing; distances of
                    ' 300 and 500 give 62.5 % and 37.5 %.
                    AnkL(0) = Lastall_Gesamtlast * dX(1) / dX_ges * SFFtm(0)
                    AnkL(1) = Lastall_Gesamtlast * dX(0) / dX_ges * SFFtm(1)

                    Results.AnkerLasten.Clear()
                    Results.AnkerLasten.Add(AnkL(0))
                    Results.AnkerLasten.Add(AnkL(1))

                End If

            Case 4     'AnkerAnz=4

                ' symmetrieCheck is decided before the arrangement mode, so it also governs the
                ' symmetric branch: only rope or chain without a rocker drops to the two-anchor
                ' routine.
                If InputData.GehaengeTyp = cInputData.enGehaengeTyp.SeilKette Then
                    If InputData.AusgleichsWippe <> 0 Then
                        symmetrieCheck = True
                    Else
                        symmetrieCheck = False
                    End If
                Else
                    symmetrieCheck = True
                End If

                If InputData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.automatisch Or (InputData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.manuell AndAlso InputData.AnkerSymetrie = cInputData.enAnkerSymetrie.Voll) Then
                    Dim AnkerLast As Single = 0

                    If symmetrieCheck Then
                        Results.AnzahlTragAnker = 4
                        If InputData.GehaengeTyp = cInputData.enGehaengeTyp.Traverse Then

                            ' A symmetric spreader beam gives each of the four anchors a quarter
                            ' of the load times Results.Seilneigungsfaktor.
                            AnkerLast = Lastall_Gesamtlast / Results.AnzahlTragAnker

                            Results.AnkerLasten.Clear()
                            For Index = 0 To (InputData.AnkerAnzahl - 1)
                                Results.AnkerLasten.Add(AnkerLast * Results.Seilneigungsfaktor)
                            Next

                        Else 'Seil/Kette
                            ' For symmetric rope or chain, the hook height follows from the input
                            ' angle at outer anchor 0 as dX_L / tan(angle), and inner anchor 1's
                            ' angle is atan(dX_R / hohe_haken). With the centre of gravity at 500,
                            ' anchors at 100 and 300 and an angle of 45°, the height is 400, the
                            ' inner angle 26.6° and the factor 1.118.
                            Dim dX_L As Single = Results.Schwerpunkt.X - InputData.AnkerLage(0).dX
                            Dim hohe_haken As Single = dX_L / Tan(InputData.Seilneigungswinkel * (Math.PI / 180))

                            Dim dX_R As Single = Results.Schwerpunkt.X - InputData.AnkerLage(1).dX
                            Dim winkel As Single = Atan(dX_R / hohe_haken)
                            winkel = winkel * (180 / Math.PI)
                            Dim seil_sf As Single = 1 / Cos(winkel * (Math.PI / 180))

                            AnkerLast = Lastall_Gesamtlast / Results.AnzahlTragAnker

                            Results.AnkerLasten.Clear()
                            For Index = 0 To (InputData.AnkerAnzahl - 1)
                                ' The outer anchors 0 and 3 use Results.Seilneigungsfaktor and the
                                ' inner anchors 1 and 2 use the computed factor, relying on anchor
                                ' 2 mirroring anchor 1 about the centre of gravity.
                                If Index = 0 Or Index = 3 Then
                                    Results.AnkerLasten.Add(AnkerLast * Results.Seilneigungsfaktor)
                                Else
                                    Results.AnkerLasten.Add(AnkerLast * seil_sf)
                                End If
                            Next

                        End If

                    Else
                        ' Rope or chain without a rocker is handed over with two carrying anchors,
                        ' even in the symmetric arrangement.
                        Results.AnzahlTragAnker = 2
                        CalculateAnchorPower_4Anchors_User(locPosition)
                    End If
                Else

                    Dim AnkerLast As Single = 0

                    If symmetrieCheck Then
                        Results.AnzahlTragAnker = 4

                        Dim Traglast_L, Traglast_R As Single
                        Traglast_L = 0
                        Traglast_R = 0

                        Dim SPdfs(3) As Single
                        ' Signed pair distances and a lever rule between the pairs, as in the
                        ' variant above: means of 200 and 300 give a 60 / 40 split.
                        SPdfs(0) = Results.Schwerpunkt.X - InputData.AnkerLage(0).dX
                        SPdfs(1) = Results.Schwerpunkt.X - InputData.AnkerLage(1).dX
                        SPdfs(2) = InputData.AnkerLage(2).dX - Results.Schwerpunkt.X
                        SPdfs(3) = InputData.AnkerLage(3).dX - Results.Schwerpunkt.X

                        Dim SPdfs_L, SPdfs_R As Single
                        SPdfs_L = (SPdfs(0) + SPdfs(1)) / 2
                        SPdfs_R = (SPdfs(2) + SPdfs(3)) / 2
                        Dim SPdfs_LR As Single = SPdfs_L + SPdfs_R

                        Traglast_L = Lastall_Gesamtlast * SPdfs_R / SPdfs_LR
                        Traglast_R = Lastall_Gesamtlast * SPdfs_L / SPdfs_LR

                        If InputData.GehaengeTyp = cInputData.enGehaengeTyp.Traverse Then
                            Results.AnkerLasten.Clear()
                            For Index = 0 To (InputData.AnkerAnzahl - 1)
                                If Index = 0 Or Index = 1 Then
                                    ' With a spreader beam, each anchor carries half its pair's
                                    ' load times the single inclination factor.
                                    AnkerLast = (Traglast_L / 2) * Results.Seilneigungsfaktor
                                    Results.AnkerLasten.Add(AnkerLast)
                                Else
                                    AnkerLast = (Traglast_R / 2) * Results.Seilneigungsfaktor
                                    Results.AnkerLasten.Add(AnkerLast)
                                End If
                            Next
                        Else 'Seil/Kette

                            ' The outer anchor farther from the centre of gravity keeps the input
                            ' angle, and its distance over tan(angle) gives the hook height used
                            ' for the other three anchors.
                            Dim tanTheta As Single = 0
                            Dim gleich As Boolean() = New Boolean(3) {}

                            'längster Strang
                            If SPdfs(0) >= SPdfs(3) Then
                                gleich(0) = True
                                tanTheta = SPdfs(0) / Tan(InputData.Seilneigungswinkel * (Math.PI / 180))
                            Else
                                gleich(3) = True
                                tanTheta = SPdfs(3) / Tan(InputData.Seilneigungswinkel * (Math.PI / 180))
                            End If

                            Dim SFFtm As Single = 0

                            Results.AnkerLasten.Clear()
                            For Index = 0 To (InputData.AnkerAnzahl - 1)

                                If gleich(Index) Then
                                    SFFtm = 1 / Cos(InputData.Seilneigungswinkel * (Math.PI / 180))
                                Else
                                    ' Each remaining anchor's angle comes from its own distance to
                                    ' that hook height, converted to degrees and turned into 1 /
                                    ' cos.
                                    Dim Werk_winkel As Single = Atan(SPdfs(Index) / tanTheta)
                                    Werk_winkel *= 180 / Math.PI
                                    SFFtm = 1 / Cos(Werk_winkel * (Math.PI / 180))
                                End If

                                If Index = 0 Or Index = 1 Then
                                    Results.AnkerLasten.Add((Traglast_L / 2) * SFFtm)
                                Else
                                    Results.AnkerLasten.Add((Traglast_R / 2) * SFFtm)
                                End If

                            Next

                        End If

                    Else
                        ' This is the two-carrying-anchor fallback for rope or chain without a
                        ' rocker in manual asymmetric arrangement.
                        Results.AnzahlTragAnker = 2
                        CalculateAnchorPower_4Anchors_User(locPosition)
                    End If

                End If

        End Select

        ' The result is copied into the works or site list, chosen by lastfallGruppe; other group
        ' values leave both lists untouched.
        If lastfallGruppe = 0 Then
            Results.AnkerLasten_Werk.Clear()
            Dim load As Single
            For Each load In Results.AnkerLasten
                Results.AnkerLasten_Werk.Add(load)
            Next
        ElseIf lastfallGruppe = 1 Then
            Results.AnkerLasten_Baustelle.Clear()
            Dim load As Single
            For Each load In Results.AnkerLasten
                Results.AnkerLasten_Baustelle.Add(load)
            Next
        End If

        Results = Nothing

    End Sub

#End Region

End Class
