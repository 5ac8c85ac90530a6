' Computes the material quantities and centre of gravity of a beam with an I-shaped cross-section.
' The section has top and bottom flanges, a web, and trapezoidal haunches between the web and each
' flange. Dimensions come in cm and are worked in metres. Calculate fills the position's results
' with volume, weight, centre of gravity and formwork area, then calls the inherited routines for
' component and anchor loads. CalculateCenterOfHeaviness repeats the section area computation on
' its own and, when point loads exist, moves the longitudinal X coordinate by a moment balance of
' self weight and loads.
Option Strict Off
Option Explicit On

Imports DKLog
Imports SellaVia.Common.ExtensionMethods

Public Class cCalculation_BalkenDoppelTtraeger
  Inherits cCalculation_BalkenRechteck

  Public Sub New()
  End Sub

  ''' <summary>
  ''' Writes volume, weight and centre of gravity straight into the results using the same section
  ''' areas as CalculateCenterOfHeaviness, but leaves X at half the length and ignores point loads.
  ''' </summary>
  Private Sub Calculate_Balken_Doppel_T_Traeger_bcp(locPosition As cDataElement)

    With locPosition.Results

      Dim f As Single = 100 '[m] -> [cm]
      Dim locInputData As cInputData = locPosition.InputData
      Dim p As Single = 0.0#
      Dim p2 As Single = 0.0#
      Dim p3 As Single = 0.0#
      ' p, p2 and p3 are the length, the larger of the two flange widths and the total height, all
      ' converted from cm to m; p3 is multiplied back by f wherever a cm value is needed.
      p = locInputData.Geom_BalkenDoppelTtraeger.BauteilLaenge / f
      p2 = System.Math.Max(locInputData.Geom_BalkenDoppelTtraeger.BreiteOben, locInputData.Geom_BalkenDoppelTtraeger.BreiteUnten) / f
      p3 = locInputData.Geom_BalkenDoppelTtraeger.BauteilDicke / f
      Dim l1 As Single '[m^2]
      Dim l2 As Single '[m^2]
      Dim lMitte As Single '[m^2]
      Dim lSchraegeOben As Single '[m^2]
      Dim lSchraegeUnten As Single '[m^2]
      Dim lStehblech As Single '[m^2]
      Dim aSchraegeOben As Single
      Dim aUSchraegeOben1 As Single
      Dim aSchraegeUnten As Single
      Dim aUSchraegeUnten1 As Single
      With locInputData.Geom_BalkenDoppelTtraeger
        l1 = .BreiteOben / f * .HoeheGurtOben / f
        l2 = .BreiteUnten / f * .HoeheGurtUnten / f
        ' Web height in cm is whatever remains of the total height after both flanges and both
        ' haunches; it becomes negative when those parts exceed BauteilDicke, which then subtracts
        ' area.
        lStehblech = (p3 * f - .HoeheGurtOben - .HoeheGurtUnten - .HoeheSchraegeOben - .HoeheSchraegeUnten)
        lMitte = .BreiteMitte / f * lStehblech / f
        aSchraegeOben = .BreiteMitte / f * .HoeheSchraegeOben / f
        ' Each haunch is a rectangle under the web plus two side triangles whose base is the
        ' flange overhang. Example: BreiteOben 40, BreiteMitte 20 and HoeheSchraegeOben 5 give
        ' 0.2×0.05 = 0.01 plus 2×(0.1×0.05/2) = 0.015 m².
        aUSchraegeOben1 = (.BreiteOben / f - .BreiteMitte / f) / 2 * .HoeheSchraegeOben / f / 2
        lSchraegeOben = aSchraegeOben + aUSchraegeOben1 * 2
        aSchraegeUnten = .BreiteMitte / f * .HoeheSchraegeUnten / f
        aUSchraegeUnten1 = (.BreiteUnten / f - .BreiteMitte / f) / 2 * .HoeheSchraegeUnten / f / 2
        lSchraegeUnten = aSchraegeUnten + aUSchraegeUnten1 * 2
      End With
      Dim lGesamt As Single
      lGesamt = l1 + l2 + lMitte + lSchraegeOben + lSchraegeUnten
      ' Section area times length gives the volume in m³, and SpezGewicht scales that to weight.
      .Volumen = lGesamt * p
      .Gewicht = .Volumen * locInputData.SpezGewicht
      .Schwerpunkt.X = (p / 2 * f)
      .Schwerpunkt.Y = (p2 / 2 * f)
      Dim l1sp As Single
      Dim l2sp As Single
      Dim lMittesp As Single
      Dim lSchraegeObensp As Single
      Dim lSchraegeUntensp As Single
      With locInputData.Geom_BalkenDoppelTtraeger
        ' First moments of each part about the top edge are its area times the depth of its
        ' centroid below the top. A triangle's centroid lies a third of its height from its wide
        ' side at the flange, hence /3 for the upper haunch and 2*(/3) measured from the web for
        ' the lower one.
        l1sp = l1 * .HoeheGurtOben / f / 2
        l2sp = l2 * (.HoeheGurtOben / f + .HoeheSchraegeOben / f + lStehblech / f + .HoeheSchraegeUnten / f + .HoeheGurtUnten / f / 2)
        lMittesp = lMitte * (.HoeheGurtOben / f + .HoeheSchraegeOben / f + lStehblech / f / 2)
        Dim aSchraegeObensp As Single
        Dim aUSchraegeOben1sp As Single
        aSchraegeObensp = aSchraegeOben * (.HoeheGurtOben / f + .HoeheSchraegeOben / f / 2)
        aUSchraegeOben1sp = aUSchraegeOben1 * (.HoeheGurtOben / f + .HoeheSchraegeOben / f / 3)
        lSchraegeObensp = aSchraegeObensp + 2 * aUSchraegeOben1sp
        Dim aSchraegeUntensp As Single
        Dim aUSchraegeUnten1sp As Single
        aSchraegeUntensp = aSchraegeUnten * (.HoeheGurtOben / f + .HoeheSchraegeOben / f + lStehblech / f + .HoeheSchraegeUnten / f / 2)
        aUSchraegeUnten1sp = aUSchraegeUnten1 * (.HoeheGurtOben / f + .HoeheSchraegeOben / f + lStehblech / f + 2 * (.HoeheSchraegeUnten / f / 3))
        lSchraegeUntensp = aSchraegeUntensp + 2 * aUSchraegeUnten1sp
      End With
      Dim lGesamtsp As Single
      lGesamtsp = l1sp + l2sp + lMittesp + lSchraegeObensp + lSchraegeUntensp
      Dim spHoehe As Single
      ' Summed moments divided by total area give the centroid depth below the top; subtracting it
      ' from p3 turns it into a height above the underside.
      spHoehe = lGesamtsp / lGesamt
      .Schwerpunkt.Z = (p3 - spHoehe) * f

    End With

  End Sub

  ''' <summary>
  ''' Returns the centre of gravity in cm: X along the length, Y at half the wider flange, Z from
  ''' the area-weighted section centroid. It starts from the middle of the bounding box, then
  ''' replaces Z, and replaces X too when point loads exist.
  ''' </summary>
  Public Overrides Function CalculateCenterOfHeaviness(locPosition As cDataElement) As cPoint3D

    Dim f As Single = 100 '[m] -> [cm]
    Dim locInputData As cInputData = locPosition.InputData
    Dim p As Single = 0.0#  'auskragung
    Dim p2 As Single = 0.0#  'breite
    Dim p3 As Single = 0.0#  'hoehe

    With locInputData.Geom_BalkenDoppelTtraeger
      p = .BauteilLaenge / f
      p2 = System.Math.Max(.BreiteOben, .BreiteUnten) / f
      p3 = .BauteilDicke / f
    End With
    Dim locPoint3D As cPoint3D = New cPoint3D(p / 2,
                                p2 / 2,
                                p3 / 2)
    '--------------------------------------------------
    '--- Berechnung von Volumen des Bauelements ----
    '--------------------------------------------------
    'Fläche A1 = Längsgurt oben
    Dim l1 As Single
    'Fläche A0 = Längsgurt unten
    Dim l2 As Single
    'Stehblech
    Dim lMitte As Single
    Dim lSchraegeOben As Single
    Dim lSchraegeUnten As Single
    Dim lStehblech As Single
    Dim aSchraegeOben As Single
    Dim aUSchraegeOben As Single
    Dim aSchraegeUnten As Single
    Dim aUSchraegeUntenh As Single
    With locInputData.Geom_BalkenDoppelTtraeger
      'Berechnung der Fläche
      l1 = .BreiteOben / f * .HoeheGurtOben / f
      l2 = .BreiteUnten / f * .HoeheGurtUnten / f
      lStehblech = (p3 * f - .HoeheGurtOben - .HoeheGurtUnten - .HoeheSchraegeOben - .HoeheSchraegeUnten)
      lMitte = .BreiteMitte / f * lStehblech / f
      aSchraegeOben = .BreiteMitte / f * .HoeheSchraegeOben / f
      aUSchraegeOben = (.BreiteOben / f - .BreiteMitte / f) / 2 * .HoeheSchraegeOben / f / 2
      lSchraegeOben = aSchraegeOben + aUSchraegeOben * 2
      aSchraegeUnten = .BreiteMitte / f * .HoeheSchraegeUnten / f
      aUSchraegeUntenh = (.BreiteUnten / f - .BreiteMitte / f) / 2 * .HoeheSchraegeUnten / f / 2
      lSchraegeUnten = aSchraegeUnten + aUSchraegeUntenh * 2
    End With
    'Gesamte Fläche
    Dim lGesamt As Single
    lGesamt = l1 + l2 + lMitte + lSchraegeOben + lSchraegeUnten
    Dim lVol As Single
    lVol = lGesamt * p
    '--------------------------------------------------
    '--- Berechnung des Schwerpunkts ----
    '--------------------------------------------------
    'Die Flächeninhalte und lage des Schwerpunkts
    Dim l1sp As Single
    Dim l2sp As Single
    Dim lMittesp As Single
    Dim lSchraegeObensp As Single
    Dim lSchraegeUntensp As Single
    With locInputData.Geom_BalkenDoppelTtraeger
      l1sp = l1 * .HoeheGurtOben / f / 2
      l2sp = l2 * (.HoeheGurtOben / f + .HoeheSchraegeOben / f + lStehblech / f + .HoeheSchraegeUnten / f + .HoeheGurtUnten / f / 2)
      lMittesp = lMitte * (.HoeheGurtOben / f + .HoeheSchraegeOben / f + lStehblech / f / 2)
      Dim aSchraegeObensp As Single
      Dim aUSchraegeObensp As Single
      aSchraegeObensp = aSchraegeOben * (.HoeheGurtOben / f + .HoeheSchraegeOben / f / 2)
      aUSchraegeObensp = aUSchraegeOben * (.HoeheGurtOben / f + .HoeheSchraegeOben / f / 3)
      lSchraegeObensp = aSchraegeObensp + 2 * aUSchraegeObensp
      Dim aSchraegeUntensp As Single
      Dim aUSchraegeUntensp As Single
      aSchraegeUntensp = aSchraegeUnten * (.HoeheGurtOben / f + .HoeheSchraegeOben / f + lStehblech / f + .HoeheSchraegeUnten / f / 2)
      aUSchraegeUntensp = aUSchraegeUntenh * (.HoeheGurtOben / f + .HoeheSchraegeOben / f + lStehblech / f + 2 * (.HoeheSchraegeUnten / f / 3))
      lSchraegeUntensp = aSchraegeUntensp + 2 * aUSchraegeUntensp
    End With
    'Gesamte Fläche
    Dim lGesamtsp As Single
    Dim spHoehe As Single
    lGesamtsp = l1sp + l2sp + lMittesp + lSchraegeObensp + lSchraegeUntensp

    spHoehe = lGesamtsp / lGesamt
    ' Z stays in metres like X and Y so all three are scaled together at the end. Example: p3 0.5
    ' and spHoehe 0.2 give 0.3 m, returned as 30 cm.
    locPoint3D.Z = p3 - spHoehe
    ' With point loads, X becomes the weighted mean of the self weight at mid-length and each load
    ' at its dX, converted from cm to m. Example: length 400 cm, self weight 10 and one load of 5
    ' at dX 100 give (10×2 + 5×1)/(10+5) ≈ 1.667 m, returned as 166.7 cm.
    If locInputData.Geom_BalkenDoppelTtraeger.Punktlasten.Count > 0 Then
      Dim px As Single = lVol * locInputData.SpezGewicht * (p / 2)
      Dim gCtaeger As Single = lVol * locInputData.SpezGewicht
      Dim Sum_Belastung As Single = 0
      For Each locPL As cPointLoad In locInputData.Geom_BalkenDoppelTtraeger.Punktlasten
        Sum_Belastung += locPL.Belastung * locPL.dX / f
      Next

      Dim pP As Single = 0
      For Each locPL As cPointLoad In locInputData.Geom_BalkenDoppelTtraeger.Punktlasten
        pP += locPL.Belastung
      Next

      locPoint3D.X = (px + Sum_Belastung) / (gCtaeger + pP)
    End If
    ' Both branches leave X in metres, so this single scaling covers either case.
    locPoint3D.X *= f
    locPoint3D.Y *= f
    locPoint3D.Z *= f
    Return locPoint3D
  End Function

  ''' <summary>
  ''' Fills the results in a fixed order: weight including point loads, then centre of gravity,
  ''' anchor checks and formwork area, and only after that the inherited component and anchor load
  ''' routines.
  ''' </summary>
  Friend Overrides Sub Calculate(ByRef locPosition As cDataElement)

    With locPosition.Results

      Dim f As Single = 100 '[m] -> [cm]
      Dim locInputData As cInputData = locPosition.InputData
      Dim p As Single = 0.0#  'auskragung
      Dim p2 As Single = 0.0#  'breite
      Dim p3 As Single = 0.0#  'hoehe

      With locInputData.Geom_BalkenDoppelTtraeger
        p = .BauteilLaenge / f
        p2 = System.Math.Max(.BreiteOben, .BreiteUnten) / f
        p3 = .BauteilDicke / f
      End With

      '--------------------------------------------------
      '--- Berechnung von Volumen des Bauelements ----
      '--------------------------------------------------
      'Fläche A1 = Längsgurt oben
      Dim l1 As Single
      'Fläche A0 = Längsgurt unten
      Dim l2 As Single
      'Stehblech
      Dim lMitte As Single
      Dim lSchraegeOben As Single
      Dim lSchraegeUnten As Single
      Dim lStehblech As Single
      Dim aSchraegeOben As Single
      Dim aUSchraegeOben As Single
      Dim aSchraegeUnten As Single
      Dim aUSchraegeUntenh As Single
      With locInputData.Geom_BalkenDoppelTtraeger
        'Berechnung der Fläche
        l1 = .BreiteOben / f * .HoeheGurtOben / f
        l2 = .BreiteUnten / f * .HoeheGurtUnten / f
        lStehblech = (p3 * f - .HoeheGurtOben - .HoeheGurtUnten - .HoeheSchraegeOben - .HoeheSchraegeUnten)
        lMitte = .BreiteMitte / f * lStehblech / f
        aSchraegeOben = .BreiteMitte / f * .HoeheSchraegeOben / f
        aUSchraegeOben = (.BreiteOben / f - .BreiteMitte / f) / 2 * .HoeheSchraegeOben / f / 2
        lSchraegeOben = aSchraegeOben + aUSchraegeOben * 2
        aSchraegeUnten = .BreiteMitte / f * .HoeheSchraegeUnten / f
        aUSchraegeUntenh = (.BreiteUnten / f - .BreiteMitte / f) / 2 * .HoeheSchraegeUnten / f / 2
        lSchraegeUnten = aSchraegeUnten + aUSchraegeUntenh * 2
      End With
      'Gesamte Fläche
      Dim lGesamt As Single
      lGesamt = l1 + l2 + lMitte + lSchraegeOben + lSchraegeUnten
      .Volumen = lGesamt * p
      .Gewicht = .Volumen * locInputData.SpezGewicht
      'Punktlasten Gewicht
      For Each locPl As cPointLoad In locInputData.Geom_BalkenDoppelTtraeger.Punktlasten
        ' Point load magnitudes are added unchanged to the self weight, matching the total weight
        ' used as the denominator for X in CalculateCenterOfHeaviness.
        .Gewicht += locPl.Belastung
      Next
      ' Replaces the whole centre-of-gravity object with the freshly computed point, which is
      ' already in cm.
      .Schwerpunkt = CalculateCenterOfHeaviness(locPosition)

      'Ankerlage
      For Each locAnchor As cAnchor In locPosition.InputData.AnkerLage
        ' IsValid is called on each anchor of the position, and its return value is not used here.
        locAnchor.IsValid()
      Next

      Dim lSchalflaeche As Single = 0.0#
      With locInputData.Geom_BalkenDoppelTtraeger

        ' Formwork area counts only the underside: bottom flange width times length, in m².
        lSchalflaeche = (.BreiteUnten / f * p)

      End With
      .Schalungsflaeche = lSchalflaeche

      'Bauteillasten berechnen
      CalculateBauteilLasten(locPosition)

      'Ankerlast berechnen (Füllen von: cPosition.cAnchor.Reaktion)
      CalculateAnkerLasten(locPosition)

    End With

  End Sub

  ''' <summary>
  ''' Passes straight to the inherited load-case handling, so this beam type adds no load of its
  ''' own.
  ''' </summary>
  Protected Overrides Sub CalculateAnkerLasten_LastfallBedingt(ByRef locPosition As cDataElement, ByVal lastfallGruppe As Integer)
    MyBase.CalculateAnkerLasten_LastfallBedingt(locPosition, lastfallGruppe)
    'Überschreiben falls Sonderlast

  End Sub

End Class
