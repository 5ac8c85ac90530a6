Option Strict On
Option Explicit On


Namespace My.Resources

    Partial Friend Module Resources

        Friend ReadOnly Property cPrinting_titlePartsList_Anchors() As String
            Get
                Return ResourceManager.GetString("cPrinting_titlePartsList_Anchors", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cPrinting_titlePartsList_Positions() As String
            Get
                Return ResourceManager.GetString("cPrinting_titlePartsList_Positions", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_100__Fzul_Zug__β_k_30___kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_100__Fzul_Zug__β_k_30___kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_100__Fzul_Zug_β_30__kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_100__Fzul_Zug_β_30__kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_100__Fzul_Zug_βk30__kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_100__Fzul_Zug_βk30__kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_2_x_er_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_2_x_er_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_80___Fzul_Schraegzug_βg30__kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_80___Fzul_Schraegzug_βg30__kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_80__Fzul_Schraegzug__β_g_30___kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_80__Fzul_Schraegzug__β_g_30___kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_80__Fzul_Schraegzug_βg30__kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_80__Fzul_Schraegzug_βg30__kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_a_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_a_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_A4_Bestell_Nr() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_A4_Bestell_Nr", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Abbildung() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Abbildung", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Abheben_Fertigteilwerk() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Abheben_Fertigteilwerk", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Abmessungen() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Abmessungen", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Abmessungen_HD_Anker_d_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Abmessungen_HD_Anker_d_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Abmessungen_HD_Anker_d1_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Abmessungen_HD_Anker_d1_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Abmessungen_HD_Anker_d2_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Abmessungen_HD_Anker_d2_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Abmessungen_HD_Anker_e_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Abmessungen_HD_Anker_e_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Abmessungen_HD_Anker_l_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Abmessungen_HD_Anker_l_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Abmessungen_HD_Anker_Rd() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Abmessungen_HD_Anker_Rd", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Abmessungen_HD_Hebehulse_a_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Abmessungen_HD_Hebehulse_a_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Abmessungen_HD_Hebehulse_d_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Abmessungen_HD_Hebehulse_d_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Abmessungen_HD_Hebehulse_e_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Abmessungen_HD_Hebehulse_e_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Abmessungen_HD_Hebehulse_l_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Abmessungen_HD_Hebehulse_l_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Abmessungen_HD_Hebehulse_Rd() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Abmessungen_HD_Hebehulse_Rd", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Abmessungen_HD_Hebehulse_t_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Abmessungen_HD_Hebehulse_t_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Abmessungen_HD_Kurzanker_d_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Abmessungen_HD_Kurzanker_d_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Abmessungen_HD_Kurzanker_d1_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Abmessungen_HD_Kurzanker_d1_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Abmessungen_HD_Kurzanker_d2_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Abmessungen_HD_Kurzanker_d2_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Abmessungen_HD_Kurzanker_l_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Abmessungen_HD_Kurzanker_l_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Abmessungen_HD_Kurzanker_Rd() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Abmessungen_HD_Kurzanker_Rd", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Abmessungen_HD_Plattenanker_c_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Abmessungen_HD_Plattenanker_c_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Abmessungen_HD_Plattenanker_d_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Abmessungen_HD_Plattenanker_d_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Abmessungen_HD_Plattenanker_e_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Abmessungen_HD_Plattenanker_e_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Abmessungen_HD_Plattenanker_f_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Abmessungen_HD_Plattenanker_f_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Abmessungen_HD_Plattenanker_l_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Abmessungen_HD_Plattenanker_l_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Abmessungen_HD_Plattenanker_Rd() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Abmessungen_HD_Plattenanker_Rd", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Abmessungen_HD_Plattenanker_t_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Abmessungen_HD_Plattenanker_t_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Abmessungen_HD_Stabanker_d_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Abmessungen_HD_Stabanker_d_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Abmessungen_HD_Stabanker_d1_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Abmessungen_HD_Stabanker_d1_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Abmessungen_HD_Stabanker_e_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Abmessungen_HD_Stabanker_e_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Abmessungen_HD_Stabanker_l_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Abmessungen_HD_Stabanker_l_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Abmessungen_HD_Stabanker_Rd() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Abmessungen_HD_Stabanker_Rd", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Achsabstand_ez_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Achsabstand_ez_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_alles() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_alles", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Allgemein() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Allgemein", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Anker() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Anker", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Anker_Achsabstand_ez_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Anker_Achsabstand_ez_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Anker_FalscheLage() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Anker_FalscheLage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Ankerachsabstaende_ez_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Ankerachsabstaende_ez_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_AnkerAchsabstand_min_ez_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_AnkerAchsabstand_min_ez_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Ankeranordnung_e1_min_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Ankeranordnung_e1_min_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Ankeranordnung_er_min_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Ankeranordnung_er_min_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Ankeranordnung_ez_2_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Ankeranordnung_ez_2_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Ankeranordnung_ez_min_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Ankeranordnung_ez_min_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Ankeranordnung_ez_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Ankeranordnung_ez_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_ankerdetails() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_ankerdetails", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Ankerlaenge_d_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Ankerlaenge_d_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Ankerlaenge_l_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Ankerlaenge_l_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Ankerlasten_Lastfall() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Ankerlasten_Lastfall", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Ankersystem() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Ankersystem", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Ankertyp() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Ankertyp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Anzahl_tragender_Anker() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Anzahl_tragender_Anker", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Artikelbezeichnung() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Artikelbezeichnung", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Artikelbezeichnung_Chrom_6_frei_zinkbeschichtet() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Artikelbezeichnung_Chrom_6_frei_zinkbeschichtet", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Artikelbezeichnung_Dickschichtpassiviert() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Artikelbezeichnung_Dickschichtpassiviert", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Artikelbezeichnung_Edelstahl_A4() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Artikelbezeichnung_Edelstahl_A4", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Artikelbezeichnung_feuerverzinkt() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Artikelbezeichnung_feuerverzinkt", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Artikelbezeichnung_geometisiert() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Artikelbezeichnung_geometisiert", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Artikelbezeichnung_Hulse_Edelstahl_A4() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Artikelbezeichnung_Hulse_Edelstahl_A4", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Artikelbezeichnung_walzblank() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Artikelbezeichnung_walzblank", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Aufstell_bzw_Wendebewehrung___mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Aufstell_bzw_Wendebewehrung___mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Aufstell_bzw_Wendebewehrung_Lw_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Aufstell_bzw_Wendebewehrung_Lw_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Aufstellbewehrung_BSt_500___x_LW_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Aufstellbewehrung_BSt_500___x_LW_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Aufstellbewehrung_BSt_500_S_ds_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Aufstellbewehrung_BSt_500_S_ds_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Aufstellbewehrung_BSt_500_S_ls_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Aufstellbewehrung_BSt_500_S_ls_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Aufstellen_50__Fzul_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Aufstellen_50__Fzul_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Aufstellen_und_Drehen_zul_Last_bei_B15_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Aufstellen_und_Drehen_zul_Last_bei_B15_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Aufstellen_und_Drehen_zul_Last_bei_B25_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Aufstellen_und_Drehen_zul_Last_bei_B25_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Aufstellen_und_Drehen_zul_Last_bei_B35_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Aufstellen_und_Drehen_zul_Last_bei_B35_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Ausgangswerte() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Ausgangswerte", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_aussparungskoerper() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_aussparungskoerper", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Axial_und_Schraegzug_bis_30__zul_Last_bei_B15_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Axial_und_Schraegzug_bis_30__zul_Last_bei_B15_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Axial_und_Schraegzug_bis_30__zul_Last_bei_B25_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Axial_und_Schraegzug_bis_30__zul_Last_bei_B25_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Axial_und_Schraegzug_bis_30__zul_Last_bei_B35_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Axial_und_Schraegzug_bis_30__zul_Last_bei_B35_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Axialzug_bis_30_Randbewehrung_ds2_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Axialzug_bis_30_Randbewehrung_ds2_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Axialzug_bis_30_zul_Tragf_B15_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Axialzug_bis_30_zul_Tragf_B15_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Axialzug_bis_30_zul_Tragf_B25_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Axialzug_bis_30_zul_Tragf_B25_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Axialzug_zul_Tragf_B15_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Axialzug_zul_Tragf_B15_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Axialzug_zul_Tragf_B25_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Axialzug_zul_Tragf_B25_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_b_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_b_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_b1_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_b1_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_B15_Steckbuegel_b_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_B15_Steckbuegel_b_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_B15_Steckbuegel_ds_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_B15_Steckbuegel_ds_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_B15_Umlenkbewehrung_D1_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_B15_Umlenkbewehrung_D1_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_B15_Umlenkbewehrung_D2_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_B15_Umlenkbewehrung_D2_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_B15_Umlenkbewehrung_ds1_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_B15_Umlenkbewehrung_ds1_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_B15_Umlenkbewehrung_H_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_B15_Umlenkbewehrung_H_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_B15_zul_Tragf_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_B15_zul_Tragf_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_B15_zul_Tragf_Schlaufe_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_B15_zul_Tragf_Schlaufe_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_B15_zul_Tragf_Univ_Kupplung_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_B15_zul_Tragf_Univ_Kupplung_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_B15_Zulagebewehrung_Schlaufe_dbr_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_B15_Zulagebewehrung_Schlaufe_dbr_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_B15_Zulagebewehrung_Schlaufe_ds1_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_B15_Zulagebewehrung_Schlaufe_ds1_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_B15_Zulagebewehrung_Schlaufe_GesamtLaenge_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_B15_Zulagebewehrung_Schlaufe_GesamtLaenge_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_B15_Zulagebewehrung_Schlaufe_l1_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_B15_Zulagebewehrung_Schlaufe_l1_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_B15_Zulagebewehrung_Steckbuegel_b_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_B15_Zulagebewehrung_Steckbuegel_b_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_B15_Zulagebewehrung_Steckbuegel_ds_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_B15_Zulagebewehrung_Steckbuegel_ds_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_b2_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_b2_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_B25_zul_Tragf_Univ_Kupplung_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_B25_zul_Tragf_Univ_Kupplung_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_B25_Zulagebewehrung() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_B25_Zulagebewehrung", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_B35_zul_Tragf_Schlaufe_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_B35_zul_Tragf_Schlaufe_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Bauteildicke_2___er_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Bauteildicke_2___er_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Bauteildicke_2_x_er_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Bauteildicke_2_x_er_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Bauteildicke_Dmin_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Bauteildicke_Dmin_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_berechnungen() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_berechnungen", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Bestell_Nr() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Bestell_Nr", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Betonfestigkeit_Baustelle() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Betonfestigkeit_Baustelle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Betonfestigkeit_Fertigteilwerk() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Betonfestigkeit_Fertigteilwerk", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Bewehrung__z_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Bewehrung__z_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Bewehrung_ds_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Bewehrung_ds_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Bewehrung_L_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Bewehrung_L_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Bewehrung_ls_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Bewehrung_ls_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_BewehrungTragfaehigkeit() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_BewehrungTragfaehigkeit", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_c_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_c_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_CH_Bestell_Nr() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_CH_Bestell_Nr", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_cm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_cm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_currentPosition() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_currentPosition", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_d_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_d_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_d1_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_d1_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_d2_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_d2_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Da_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Da_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_dataList() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_dataList", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_datenliste_aktuellePosition() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_datenliste_aktuellePosition", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_datenliste_allePositionen() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_datenliste_allePositionen", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Dd_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Dd_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Dd1_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Dd1_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Dd2_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Dd2_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_DP_Bestell_Nr() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_DP_Bestell_Nr", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_e_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_e_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_e_x_f_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_e_x_f_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Empfohlener_Aussparungskoerper() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Empfohlener_Aussparungskoerper", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_er_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_er_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Erf_Zusatzbewehrung_Axial__Schraegzug_Zulagebewehrung_ds2_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Erf_Zusatzbewehrung_Axial__Schraegzug_Zulagebewehrung_ds2_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Erf_Zusatzbewehrung_Axial__Schraegzug_Zulagebewehrung_h_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Erf_Zusatzbewehrung_Axial__Schraegzug_Zulagebewehrung_h_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Erf_Zusatzbewehrung_Axial__Schraegzug_Zulagebewehrung_ls2_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Erf_Zusatzbewehrung_Axial__Schraegzug_Zulagebewehrung_ls2_mm", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
