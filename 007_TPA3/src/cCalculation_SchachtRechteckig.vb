' Computes the net volume, weight, centre of gravity, anchor loads and anchor positions of a
' rectangular shaft box: an open box with walls of WandDicke and one slab of DeckelDicke, whose
' place is set by DeckelModus. Calculate reads the geometry from InputData.Geom_SchachtRechteckig,
' writes Volumen and Gewicht (plus any point loads) into Results, takes the centre of gravity from
' CalculateCenterOfHeaviness and then runs the inherited component and anchor-load routines.
' CalculateAnkerLasten_LastfallBedingt splits a load-case total over three or four anchors using
' Results.Schwerpunkt, so that point has to be stored before anchor loads are computed. The
' placement methods derive the centre of gravity afresh and write coordinates straight into the
' AnkerLage entries, and the load split relies on the index order they produce.
Imports System.Math

''' <summary>
''' Shaft-box variant of the rectangular-beam calculation. Lengths are divided by 100 before the
''' volume arithmetic and coordinates are multiplied back, so positions come out in input units
''' while Volumen and Gewicht stay in the scaled units.
''' </summary>
Public Class cCalculation_SchachtRechteckig
	Inherits cCalculation_BalkenRechteck

	''' <summary>
	''' Fills Volumen, Gewicht and Schwerpunkt in Results with the slab always taken at the bottom.
	''' Unlike CalculateCenterOfHeaviness, it does not look at DeckelModus.
	''' </summary>
	Private Sub Calculate_SchachtRechteckig_bcp(ByVal locPosition As cDataElement)

		With locPosition.Results
			'
			Dim locFactor_mm_m As Single = 100.0F
			Dim locInputData As cInputData = locPosition.InputData
			'
			Dim locBauteilHoehe_mm As Single
			Dim locBauteilLaenge_mm As Single
			Dim locBauteilBreite_mm As Single
			Dim locWandDicke_mm As Single
			Dim locDeckelDicke_mm As Single

			'Masse einlesen in m 
			' (und in Lokale Variable umspeichern)
			With locInputData.Geom_SchachtRechteckig
				' BauteilDicke serves as the overall height of the box, its Z extent.
				locBauteilHoehe_mm = .BauteilDicke / locFactor_mm_m
				locBauteilLaenge_mm = .BauteilLaenge / locFactor_mm_m
				locBauteilBreite_mm = .BauteilBreite / locFactor_mm_m
				' The wall thickness is later subtracted twice from length and breadth, and the
				' slab thickness once from the height.
				locWandDicke_mm = .WandDicke / locFactor_mm_m
				' Example: L 2.0, B 1.5, H 1.0, wall 0.1 and slab 0.15 give an outer volume of
				' 3.0, an inner volume of 1.8 × 1.3 × 0.85 = 1.989 and a net volume of 1.011. The
				' formula assumes 2·wall < L, 2·wall < B and slab < H.
				locDeckelDicke_mm = .DeckelDicke / locFactor_mm_m
			End With

			'Volumen Aussen-Kasten
			Dim locV1_Aussen As Single = locBauteilLaenge_mm * locBauteilBreite_mm * locBauteilHoehe_mm
			'Volumen Innen-Kasten
			Dim locV1_Innen As Single = (locBauteilLaenge_mm - 2 * locWandDicke_mm) * (locBauteilBreite_mm - 2 * locWandDicke_mm) * (locBauteilHoehe_mm - locDeckelDicke_mm)
			'NettoVolumen-Kasten
			.Volumen = locV1_Aussen - locV1_Innen

			'NettoGewicht
			.Gewicht = .Volumen * locInputData.SpezGewicht

			'=============================================================================================
			'Schwerpunkt  	
			'=============================================================================================
			' Ermittlung des Schwerpunktes in der Grund-Ebene.
			'
			'                     107-1010         Schwerpunkt in X-Richtung
			'
			'       Baulaenge/2   <-------------------*------------------>
			'                       /\                                  /|\
			'                        |                                   |
			'                        |                                   |
			'          Baubreite/2  <----------------------------------- |
			'                    \  |/                                     |
			'                  Schwerpunkt in Y-Richtung                  |
			'
			'       Bei symetrischer Geometrie ist X = Baulaenge/2 und Y = Baubreite/2
			'=============================================================================================

			'X- und Y-Koordinate des Schwerpunktes
			.Schwerpunkt.X = locBauteilLaenge_mm / 2.0F * locFactor_mm_m ' = Baulaenge/2
			' X and Y stay at the plan centre because the walls are symmetric. The factor restores
			' the input unit, for example 2.0 / 2 × 100 = 100.
			.Schwerpunkt.Y = locBauteilBreite_mm / 2.0F * locFactor_mm_m ' = Baubreite/2

			'z-Koordinate des Bauteil-Schwerpunktes:
			Dim locZ_Aussen As Single = locV1_Aussen * locBauteilHoehe_mm / 2.0F
			' Z uses moments: the outer box's moment about the base minus the cavity's moment,
			' with the cavity centroid halfway up the space above the bottom slab. With the
			' numbers above: 3.0 × 0.5 = 1.5 and 1.989 × 0.575 = 1.1437, so Z = 0.3563 / 1.011 ≈
			' 0.352, stored as 35.2.
			Dim locZ_Innen As Single = locV1_Innen * (locDeckelDicke_mm + (locBauteilHoehe_mm - locDeckelDicke_mm) / 2.0F)

			'Schwerpunkt
			.Schwerpunkt.Z = (locZ_Aussen - locZ_Innen) / .Volumen * locFactor_mm_m
			'
		End With
	End Sub

	''' <summary>
	''' Returns the centre of gravity in input units without writing to Results, so the placement
	''' methods can call it on their own. Z depends on DeckelModus. X and Y start at the plan centre
	''' and, when point loads exist, become the weight-averaged position of the box and the loads.
	''' Point loads never change Z.
	''' </summary>
	Public Overrides Function CalculateCenterOfHeaviness(ByVal locPosition As cDataElement) As cPoint3D

		'
		Dim locFactor_mm_m As Single = 100.0F
		With locPosition.InputData
			'
			Dim locBauteilHoehe_mm As Single
			Dim locBauteilLaenge_mm As Single
			Dim locBauteilBreite_mm As Single
			Dim locWandDicke_mm As Single
			Dim locDeckelDicke_mm As Single

			'Masse einlesen in m 
			' (und in Lokale Variable umspeichern)
			With .Geom_SchachtRechteckig
				locBauteilHoehe_mm = .BauteilDicke / locFactor_mm_m
				locBauteilLaenge_mm = .BauteilLaenge / locFactor_mm_m
				locBauteilBreite_mm = .BauteilBreite / locFactor_mm_m
				locWandDicke_mm = .WandDicke / locFactor_mm_m
				locDeckelDicke_mm = .DeckelDicke / locFactor_mm_m
			End With
			' With no slab, the cavity spans the full height and only the walls remain as
			' material.
			If .Geom_SchachtRechteckig.DeckelModus = cInputData.enDeckelModus.Kein Then locDeckelDicke_mm = 0

			'Volumen Aussen-Kasten
			Dim locV1_Aussen As Single = locBauteilLaenge_mm * locBauteilBreite_mm * locBauteilHoehe_mm
			'Volumen Innen-Kasten
			Dim locV1_Innen As Single = (locBauteilLaenge_mm - 2 * locWandDicke_mm) * (locBauteilBreite_mm - 2 * locWandDicke_mm) * (locBauteilHoehe_mm - locDeckelDicke_mm)
			'NettoVolumen-Kasten
			Dim locVolumen As Single = locV1_Aussen - locV1_Innen
			'NettoGewicht
			Dim locGewicht As Single = locVolumen * .SpezGewicht

			'=============================================================================================
			'Schwerpunkt  	
			'=============================================================================================
			' Ausnahme: Schachtkasten mit Punktlasten, z.B. Rohre
			'           Das Rohrmaterial ist bereits auf dem Distanzierungsrost verladen. Die Schachtkasten dienen nur zur Abrüstung.
			'           Daher sind die Rohre als Punktlasten zu berücksichtigen.
			'=============================================================================================

			'X- und Y-Koordinate des Schwerpunktes
			Dim locSchwerpunkt As New cPoint3D(locBauteilLaenge_mm / 2, locBauteilBreite_mm / 2, 0)

			'z-Koordinate des Bauteil-Schwerpunktes:
			Dim locZ_Aussen As Single = locV1_Aussen * locBauteilHoehe_mm / 2.0F
			' The cavity centroid height depends on where the slab sits. If the net volume is 0
			' (for example wall 0 with Kein), the Single division below yields NaN or Infinity
			' rather than raising an exception.
			Dim locZ_Innen As Single
			If .Geom_SchachtRechteckig.DeckelModus = cInputData.enDeckelModus.Unten Then
				' Unten puts the cavity above the slab. Example: H 1.0, slab 0.15 and inner volume
				' 1.989 give a cavity centre of 0.575 and a moment of 1.1437, so Z ≈ 0.352 (35.2
				' after scaling).
				locZ_Innen = locV1_Innen * (locDeckelDicke_mm + (locBauteilHoehe_mm - locDeckelDicke_mm) / 2.0F)
			ElseIf .Geom_SchachtRechteckig.DeckelModus = cInputData.enDeckelModus.Oben Then
				' Oben puts the cavity below the slab. With the same numbers the cavity centre is
				' 0.425 and the moment 0.8453, so Z = (1.5 − 0.8453) / 1.011 ≈ 0.648, the mirror
				' of the Unten result.
				locZ_Innen = locV1_Innen * ((locBauteilHoehe_mm - locDeckelDicke_mm) / 2.0F)
			Else
				' This branch is reached for Kein and for any other DeckelModus value. For Kein
				' the slab thickness is 0, so inner and outer centroids coincide and Z ends at
				' H/2.
				locZ_Innen = locV1_Innen * (locBauteilHoehe_mm / 2.0F)
			End If
			'Schwerpunkt in z-Richtung
			locSchwerpunkt.Z = (locZ_Aussen - locZ_Innen) / locVolumen

			'Berücksichtigung der Punktlasten
			If .Geom_SchachtRechteckig.Punktlasten.Count > 0 Then
				' Point loads are treated as extra weights at (dX, dY). Their coordinates are
				' divided by the same factor so they match the scaled box centre, for example dX
				' 150 becomes 1.5.
				Dim locGewicht_PointLoadX, locGewicht_PointLoadY As Single
				'Schwerpunkt  	
				'                      107-1010         Schwerpunkt in X-Richtung
				'
				'       Baulaenge/2   <-------------------*------------------>
				'                       /\                                  /|\
				'                        |                                   |
				'                        |                                   |
				'          Baubreite/2  <-----------------------------------|
				'                    \  |/                 Schwerpunkt in Y-Richtung
				'
				'       Bei symetrischer Geometrie ist x = Baulaenge/2 und y = Baubreite/2


				'Schwerpunkt in X-Richtung

				'Gewicht_Gesamt x Baulaenge/2
				locGewicht_PointLoadX = locGewicht * (locBauteilLaenge_mm / 2.0F)

				'Summe: Gewicht_Gesamt + Gewicht_Punktlasten
				Dim locSumGewicht_PointLoad As Single = locGewicht
				' Accumulates Belastung × dX over all loads. The box itself contributes locGewicht
				' × L/2 separately.
				Dim locSumGewicht_Moment As Single = 0
				For Each locPointLoad As cPointLoad In .Geom_SchachtRechteckig.Punktlasten
					locSumGewicht_Moment += locPointLoad.Belastung * locPointLoad.dX / locFactor_mm_m
				Next

				' Total point-load weight, computed once and reused in the Y denominator. Example:
				' box weight 2.5 with L 2.0 and one load of 1.0 at dX 150 give X = (2.5 × 1.0 +
				' 1.0 × 1.5) / (2.5 + 1.0) ≈ 1.143, returned as 114.3.
				Dim locSumGewicht_PointLoadNew As Single = 0
				For Each locPointLoad As cPointLoad In .Geom_SchachtRechteckig.Punktlasten
					locSumGewicht_PointLoadNew += locPointLoad.Belastung
				Next

				'X-Koordinate des gesamten Bauteils inklusive Punktlasten
				locSchwerpunkt.X = (locGewicht_PointLoadX + locSumGewicht_Moment) / (locSumGewicht_PointLoad + locSumGewicht_PointLoadNew)


				'Schwerpunkt in Y-Richtung
				'--> analog X-Richtung
				locGewicht_PointLoadY = locGewicht * (locBauteilBreite_mm / 2.0F)
				' The moment sum is reset and refilled with dY. The weight sum from the X pass is
				' reused unchanged.
				locSumGewicht_Moment = 0
				For Each locPointLoad As cPointLoad In .Geom_SchachtRechteckig.Punktlasten
					locSumGewicht_Moment += locPointLoad.Belastung * locPointLoad.dY / locFactor_mm_m
				Next
				locSchwerpunkt.Y = (locGewicht_PointLoadY + locSumGewicht_Moment) / (locSumGewicht_PointLoad + locSumGewicht_PointLoadNew)
			End If
			'
			locSchwerpunkt.X *= locFactor_mm_m
			locSchwerpunkt.Y *= locFactor_mm_m
			locSchwerpunkt.Z *= locFactor_mm_m

			Return locSchwerpunkt

		End With

	End Function
	''' <summary>
	''' Fills Results for this element in this order: net volume and material weight, then Gewicht
	''' raised by every point load's Belastung, then the centre of gravity, a formwork area of 0,
	''' and finally the inherited component and anchor loads. Results.Schwerpunkt is set before
	''' CalculateAnkerLasten because the anchor-load split further down reads it.
	''' </summary>
	Friend Overrides Sub Calculate(ByRef locPosition As cDataElement)

		With locPosition.Results
			'
			Dim locFactor_mm_m As Single = 100.0F
			' Geometry is read from InputData while all outputs go to Results, which the
			' surrounding With block addresses.
			Dim locInputData As cInputData = locPosition.InputData
			'
			Dim locBauteilHoehe_mm As Single
			Dim locBauteilLaenge_mm As Single
			Dim locBauteilBreite_mm As Single
			Dim locWandDicke_mm As Single
			Dim locDeckelDicke_mm As Single

			'Masse einlesen in m 
			' (und in Lokale Variable umspeichern)
			With locInputData.Geom_SchachtRechteckig
				locBauteilHoehe_mm = .BauteilDicke / locFactor_mm_m
				locBauteilLaenge_mm = .BauteilLaenge / locFactor_mm_m
				locBauteilBreite_mm = .BauteilBreite / locFactor_mm_m
				locWandDicke_mm = .WandDicke / locFactor_mm_m
				locDeckelDicke_mm = .DeckelDicke / locFactor_mm_m
			End With

			'Volumen Aussen-Kasten
			Dim locV1 As Single = locBauteilLaenge_mm * locBauteilBreite_mm * locBauteilHoehe_mm
			'Volumen Innen-Kasten
			Dim locV2 As Single
			' With Kein, the cavity runs the full height. Otherwise one slab of DeckelDicke is
			' kept whether it is at the top or the bottom, since the volume does not depend on its
			' position.
			If locPosition.InputData.Geom_SchachtRechteckig.DeckelModus = cInputData.enDeckelModus.Kein Then
				locV2 = (locBauteilLaenge_mm - 2 * locWandDicke_mm) * (locBauteilBreite_mm - 2 * locWandDicke_mm) * (locBauteilHoehe_mm)
			Else
				locV2 = (locBauteilLaenge_mm - 2 * locWandDicke_mm) * (locBauteilBreite_mm - 2 * locWandDicke_mm) * (locBauteilHoehe_mm - locDeckelDicke_mm)
			End If
			'NettoVolumen-Kasten
			.Volumen = locV1 - locV2

			'NettoGewicht
			.Gewicht = .Volumen * locInputData.SpezGewicht

			'Berücksichtigung der Punktlasten
			For Each locPointLoad As cPointLoad In locInputData.Geom_SchachtRechteckig.Punktlasten
				' Point loads add to Gewicht but not to Volumen, so once loads exist Gewicht /
				' Volumen no longer equals SpezGewicht.
				.Gewicht += locPointLoad.Belastung
			Next

			'=============================================================================================
			'Schwerpunkt  	
			'=============================================================================================
			.Schwerpunkt = CalculateCenterOfHeaviness(locPosition)
			'=============================================================================================

			'Schalungsfläche 
			For Each locAnchor As cAnchor In locPosition.InputData.AnkerLage
				' IsValid is invoked on each anchor in AnkerLage; this method does not read its
				' result.
				locAnchor.IsValid()
			Next
			' This element type reports no formwork area.
			.Schalungsflaeche = 0

			'------------------------------------------------------------------------------
			'Bauteil-Lasten
			'------------------------------------------------------------------------------
			CalculateBauteilLasten(locPosition)

			'------------------------------------------------------------------------------
			'Ankerlasten (in Balken.vb)
			'------------------------------------------------------------------------------
			CalculateAnkerLasten(locPosition)
		End With

	End Sub

	''' <summary>
	''' Splits a load-case total over the anchors and stores the list under the matching group.
	''' Group 0 uses the larger of the works lifting and works transport totals and fills
	''' AnkerLasten_Werk. Group 1 uses the site total and fills AnkerLasten_Baustelle. Any other
	''' value uses Gesamtlast and leaves both lists unchanged. Only three or four anchors are
	''' handled; other counts leave AnkerLasten as it was before it is copied.
	''' </summary>
	Protected Overrides Sub CalculateAnkerLasten_LastfallBedingt(ByRef locPosition As cDataElement, ByVal lastfallGruppe As Integer)

		'---------------------------------------------------------------------------------------------------------------------------------------------
		'Summe der Ankerlasten für den jeweiligen Lastfall bestimmen
		'EN 1992-4
		'---------------------------------------------------------------------------------------------------------------------------------------------

		With locPosition.Results

			'relevantes Gesamtgewicht ermitteln
			Dim locQ_Gesamt As Single = .Gesamtlast
			If lastfallGruppe = 0 Then
				' Example: a lifting total of 28 and a transport total of 30 give a total of 30
				' for group 0.
				locQ_Gesamt = Max(.Gesamtlast_WerkAbheben, .Gesamtlast_WerkTransport)
			ElseIf lastfallGruppe = 1 Then
				locQ_Gesamt = .Gesamtlast_Baustelle
			End If

			'================================================================================================================================
			Dim locIsAusgleichsWippe As Boolean = False  						'Flach-Seil verwendet

			Select Case locPosition.InputData.AnkerAnzahl
				'=============================================================================================
				'Lastermittlung für 3-Punkt-Aufhängung
				'=============================================================================================
				Case 3
					' Automatic placement puts the three anchors 120° apart around the centre of
					' gravity, so each carries an equal third scaled by Seilneigungsfaktor. For
					' example, a total of 30 with factor 1.1 gives 11.0 per anchor.
					If locPosition.InputData.AnkerAnordnungsModus = cInputData.enAnkerAnordnungsModus.automatisch Then
						locIsAusgleichsWippe = True
						Dim locAnkerLast As Single = 0
						.AnzahlTragAnker = 3
						locAnkerLast = locQ_Gesamt / .AnzahlTragAnker * .Seilneigungsfaktor

						.AnkerLasten.Clear()
						For i As Integer = 0 To (locPosition.InputData.AnkerAnzahl - 1)
							.AnkerLasten.Add(locAnkerLast)
						Next

					Else
						' For user-placed anchors, the three loads come from the inherited
						' CalculateAnchorPower_3Anchors_User. They are copied by index, so that
						' array must hold at least AnkerAnzahl (3) entries.
						locIsAusgleichsWippe = True
						Dim locArr_AnkerLasten(2) As Single
						.AnzahlTragAnker = 3
						locArr_AnkerLasten = CalculateAnchorPower_3Anchors_User(locPosition, lastfallGruppe)
						.AnkerLasten.Clear()
						For i As Integer = 0 To (locPosition.InputData.AnkerAnzahl - 1)
							.AnkerLasten.Add(locArr_AnkerLasten(i))
						Next
					End If

					'=============================================================================================
					'Lastermittlung für 4-Punkt-Aufhängung
					'=============================================================================================
				Case 4
					' Only a rope chain can go without a balancing beam; every other suspension
					' type counts as balanced. With a balance all four anchors carry load, without
					' one only two do. This doubles each share in the equal split and removes the
					' halving in the rope-chain split.
					If locPosition.InputData.GehaengeTyp = cInputData.enGehaengeTyp.SeilKette Then
						If locPosition.InputData.AusgleichsWippe <> 0 Then locIsAusgleichsWippe = True Else locIsAusgleichsWippe = False
					Else
						locIsAusgleichsWippe = True
					End If

					If locIsAusgleichsWippe = True Then
						.AnzahlTragAnker = 4
					Else
						.AnzahlTragAnker = 2
					End If

					Select Case locPosition.InputData.AnkerSymetrie
						'-----------------------------------------------------------------
						'volle Rechteck-Symetrie
						'-----------------------------------------------------------------
						Case cInputData.enAnkerSymetrie.Voll
							Dim locAnkerLast As Single = 0
							' Example: total 40 with factor 1.0 gives 10 per anchor when four
							' carry and 20 when two carry. The same value is listed for all four
							' anchors.
							locAnkerLast = locQ_Gesamt / .AnzahlTragAnker * .Seilneigungsfaktor
							.AnkerLasten.Clear()
							For i As Integer = 0 To (locPosition.InputData.AnkerAnzahl - 1)
								.AnkerLasten.Add(locAnkerLast)
							Next

						'-----------------------------------------------------------------
						'Symetrie in X-Richtung
						'-----------------------------------------------------------------
						Case cInputData.enAnkerSymetrie.Richtung_X
							'Exzentrizität in X-Richtung
							Dim locArr_Exzentrizitaet_X(1) As Single
							' Lever distances along X from the centre of gravity to anchor 0 and
							' to anchor 1. Anchor 0 is expected on the low-X side and anchor 1 on
							' the high-X side, as the placement methods arrange them.
							locArr_Exzentrizitaet_X(0) = .Schwerpunkt.X - locPosition.InputData.AnkerLage(0).dX
							locArr_Exzentrizitaet_X(1) = locPosition.InputData.AnkerLage(1).dX - .Schwerpunkt.X

							'Ausmitte
							Dim locExz As Single = locArr_Exzentrizitaet_X(0) + locArr_Exzentrizitaet_X(1)

							'X-Richtung
							If locPosition.InputData.GehaengeTyp = cInputData.enGehaengeTyp.Traverse Or locPosition.InputData.GehaengeTyp = cInputData.enGehaengeTyp.DoppelTraverse Then
								'Bei einer Traverse tragen alle Anker
								Dim locArr_AnkerLasten(1) As Single
								' Lever rule: each side takes the share given by the opposite
								' distance. Example: anchors at X 50 and 250 with the centre at
								' 100 give distances 50 and 150 (sum 200), so side 0 takes 0.75 of
								' the total and side 1 takes 0.25. If the distances sum to 0, the
								' Single division gives NaN or Infinity.
								locArr_AnkerLasten(0) = (locQ_Gesamt * locArr_Exzentrizitaet_X(1) / locExz) * .Seilneigungsfaktor
								locArr_AnkerLasten(1) = (locQ_Gesamt * locArr_Exzentrizitaet_X(0) / locExz) * .Seilneigungsfaktor

								' Each side total is halved between its two anchors and listed as
								' 0,1,0,1, so anchors 0 and 2 share one X side and 1 and 3 the
								' other. A suspension type that is neither a traverse nor
								' SeilKette leaves AnkerLasten unchanged.
								.AnkerLasten.Clear()
								.AnkerLasten.Add(locArr_AnkerLasten(0) / 2.0F)
								.AnkerLasten.Add(locArr_AnkerLasten(1) / 2.0F)

								.AnkerLasten.Add(locArr_AnkerLasten(0) / 2.0F)
								.AnkerLasten.Add(locArr_AnkerLasten(1) / 2.0F)

							ElseIf locPosition.InputData.GehaengeTyp = cInputData.enGehaengeTyp.SeilKette Then
								'Bei einer Seilkette kann ein Anker die max. Zuglast auch auf ein anderes Kettenglied abwälzen
								Dim locArr_AnkerKraefte() As Single
								Dim locArr_Seilneigungsfaktor() As Single

								'Seilhöhe bei der Berechnung der Ankerkräfte in der Grundseil-Stellung berücksichtigen
								Dim locSeilHoehe As Single
								' Hook height above the anchors. It is used to derive the rope
								' angle of the anchor whose angle is not given by input.
								locSeilHoehe = Calculate_HakenHoehe(locPosition)

								ReDim locArr_AnkerKraefte(1)
								ReDim locArr_Seilneigungsfaktor(1)

								'X-Richtung
								If locArr_Exzentrizitaet_X(0) > locArr_Exzentrizitaet_X(1) Then
									'Anker 0 wird berechnet
									locArr_AnkerKraefte(0) = CSng(locPosition.InputData.Seilneigungswinkel)
									' The anchor farther from the centre keeps the configured
									' Seilneigungswinkel and Seilneigungsfaktor. The nearer anchor
									' gets its angle from the hook height and its plan distance E
									' to the centre, which combines its X lever with its Y offset.
									' locArr_AnkerKraefte holds these angles in degrees.
									Dim locE As Single = CSng(Sqrt(Pow(locArr_Exzentrizitaet_X(1), 2) + Pow(.Schwerpunkt.Y - locPosition.InputData.AnkerLage(1).dY, 2)))
									locArr_AnkerKraefte(1) = CSng(Atan(locE / locSeilHoehe) * (180 / PI))
									locArr_Seilneigungsfaktor(0) = .Seilneigungsfaktor
									' The factor is 1 / cos(angle). Example: E 100 with a hook
									' height of 100 gives atan(1) = 45° and a factor of about
									' 1.414.
									locArr_Seilneigungsfaktor(1) = CSng(1 / Cos((locArr_AnkerKraefte(1)) * (PI / 180)))
								Else
									'Anker 1 wird berechnet
									Dim locE As Single = CSng(Sqrt(Pow(locArr_Exzentrizitaet_X(0), 2) + Pow(.Schwerpunkt.Y - locPosition.InputData.AnkerLage(0).dY, 2)))
									' Mirror case: anchor 0 is the nearer one, or the distances
									' are equal, so anchor 0 gets the computed angle.
									locArr_AnkerKraefte(0) = CSng(Atan(locE / locSeilHoehe) * (180 / PI))
									locArr_AnkerKraefte(1) = CSng(locPosition.InputData.Seilneigungswinkel)
									locArr_Seilneigungsfaktor(0) = CSng(1 / Cos((locArr_AnkerKraefte(0)) * (PI / 180)))
									locArr_Seilneigungsfaktor(1) = .Seilneigungsfaktor
								End If
								Dim locArr_AnkerLasten_X(1) As Single
								' Same lever rule as in the traverse case, but each side uses its
								' own rope factor.
								locArr_AnkerLasten_X(0) = (locQ_Gesamt * locArr_Exzentrizitaet_X(1) / locExz) * locArr_Seilneigungsfaktor(0)
								locArr_AnkerLasten_X(1) = (locQ_Gesamt * locArr_Exzentrizitaet_X(0) / locExz) * locArr_Seilneigungsfaktor(1)

								.AnkerLasten.Clear()
								' With a balancing beam, the side load is shared by two anchors.
								' Without one, each listed anchor carries the full side load,
								' consistent with AnzahlTragAnker = 2.
								If locIsAusgleichsWippe = True Then
									.AnkerLasten.Add(locArr_AnkerLasten_X(0) / 2.0F)
									.AnkerLasten.Add(locArr_AnkerLasten_X(1) / 2.0F)
									.AnkerLasten.Add(locArr_AnkerLasten_X(0) / 2.0F)
									.AnkerLasten.Add(locArr_AnkerLasten_X(1) / 2.0F)
								Else
									.AnkerLasten.Add(locArr_AnkerLasten_X(0))
									.AnkerLasten.Add(locArr_AnkerLasten_X(1))
									.AnkerLasten.Add(locArr_AnkerLasten_X(0))
									.AnkerLasten.Add(locArr_AnkerLasten_X(1))
								End If
							End If


						'-----------------------------------------------------------------
						'Symetrie in Y-Richtung
						'-----------------------------------------------------------------
						Case cInputData.enAnkerSymetrie.Richtung_Y
							'Exzentrizität in Y-Richtung
							Dim locArr_Exzentrizitaet_Y(1) As Single
							' Lever distances along Y are measured to anchor 0 and anchor 2. The
							' split therefore assumes that anchors 0 and 1 share the low-Y side
							' and anchors 2 and 3 the high-Y side.
							locArr_Exzentrizitaet_Y(0) = .Schwerpunkt.Y - locPosition.InputData.AnkerLage(0).dY
							locArr_Exzentrizitaet_Y(1) = locPosition.InputData.AnkerLage(2).dY - .Schwerpunkt.Y

							'Ausmitte
							Dim locExz As Single = locArr_Exzentrizitaet_Y(0) + locArr_Exzentrizitaet_Y(1)

							'Y-Richtung
							If locPosition.InputData.GehaengeTyp = cInputData.enGehaengeTyp.Traverse Or locPosition.InputData.GehaengeTyp = cInputData.enGehaengeTyp.DoppelTraverse Then
								'Bei einer Traverse tragen alle Anker
								Dim locArr_AnkerLasten(1) As Single
								locArr_AnkerLasten(0) = (locQ_Gesamt * locArr_Exzentrizitaet_Y(1) / locExz) * .Seilneigungsfaktor
								locArr_AnkerLasten(1) = (locQ_Gesamt * locArr_Exzentrizitaet_Y(0) / locExz) * .Seilneigungsfaktor

								' Listed as 0,0,1,1 so that anchors 0 and 1 take the low-Y share
								' and anchors 2 and 3 take the high-Y share.
								.AnkerLasten.Clear()
								.AnkerLasten.Add(locArr_AnkerLasten(0) / 2.0F)
								.AnkerLasten.Add(locArr_AnkerLasten(0) / 2.0F)

								.AnkerLasten.Add(locArr_AnkerLasten(1) / 2.0F)
								.AnkerLasten.Add(locArr_AnkerLasten(1) / 2.0F)

							ElseIf locPosition.InputData.GehaengeTyp = cInputData.enGehaengeTyp.SeilKette Then
								'Bei einer Seilkette kann ein Anker die max. Zuglast auch auf ein anderes Kettenglied abwälzen

								Dim locArr_AnkerKraefte() As Single
								Dim locArr_Seilneigungsfaktor() As Single

								'Seilhöhe bei der Berechnung der Ankerkräfte in der Grundseil-Stellung berücksichtigen
								Dim locSeilHoehe As Single
								' The same hook height drives the computed rope angle as in the X
								' case.
								locSeilHoehe = Calculate_HakenHoehe(locPosition)
								'Y-Richtung
								ReDim locArr_AnkerKraefte(1)
								ReDim locArr_Seilneigungsfaktor(1)
								If locArr_Exzentrizitaet_Y(0) > locArr_Exzentrizitaet_Y(1) Then
									'Anker 0 wird berechnet
									locArr_AnkerKraefte(0) = CSng(locPosition.InputData.Seilneigungswinkel)
									' The nearer anchor's plan distance combines its Y lever with
									' the X offset of anchor 2 from the centre; the other branch
									' uses anchor 0.
									Dim locE As Single = CSng(Sqrt(Pow(locArr_Exzentrizitaet_Y(1), 2) + Pow(.Schwerpunkt.X - locPosition.InputData.AnkerLage(2).dX, 2)))
									locArr_AnkerKraefte(1) = CSng(Atan(locE / locSeilHoehe) * (180 / PI))
									locArr_Seilneigungsfaktor(0) = .Seilneigungsfaktor
									locArr_Seilneigungsfaktor(1) = CSng(1 / Cos((locArr_AnkerKraefte(1)) * (PI / 180)))
								Else
									'Anker 1 wird berechnet
									Dim locE As Single = CSng(Sqrt(Pow(locArr_Exzentrizitaet_Y(0), 2) + Pow(.Schwerpunkt.X - locPosition.InputData.AnkerLage(0).dX, 2)))
									locArr_AnkerKraefte(0) = CSng(Atan(locE / locSeilHoehe) * (180 / PI))
									locArr_AnkerKraefte(1) = CSng(locPosition.InputData.Seilneigungswinkel)
									locArr_Seilneigungsfaktor(0) = CSng(1 / Cos((locArr_AnkerKraefte(0)) * (PI / 180)))
									locArr_Seilneigungsfaktor(1) = .Seilneigungsfaktor
								End If

								Dim locArr_AnkerLasten_Y(1) As Single
								locArr_AnkerLasten_Y(0) = (locQ_Gesamt * locArr_Exzentrizitaet_Y(1) / locExz) * locArr_Seilneigungsfaktor(0)
								locArr_AnkerLasten_Y(1) = (locQ_Gesamt * locArr_Exzentrizitaet_Y(0) / locExz) * locArr_Seilneigungsfaktor(1)

								.AnkerLasten.Clear()
								' With a balancing beam each anchor gets half its side load;
								' otherwise each entry gets the full side load, in the Y ordering
								' 0,0,1,1.
								If locIsAusgleichsWippe = True Then
									.AnkerLasten.Add(locArr_AnkerLasten_Y(0) / 2.0F)
									.AnkerLasten.Add(locArr_AnkerLasten_Y(0) / 2.0F)
									.AnkerLasten.Add(locArr_AnkerLasten_Y(1) / 2.0F)
									.AnkerLasten.Add(locArr_AnkerLasten_Y(1) / 2.0F)
								Else
									.AnkerLasten.Add(locArr_AnkerLasten_Y(0))
									.AnkerLasten.Add(locArr_AnkerLasten_Y(0))
									.AnkerLasten.Add(locArr_AnkerLasten_Y(1))
									.AnkerLasten.Add(locArr_AnkerLasten_Y(1))
								End If
							End If

					End Select

			End Select

			'Das Eigengewicht bleibt unberührt. Die Ankerlasten müssen jedoch für die jeweilige Lastfall berechnet werden.
			If lastfallGruppe = 0 Then
				' AnkerLasten is copied so that this group's result survives the next group's run,
				' which clears and refills AnkerLasten.
				.AnkerLasten_Werk.Clear()
				For Each ankerLast As Single In .AnkerLasten
					.AnkerLasten_Werk.Add(ankerLast)
				Next
			ElseIf lastfallGruppe = 1 Then
				.AnkerLasten_Baustelle.Clear()
				For Each ankerLast As Single In .AnkerLasten
					.AnkerLasten_Baustelle.Add(ankerLast)
				Next
			End If

		End With
	End Sub

	''' <summary>
	''' Places the anchors automatically for three or four anchors and returns False if that
	''' placement refuses. Any other count changes nothing and returns True.
	''' </summary>
	Friend Overrides Function CalculateAnchorPositions_AutoMode(ByRef locPosition As cDataElement) As Boolean

		'Änderung muss auch in <UpdateAnchorPositions_UserMode> übernommen werden
		Select Case locPosition.InputData.AnkerAnzahl
			Case 3
				If CalculateAnchorPositions_3Anchors_Auto(locPosition) = False Then Return False
			Case 4
				If CalculateAnchorPositions_4Anchors_Auto(locPosition) = False Then Return False
		End Select


		'------------------------------------------------------------------------------
		'Änderung muss auch in <UpdateAnchorPosition_UserMode> und <UpdateAnchorPosition_UserMode> übernommen werden
		'------------------------------------------------------------------------------
		Return True

	End Function

	''' <summary>
	''' User mode applies the same automatic placement and overwrites the anchor coordinates. The
	''' Boolean results are not used.
	''' </summary>
	Friend Overrides Sub CalculateAnchorPositions_UserMode(ByRef locPosition As cDataElement)

		Select Case locPosition.InputData.AnkerAnzahl
			Case 3
				'entspricht automatisch
				CalculateAnchorPositions_3Anchors_Auto(locPosition)

			Case 4
				CalculateAnchorPositions_4Anchors_Auto(locPosition)
		End Select

	End Sub

	''' <summary>
	''' Puts three anchors on a circle around the centre of gravity and records the circle's radius
	''' in Results.AnkerAnordnungsRadius. The radius is 1.5 times the smaller of the half distances
	''' from the centre to the inner wall faces in X and Y. Returns False only when AnkerAnzahl is
	''' not 3.
	''' </summary>
	Private Function CalculateAnchorPositions_3Anchors_Auto(ByVal localPosition As cDataElement) As Boolean

		'Änderung muss auch in <CalculateAnchorPositions_UserMode> sowie in <CalculateAnchorPositions_AutoMode-UserMode> übernommen werden
		With localPosition.InputData
			'Check: Ist es ein 3-Anker-Gehänge
			If .AnkerAnzahl <> 3 Then Return False

			'------------------------------------------------------------------------------
			'Anordnungsmodus-Typ: Automatisch
			'------------------------------------------------------------------------------
			Dim locOK As Boolean = True

			'Schwerpunkt
			Dim locSchwerpunkt As cPoint3D = CalculateCenterOfHeaviness(localPosition)

			'Faktor von mm in m (+ umgekehrt)
			Dim locFactor_mm_m As Single = 100.0F

			'Maximaler Kreisdurchmesser, den man einpassen kann
			Dim locLaenge As Single = .Geom_SchachtRechteckig.BauteilLaenge
			Dim locbreite As Single = .Geom_SchachtRechteckig.BauteilBreite
			Dim locWandDicke As Single = .Geom_SchachtRechteckig.WandDicke
			'
			Dim locSchwerpunktnaehe As Single = Min(locSchwerpunkt.X - locWandDicke, locLaenge - locWandDicke - locSchwerpunkt.X) / 2
			' Example: L 200, B 150, wall 10 and centre (100, 75) give an X half distance of
			' min(90, 90)/2 = 45 and a Y half distance of min(65, 65)/2 = 32.5, so the radius is
			' 1.5 × 32.5 = 48.75.
			Dim locBreitennaehe As Single = Min(locSchwerpunkt.Y - locWandDicke, locbreite - locWandDicke - locSchwerpunkt.Y) / 2

			'1. Version: MaxRadius für einen Kreis (Anordnungsradius), welcher in das Rechteck hineingelegt werden kann
			Dim locMaxKreisradius As Single = 1.5 * Min(locSchwerpunktnaehe, locBreitennaehe)
			Dim locBaseRadius As Single = locMaxKreisradius

			'2. Version: Abstand
			Dim locBaseAngle As Single = 30

			'Anordnungsprinzip für die Anker
			Dim locDZ As Single
			' Anchor height is 0.75 of BauteilDicke for anchors in the walls on the wall side,
			' DeckelDicke for anchors on the inside of the base, and 0 for every other
			' arrangement.
			If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig Then
				locDZ = 0.75 * .Geom_SchachtRechteckig.BauteilDicke
			ElseIf .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
				locDZ = .Geom_SchachtRechteckig.DeckelDicke
			Else
				locDZ = 0
			End If
			'Position der einzelnen Anker festlegen
			Dim locArr_LoadIns() As cPoint3D
			locArr_LoadIns = SetAnchorPositions_3Anchors_Auto(locSchwerpunkt, locBaseRadius, locBaseAngle, locDZ)

			'Zuweisung der Ankerpositionen
			For i As Integer = 0 To .AnkerLage.Count - 1
				' Index i reads a three-element array, so AnkerLage must hold at most three
				' entries or an IndexOutOfRangeException follows.
				.AnkerLage(i)._dX = locArr_LoadIns(i).X
				.AnkerLage(i)._dY = locArr_LoadIns(i).Y
				.AnkerLage(i)._dZ = locArr_LoadIns(i).Z
				.AnkerLage(i).IsValid()
			Next

			' The radius stays in input units, the same units as the coordinates just written.
			localPosition.Results.AnkerAnordnungsRadius = locBaseRadius

			Return locOK
		End With
	End Function


	''' <summary>
	''' Returns three points on a circle of baseRadius around the centre, all at height dZ, from x =
	''' xs − r cos(α), y = ys − r sin(α), with the angles offset by baseAngle. With baseAngle 30 the
	''' points lie 120° apart: anchor 0 straight below the centre in −Y, and anchors 1 and 2 at
	''' ±0.866 r in X and +0.5 r in Y.
	''' </summary>
	Private Function SetAnchorPositions_3Anchors_Auto(ByVal schwerpunkt As cPoint3D, ByVal baseRadius As Single, ByVal baseAngle As Single, ByVal dZ As Single) As cPoint3D()

		Dim locArr_LoadIns() As cPoint3D = {New cPoint3D(0, 0, 0), New cPoint3D(0, 0, 0), New cPoint3D(0, 0, 0)}

		'--------------------------------------------------------------------
		'Verwendet wird der Kreisradius (Innenkreis) + Winkel
		'--------------------------------------------------------------------
		'                               y-Richtung
		'                                 +|+
		'                Winkel           / | \
		'        -----------------------/  |  \---> BaseRadius
		'            Schwerpunkt       /   |   \
		'  x-Richtung-----------------------+-------
		'       Leichte Version:
		'                     30°
		'         Ankernummer 1
		'                    /
		'                   /
		'                  /
		'                 +
		'         Ankernummer 2                                   |
		'                                                         |
		'                                                         |
		'    + Ankernummer 3                                      |
		'              30°                                        |
		'
		'--------------------------------------------------------------------
		'
		'				x_K = xs - r * cos (alpha)
		'				y_K = ys - r * sin (alpha)
		'
		'--------------------------------------------------------------------
		'Koord. des Anker 1
		Dim locAlpha As Single = (60 + baseAngle)
		' With baseAngle 30, α is 90, so the Else branch runs with α 0: X stays at the centre and
		' Y = ys − r. Example: r 48.75 and centre (100, 75) give (100, 26.25).
		If locAlpha < 90 Then
			locArr_LoadIns(0).X = schwerpunkt.X - baseRadius * Cos(locAlpha * PI / 180)
			locArr_LoadIns(0).Y = schwerpunkt.Y - baseRadius * Sin(locAlpha * PI / 180)
		Else
			locAlpha -= 90
			locArr_LoadIns(0).X = schwerpunkt.X + baseRadius * Sin(locAlpha * PI / 180)
			locArr_LoadIns(0).Y = schwerpunkt.Y - baseRadius * Cos(locAlpha * PI / 180)
		End If
		'Koord. des Anker 2
		Dim locBeta As Single = (30 + baseAngle)
		' β 60 gives X = xs − r sin 60 and Y = ys + r cos 60, for example (57.78, 99.38) with the
		' numbers above. The Else branch runs only for β ≤ 0, that is for baseAngle ≤ −30.
		If locBeta > 0 Then
			locArr_LoadIns(1).X = schwerpunkt.X - baseRadius * Sin(locBeta * PI / 180)
			locArr_LoadIns(1).Y = schwerpunkt.Y + baseRadius * Cos(locBeta * PI / 180)
		Else
			locBeta = Abs(locBeta)
			locArr_LoadIns(1).X = schwerpunkt.X + baseRadius * Sin(locBeta * PI / 180)
			locArr_LoadIns(1).Y = schwerpunkt.Y + baseRadius * Cos(locBeta * PI / 180)
		End If
		'Koord. des Anker 3
		Dim locGamma As Single = baseAngle
		' γ 30 mirrors anchor 1 about the centre's X, for example (142.22, 99.38). A negative
		' angle places the point below the centre instead.
		If locGamma > 0 Then
			locArr_LoadIns(2).X = schwerpunkt.X + baseRadius * Cos(locGamma * PI / 180)
			locArr_LoadIns(2).Y = schwerpunkt.Y + baseRadius * Sin(locGamma * PI / 180)
		Else
			locGamma = Abs(locGamma)
			locArr_LoadIns(2).X = schwerpunkt.X + baseRadius * Cos(locGamma * PI / 180)
			locArr_LoadIns(2).Y = schwerpunkt.Y - baseRadius * Sin(locGamma * PI / 180)
		End If
		'Anker-Position in Z festlegen (Abhängig vom Ankeranordnungsmodus)
		For i As Integer = 0 To 2
			locArr_LoadIns(i).Z = dZ
		Next

		Return locArr_LoadIns

	End Function

	''' <summary>
	''' Places four anchors in the layout 0 (low X, low Y), 1 (high X, low Y), 2 (low X, high Y), 3
	''' (high X, high Y), which the anchor-load split depends on. Where they go depends on
	''' AnkerAnordnungsPrinzip. An arrangement not listed below writes nothing and still returns
	''' True. Returns False only when AnkerAnzahl is not 4.
	''' </summary>
	Protected Overrides Function CalculateAnchorPositions_4Anchors_Auto(ByVal localPosition As cDataElement) As Boolean

		'Änderung muss auch in <UpdateAnchorPosition_UserMode> übernommen werden
		With localPosition.InputData
			'Check: Ist es ein 4-Anker-Gehänge
			If .AnkerAnzahl <> 4 Then Return False

			'------------------------------------------------------------------------------
			Dim locOK As Boolean = True

			'Eigener Schwerpunkt ist für die Ankerposition entscheidend (im Gegensatz zum Gesamtgewicht-Schwerpunkt)
			Dim locSchwerpunkt As cPoint3D = CalculateCenterOfHeaviness(localPosition)

			'Faktor von mm in m (+ umgekehrt)
			Dim locFactor_mm_m As Single = 100.0F
			' These lengths stay in input units, matching the centre returned by
			' CalculateCenterOfHeaviness.
			Dim locLaenge As Single = .Geom_SchachtRechteckig.BauteilLaenge
			Dim locbreite As Single = .Geom_SchachtRechteckig.BauteilBreite
			Dim locWandDicke As Single = .Geom_SchachtRechteckig.WandDicke

			'Anordnungsprinzip für die Anker
			Dim locDZ As Single
			' For the end-wall and outside-base arrangements this yields 0, since only the
			' wall-side and inside-base arrangements get a height.
			If .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig Then
				locDZ = 0.75 * .Geom_SchachtRechteckig.BauteilDicke
			ElseIf .AnkerAnordnungsPrinzip = cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen Then
				locDZ = .Geom_SchachtRechteckig.DeckelDicke
			Else
				locDZ = 0
			End If

			'4-Anker-Positionen in Abhängigkeit vom Anordnungsprinzip und Symmetrie festlegen
			Select Case .AnkerAnordnungsPrinzip
				'-------------------------------------------------------------------------------------------
				'Anordnung in der Stirnwand
				'-------------------------------------------------------------------------------------------
				Case cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenStirnseitig
					'Maximaler Kreisdurchmesser, den man einpassen kann
					Dim locSchwerpunktnahe As Single = Min(locSchwerpunkt.X, locLaenge - locSchwerpunkt.X) / 2
					' Offsets are half the distance from the centre to the nearer outer edge.
					' Example: L 200, B 150, wall 10 and centre (100, 75) give an X offset of 50,
					' so the anchors sit at X 50 and 150 and at Y 5 and 145 on the wall centre
					' lines.
					Dim locBreitennaehe As Single = Min(locSchwerpunkt.Y, locbreite - locSchwerpunkt.Y) / 2
					Dim locArr_LoadIns() As PointF = {New PointF(0, 0), New PointF(0, 0), New PointF(0, 0), New PointF(0, 0)}
					' The anchors go into the two longer walls. When L > B they go into the walls
					' at low and high Y; otherwise, including a square plan, into the walls at low
					' and high X.
					If locLaenge > locbreite Then
						locArr_LoadIns(0).X = locSchwerpunkt.X - locSchwerpunktnahe
						locArr_LoadIns(0).Y = locWandDicke / 2.0F
						locArr_LoadIns(1).X = locSchwerpunkt.X + locSchwerpunktnahe
						locArr_LoadIns(1).Y = locArr_LoadIns(0).Y
						locArr_LoadIns(2).X = locArr_LoadIns(0).X
						locArr_LoadIns(2).Y = locbreite - (locWandDicke / 2.0F)
						locArr_LoadIns(3).X = locArr_LoadIns(1).X
						locArr_LoadIns(3).Y = locArr_LoadIns(2).Y
					Else
						locArr_LoadIns(0).X = locWandDicke / 2.0F
						locArr_LoadIns(0).Y = locSchwerpunkt.Y - locBreitennaehe
						locArr_LoadIns(1).X = locLaenge - (locWandDicke / 2.0F)
						locArr_LoadIns(1).Y = locArr_LoadIns(0).Y
						locArr_LoadIns(2).X = locArr_LoadIns(0).X
						locArr_LoadIns(2).Y = locSchwerpunkt.Y + locBreitennaehe
						locArr_LoadIns(3).X = locArr_LoadIns(1).X
						locArr_LoadIns(3).Y = locArr_LoadIns(2).Y
					End If
					'Zuweisung der Ankerpositionen
					For i As Integer = 0 To .AnkerLage.Count - 1
						' Every anchor gets the same height. If AnkerLage has more than four
						' entries, the four-element array raises an IndexOutOfRangeException.
						.AnkerLage(i)._dX = locArr_LoadIns(i).X
						.AnkerLage(i)._dY = locArr_LoadIns(i).Y
						.AnkerLage(i)._dZ = locDZ
						.AnkerLage(i).IsValid()
					Next


					'-------------------------------------------------------------------------------------------
					'Anordnung in der Wand-Mittelebene
					' bzw. wandseitig
					'-------------------------------------------------------------------------------------------
				Case cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig
					' Wall-side variant: the same offsets as the end-wall case, but on the outer
					' faces (Y 0 and B, or X 0 and L) instead of the wall centre lines, at height
					' 0.75 × BauteilDicke.
					Select Case .AnkerAnzahl
						Case 4
							'Maximaler Kreisdurchmesser, den man einpassen kann
							Dim locSchwerpunktnahe As Single = Min(locSchwerpunkt.X, locLaenge - locSchwerpunkt.X) / 2
							Dim locBreitennaehe As Single = Min(locSchwerpunkt.Y, locbreite - locSchwerpunkt.Y) / 2
							Dim locArr_LoadIns() As PointF = {New PointF(0, 0), New PointF(0, 0), New PointF(0, 0), New PointF(0, 0)}
							If locLaenge > locbreite Then
								locArr_LoadIns(0).X = locSchwerpunkt.X - locSchwerpunktnahe
								locArr_LoadIns(0).Y = 0
								locArr_LoadIns(1).X = locSchwerpunkt.X + locSchwerpunktnahe
								locArr_LoadIns(1).Y = locArr_LoadIns(0).Y
								locArr_LoadIns(2).X = locArr_LoadIns(0).X
								locArr_LoadIns(2).Y = locbreite
								locArr_LoadIns(3).X = locArr_LoadIns(1).X
								locArr_LoadIns(3).Y = locArr_LoadIns(2).Y
							Else
								locArr_LoadIns(0).X = 0
								locArr_LoadIns(0).Y = locSchwerpunkt.Y - locBreitennaehe
								locArr_LoadIns(1).X = locLaenge
								locArr_LoadIns(1).Y = locArr_LoadIns(0).Y
								locArr_LoadIns(2).X = locArr_LoadIns(0).X
								locArr_LoadIns(2).Y = locSchwerpunkt.Y + locBreitennaehe
								locArr_LoadIns(3).X = locArr_LoadIns(1).X
								locArr_LoadIns(3).Y = locArr_LoadIns(2).Y
							End If
							'Zuweisung der Ankerpositionen
							For i As Integer = 0 To .AnkerLage.Count - 1
								.AnkerLage(i)._dX = locArr_LoadIns(i).X
								.AnkerLage(i)._dY = locArr_LoadIns(i).Y
								.AnkerLage(i)._dZ = locDZ
								.AnkerLage(i).IsValid()
							Next

						Case Else
							Return False
					End Select

					'-------------------------------------------------------------------------------------------
					'Anordnung in der Sohle
					'-------------------------------------------------------------------------------------------
				Case cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen, cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleAussen
					'Maximaler Kreisdurchmesser, den man einpassen kann
					Dim locLaengeInnen As Single = locLaenge - 2 * locWandDicke
					Dim locBreiteInnen As Single = locbreite - 2 * locWandDicke
					' The base variants measure from the inner wall faces. Example: L 200, B 150,
					' wall 10 and centre (100, 75) give offsets of 45 and 32.5, so the anchors sit
					' at X 55 and 145 and at Y 42.5 and 107.5.
					Dim locSchwerpunktnahe As Single = Min(locSchwerpunkt.X - locWandDicke, locLaenge - locWandDicke - locSchwerpunkt.X) / 2
					Dim locBreitennaehe As Single = Min(locSchwerpunkt.Y - locWandDicke, locbreite - locWandDicke - locSchwerpunkt.Y) / 2
					Dim locArr_LoadIns() As PointF = {New PointF(0, 0), New PointF(0, 0), New PointF(0, 0), New PointF(0, 0)}
					locArr_LoadIns(0).X = locSchwerpunkt.X - locSchwerpunktnahe
					locArr_LoadIns(0).Y = locSchwerpunkt.Y - locBreitennaehe
					locArr_LoadIns(1).X = locSchwerpunkt.X + locSchwerpunktnahe
					locArr_LoadIns(1).Y = locArr_LoadIns(0).Y
					locArr_LoadIns(2).X = locArr_LoadIns(0).X
					locArr_LoadIns(2).Y = locSchwerpunkt.Y + locBreitennaehe
					locArr_LoadIns(3).X = locArr_LoadIns(1).X
					locArr_LoadIns(3).Y = locArr_LoadIns(2).Y
					'Zuweisung der Ankerpositionen
					For i As Integer = 0 To .AnkerLage.Count - 1
						.AnkerLage(i)._dX = locArr_LoadIns(i).X
						.AnkerLage(i)._dY = locArr_LoadIns(i).Y
						' The height is DeckelDicke for the inside-base arrangement and 0 for the
						' outside-base one.
						.AnkerLage(i)._dZ = locDZ
						.AnkerLage(i).IsValid()
					Next

			End Select

			Return locOK
		End With
	End Function

	''' <summary>
	''' Fills only Y for four points, symmetric about the centre, with 0/1 low and 2/3 high. X stays
	''' at 0, so callers copy only Y.
	''' </summary>
	Private Function SetAnchorPositions_4Anchors_User_SymetrieX(ByVal schwerpunkt As cPoint3D, ByVal baseOffset_Y As Single) As PointF()

		Dim locArr_LoadIns() As PointF = {New PointF(0, 0), New PointF(0, 0), New PointF(0, 0), New PointF(0, 0)}

		locArr_LoadIns(0).Y = schwerpunkt.Y - baseOffset_Y
		locArr_LoadIns(1).Y = locArr_LoadIns(0).Y
		locArr_LoadIns(2).Y = schwerpunkt.Y + baseOffset_Y
		locArr_LoadIns(3).Y = locArr_LoadIns(2).Y

		Return locArr_LoadIns

	End Function

	''' <summary>
	''' Fills only X, with 0/2 low and 1/3 high, leaving Y at 0, so callers copy only X.
	''' </summary>
	Private Function SetAnchorPositions_4Anchors_User_SymetrieY(ByVal schwerpunkt As cPoint3D, ByVal baseOffset_X As Single) As PointF()

		Dim locArr_LoadIns() As PointF = {New PointF(0, 0), New PointF(0, 0), New PointF(0, 0), New PointF(0, 0)}

		locArr_LoadIns(0).X = schwerpunkt.X - baseOffset_X
		locArr_LoadIns(1).X = schwerpunkt.X + baseOffset_X
		locArr_LoadIns(2).X = locArr_LoadIns(0).X
		locArr_LoadIns(3).X = locArr_LoadIns(1).X

		Return locArr_LoadIns

	End Function

	''' <summary>
	''' Re-aligns user-edited anchor positions after a parameter change, only for a rectangular
	''' shaft box with four anchors. The centre of gravity is recomputed, the user's offsets from it
	''' are kept, and the anchors are re-centred symmetrically around it and snapped onto the wall
	''' line they were placed on. Heights (_dZ) are never changed. IsValid is invoked on every
	''' anchor in each handled arrangement.
	''' </summary>
	Friend Sub UpdateAnchorPositions_UserMode(ByVal localPosition As cDataElement)

		'  - Bei einer Parameteränderung werden die Koordinaten neu berechnet. 

		'Kontrolle der Koordinaten
		With localPosition.InputData
			'nur für Rechteck-Balken-Körper relevant
			If .ElementTyp <> cInputData.enElementTyp.SchachtKasten_Rechteckig Then Return
			'nur bei 4-Punkt-Gehänge relevant
			If .AnkerAnzahl <> 4 Then Return

			'Schwerpunkt je nach Querschnittshöhe
			Dim locSchwerpunkt As cPoint3D = CalculateCenterOfHeaviness(localPosition)

			'Position der einzelnen Anker plausibilisieren
			Select Case .AnkerAnordnungsPrinzip

					'-------------------------------------------------------------------------------------------
					'Anordnung in der Stirnwand
					'-------------------------------------------------------------------------------------------
				Case cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenStirnseitig
					Select Case .AnkerSymetrie
						Case cInputData.enAnkerSymetrie.Voll
							'Update: Check ob sich Ankerposition & Schwerpunktposition innerhalb der einzelnen hälften befinden
							' Eine Ankerposition darf nicht in eine fremde Hälfte fallen
							Dim locBaseOffsetX As Single = Min(Abs(locSchwerpunkt.X - .AnkerLage(0).dX), Abs(locSchwerpunkt.X - .AnkerLage(1).dX))
							' The offset is the smaller of the two distances from the centre:
							' anchors 0 and 1 for X, anchors 0 and 2 for Y. Example: centre Y 75
							' with anchors 0 and 2 at Y 40 and 120 gives distances 35 and 45, an
							' offset of 35 and new Y values of 40 and 110.
							Dim locBaseOffsetY As Single = Min(Abs(locSchwerpunkt.Y - .AnkerLage(0).dY), Abs(locSchwerpunkt.Y - .AnkerLage(2).dY))

							Dim locArr_LoadIns() As PointF = {New PointF(0, 0), New PointF(0, 0), New PointF(0, 0), New PointF(0, 0)}

							'Grundrahmen in 2 Hälften teilen
							If .AnkerLage(0).dX <= .Geom_SchachtRechteckig.WandDicke Then
								'Y-Symetrie im Rechteck
								locArr_LoadIns(0).X = .Geom_SchachtRechteckig.WandDicke / 2.0F
								' If anchor 0 lies within the first wall thickness in X, the
								' anchors sit in the walls at low and high X: X snaps to those
								' walls' centre lines and Y is re-centred.
								locArr_LoadIns(0).Y = locSchwerpunkt.Y - locBaseOffsetY
								locArr_LoadIns(1).X = .Geom_SchachtRechteckig.BauteilLaenge - .Geom_SchachtRechteckig.WandDicke / 2.0F
								locArr_LoadIns(1).Y = locArr_LoadIns(0).Y
								locArr_LoadIns(2).X = locArr_LoadIns(0).X
								locArr_LoadIns(2).Y = locSchwerpunkt.Y + locBaseOffsetY
								locArr_LoadIns(3).X = locArr_LoadIns(1).X
								locArr_LoadIns(3).Y = locArr_LoadIns(2).Y
								For i As Integer = 0 To .AnkerLage.Count - 1
									.AnkerLage(i)._dX = locArr_LoadIns(i).X
									.AnkerLage(i)._dY = locArr_LoadIns(i).Y
									.AnkerLage(i).IsValid()
								Next
							' Otherwise, if anchor 0 lies within the first wall thickness in Y,
							' the anchors go into the walls at low and high Y. If anchor 0 is
							' inside neither wall, the coordinates stay as entered.
							ElseIf .AnkerLage(0).dY <= .Geom_SchachtRechteckig.WandDicke Then
								'X-Symetrie im Rechteck
								locArr_LoadIns(0).X = locSchwerpunkt.X - locBaseOffsetX
								locArr_LoadIns(0).Y = .Geom_SchachtRechteckig.WandDicke / 2.0F
								locArr_LoadIns(1).X = locSchwerpunkt.X + locBaseOffsetX
								locArr_LoadIns(1).Y = locArr_LoadIns(0).Y
								locArr_LoadIns(2).X = locArr_LoadIns(0).X
								locArr_LoadIns(2).Y = .Geom_SchachtRechteckig.BauteilBreite - .Geom_SchachtRechteckig.WandDicke / 2.0F
								locArr_LoadIns(3).X = locArr_LoadIns(1).X
								locArr_LoadIns(3).Y = locArr_LoadIns(2).Y
								For i As Integer = 0 To .AnkerLage.Count - 1
									.AnkerLage(i)._dX = locArr_LoadIns(i).X
									.AnkerLage(i)._dY = locArr_LoadIns(i).Y
									.AnkerLage(i).IsValid()
								Next
							Else
								For i As Integer = 0 To .AnkerLage.Count - 1
									.AnkerLage(i).IsValid()
								Next
							End If

						Case cInputData.enAnkerSymetrie.Richtung_X, cInputData.enAnkerSymetrie.Richtung_Y
							Dim locArr_LoadIns() As PointF = {New PointF(0, 0), New PointF(0, 0), New PointF(0, 0), New PointF(0, 0)}

							'Grundrahmen in 2 Hälften teilen
							If .AnkerLage(0).dX <= .Geom_SchachtRechteckig.WandDicke Then
								' With one-axis symmetry only the wall coordinate is snapped; the
								' coordinate along the wall stays as the user entered it.
								locArr_LoadIns(0).X = .Geom_SchachtRechteckig.WandDicke / 2.0F
								locArr_LoadIns(1).X = .Geom_SchachtRechteckig.BauteilLaenge - .Geom_SchachtRechteckig.WandDicke / 2.0F
								locArr_LoadIns(2).X = locArr_LoadIns(0).X
								locArr_LoadIns(3).X = locArr_LoadIns(1).X
								For i As Integer = 0 To .AnkerLage.Count - 1
									.AnkerLage(i)._dX = locArr_LoadIns(i).X
									.AnkerLage(i).IsValid()
								Next
							ElseIf .AnkerLage(0).dY <= .Geom_SchachtRechteckig.WandDicke Then
								locArr_LoadIns(0).Y = .Geom_SchachtRechteckig.WandDicke / 2.0F
								locArr_LoadIns(1).Y = locArr_LoadIns(0).Y
								locArr_LoadIns(2).Y = .Geom_SchachtRechteckig.BauteilBreite - .Geom_SchachtRechteckig.WandDicke / 2.0F
								locArr_LoadIns(3).Y = locArr_LoadIns(2).Y
								For i As Integer = 0 To .AnkerLage.Count - 1
									.AnkerLage(i)._dY = locArr_LoadIns(i).Y
									.AnkerLage(i).IsValid()
								Next
							Else
								For i As Integer = 0 To .AnkerLage.Count - 1
									.AnkerLage(i).IsValid()
								Next
							End If

						' Any other symmetry setting only validates the anchors.
						Case Else
							For i As Integer = 0 To .AnkerLage.Count - 1
								.AnkerLage(i).IsValid()
							Next
					End Select

					'-------------------------------------------------------------------------------------------
					'Anordnung in der Wand-Mittelebene
					' bzw. wandseitig
					'-------------------------------------------------------------------------------------------
				Case cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InWaendenWandseitig
					Select Case .AnkerSymetrie
						Case cInputData.enAnkerSymetrie.Voll
							'Update: Check ob sich Ankerposition & Schwerpunktposition innerhalb der einzelnen hälften befinden
							' Eine Ankerposition darf nicht in eine fremde Hälfte fallen
							Dim locBaseOffsetX As Single = Min(Abs(locSchwerpunkt.X - .AnkerLage(0).dX), Abs(locSchwerpunkt.X - .AnkerLage(1).dX))
							Dim locBaseOffsetY As Single = Min(Abs(locSchwerpunkt.Y - .AnkerLage(0).dY), Abs(locSchwerpunkt.Y - .AnkerLage(2).dY))

							Dim locArr_LoadIns() As PointF = {New PointF(0, 0), New PointF(0, 0), New PointF(0, 0), New PointF(0, 0)}

							'Grundrahmen in 2 Hälften teilen
							If .AnkerLage(0).dX = 0 Then
								'Y-Symetrie im Rechteck
								locArr_LoadIns(0).X = 0
								' Wall-side anchors are recognised only by an X (or, in the next
								' branch, a Y) of exactly 0, the outer face used by automatic
								' placement. Any other value leaves the positions unchanged.
								locArr_LoadIns(0).Y = locSchwerpunkt.Y - locBaseOffsetY
								locArr_LoadIns(1).X = .Geom_SchachtRechteckig.BauteilLaenge
								locArr_LoadIns(1).Y = locArr_LoadIns(0).Y
								locArr_LoadIns(2).X = locArr_LoadIns(0).X
								locArr_LoadIns(2).Y = locSchwerpunkt.Y + locBaseOffsetY
								locArr_LoadIns(3).X = locArr_LoadIns(1).X
								locArr_LoadIns(3).Y = locArr_LoadIns(2).Y
								For i As Integer = 0 To .AnkerLage.Count - 1
									.AnkerLage(i)._dX = locArr_LoadIns(i).X
									.AnkerLage(i)._dY = locArr_LoadIns(i).Y
									.AnkerLage(i).IsValid()
								Next
							ElseIf .AnkerLage(0).dY = 0 Then
								'X-Symetrie im Rechteck
								locArr_LoadIns(0).X = locSchwerpunkt.X - locBaseOffsetX
								locArr_LoadIns(0).Y = 0
								locArr_LoadIns(1).X = locSchwerpunkt.X + locBaseOffsetX
								locArr_LoadIns(1).Y = locArr_LoadIns(0).Y
								locArr_LoadIns(2).X = locArr_LoadIns(0).X
								locArr_LoadIns(2).Y = .Geom_SchachtRechteckig.BauteilBreite
								locArr_LoadIns(3).X = locArr_LoadIns(1).X
								locArr_LoadIns(3).Y = locArr_LoadIns(2).Y
								For i As Integer = 0 To .AnkerLage.Count - 1
									.AnkerLage(i)._dX = locArr_LoadIns(i).X
									.AnkerLage(i)._dY = locArr_LoadIns(i).Y
									.AnkerLage(i).IsValid()
								Next
							Else
								For i As Integer = 0 To .AnkerLage.Count - 1
									.AnkerLage(i).IsValid()
								Next
							End If

						Case cInputData.enAnkerSymetrie.Richtung_X, cInputData.enAnkerSymetrie.Richtung_Y
							Dim locArr_LoadIns() As PointF = {New PointF(0, 0), New PointF(0, 0), New PointF(0, 0), New PointF(0, 0)}

							'Grundrahmen in 2 Hälften teilen
							If .AnkerLage(0).dX = 0 Then
								' Snaps only X to the outer faces 0 and L; Y stays as entered.
								locArr_LoadIns(0).X = 0
								locArr_LoadIns(1).X = .Geom_SchachtRechteckig.BauteilLaenge
								locArr_LoadIns(2).X = locArr_LoadIns(0).X
								locArr_LoadIns(3).X = locArr_LoadIns(1).X
								For i As Integer = 0 To .AnkerLage.Count - 1
									.AnkerLage(i)._dX = locArr_LoadIns(i).X
									.AnkerLage(i).IsValid()
								Next
							ElseIf .AnkerLage(0).dY = 0 Then
								' Snaps only Y to the outer faces 0 and B; X stays as entered.
								locArr_LoadIns(0).Y = 0
								locArr_LoadIns(1).Y = locArr_LoadIns(0).Y
								locArr_LoadIns(2).Y = .Geom_SchachtRechteckig.BauteilBreite
								locArr_LoadIns(3).Y = locArr_LoadIns(2).Y
								For i As Integer = 0 To .AnkerLage.Count - 1
									.AnkerLage(i)._dY = locArr_LoadIns(i).Y
									.AnkerLage(i).IsValid()
								Next
							Else
								For i As Integer = 0 To .AnkerLage.Count - 1
									.AnkerLage(i).IsValid()
								Next
							End If

						Case Else
							For i As Integer = 0 To .AnkerLage.Count - 1
								.AnkerLage(i).IsValid()
							Next
					End Select

					'-------------------------------------------------------------------------------------------
					'Anordnung in der Sohle
					'-------------------------------------------------------------------------------------------
				Case cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleInnen, cInputData.enAnkerAnordnungsPrinzip.SchachtKasten_InSohleAussen
					Select Case .AnkerSymetrie
						Case cInputData.enAnkerSymetrie.Voll
							'Update: Check ob sich Ankerposition & Schwerpunktposition innerhalb der einzelnen hälften befinden
							' Eine Ankerposition darf nicht in eine fremde Hälfte fallen
							Dim locBaseOffsetX As Single = Min(Abs(locSchwerpunkt.X - .AnkerLage(0).dX), Abs(locSchwerpunkt.X - .AnkerLage(1).dX))
							' Base anchors are not snapped to a wall: both coordinates are
							' re-centred on the new centre using the user's smaller offsets.
							Dim locBaseOffsetY As Single = Min(Abs(locSchwerpunkt.Y - .AnkerLage(0).dY), Abs(locSchwerpunkt.Y - .AnkerLage(2).dY))

							Dim locArr_LoadIns() As PointF = {New PointF(0, 0), New PointF(0, 0), New PointF(0, 0), New PointF(0, 0)}

							'Grundrahmen in 2 Hälften teilen
							locArr_LoadIns(0).X = locSchwerpunkt.X - locBaseOffsetX
							locArr_LoadIns(0).Y = locSchwerpunkt.Y - locBaseOffsetY
							locArr_LoadIns(1).X = locSchwerpunkt.X + locBaseOffsetX
							locArr_LoadIns(1).Y = locArr_LoadIns(0).Y
							locArr_LoadIns(2).X = locArr_LoadIns(0).X
							locArr_LoadIns(2).Y = locSchwerpunkt.Y + locBaseOffsetY
							locArr_LoadIns(3).X = locArr_LoadIns(1).X
							locArr_LoadIns(3).Y = locArr_LoadIns(2).Y
							For i As Integer = 0 To .AnkerLage.Count - 1
								.AnkerLage(i)._dX = locArr_LoadIns(i).X
								.AnkerLage(i)._dY = locArr_LoadIns(i).Y
								.AnkerLage(i).IsValid()
							Next

						Case cInputData.enAnkerSymetrie.Richtung_X
							'Update: Check ob sich Ankerposition & Schwerpunktposition innerhalb der einzelnen hälften befinden
							' Eine Ankerposition darf nicht in eine fremde Hälfte fallen
							Dim locBaseOffsetY As Single = Min(Abs(locSchwerpunkt.Y - .AnkerLage(0).dY), Abs(locSchwerpunkt.Y - .AnkerLage(2).dY))

							' Only Y is re-centred around the new centre; X stays as entered.
							Dim locArr_LoadIns() As PointF = SetAnchorPositions_4Anchors_User_SymetrieX(locSchwerpunkt, locBaseOffsetY)
							For i As Integer = 0 To .AnkerLage.Count - 1
								.AnkerLage(i)._dY = locArr_LoadIns(i).Y
								.AnkerLage(i).IsValid()
							Next
						Case cInputData.enAnkerSymetrie.Richtung_Y
							'Update: Check ob sich Ankerposition & Schwerpunktposition innerhalb der einzelnen hälften befinden
							' Eine Ankerposition darf nicht in eine fremde Hälfte fallen
							Dim locBaseOffsetX As Single = Min(Abs(locSchwerpunkt.X - .AnkerLage(0).dX), Abs(locSchwerpunkt.X - .AnkerLage(1).dX))

							' Only X is re-centred around the new centre; Y stays as entered.
							Dim locArr_LoadIns() As PointF = SetAnchorPositions_4Anchors_User_SymetrieY(locSchwerpunkt, locBaseOffsetX)
							For i As Integer = 0 To .AnkerLage.Count - 1
								.AnkerLage(i)._dX = locArr_LoadIns(i).X
								.AnkerLage(i).IsValid()
							Next
						' Any other symmetry setting only validates the anchors.
						Case Else
							For i As Integer = 0 To .AnkerLage.Count - 1
								.AnkerLage(i).IsValid()
							Next
					End Select

			End Select

		End With

	End Sub


End Class
