Namespace My.Resources

    Partial Friend Module Resources

        Friend ReadOnly Property cResultsDisplay_Schraegzug_bis_45__zul_Last_bei_B35_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Schraegzug_bis_45__zul_Last_bei_B35_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Schraegzug_bis_45_Schraegzugbuegel_dbr_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Schraegzug_bis_45_Schraegzugbuegel_dbr_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Schraegzug_bis_45_Schraegzugbuegel_ds1_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Schraegzug_bis_45_Schraegzugbuegel_ds1_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Schraegzug_bis_45_Schraegzugbuegel_ls1_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Schraegzug_bis_45_Schraegzugbuegel_ls1_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Schraegzug_bis_45_zul_Tragf_B15_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Schraegzug_bis_45_zul_Tragf_B15_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Schraegzug_bis_45_zul_Tragf_B25_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Schraegzug_bis_45_zul_Tragf_B25_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Schraegzug_bis45_zul_Tragf_B15_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Schraegzug_bis45_zul_Tragf_B15_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Schraegzug_bis45_zul_Tragf_B25_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Schraegzug_bis45_zul_Tragf_B25_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Schraegzug_bis45_Zulagebewehrung_dbr_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Schraegzug_bis45_Zulagebewehrung_dbr_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Schraegzug_bis45_Zulagebewehrung_ds_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Schraegzug_bis45_Zulagebewehrung_ds_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Schraegzug_bis45_Zulagebewehrung_gestreckteLaenge_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Schraegzug_bis45_Zulagebewehrung_gestreckteLaenge_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Schraegzug_bis45_Zulagebewehrung_ls_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Schraegzug_bis45_Zulagebewehrung_ls_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Schraegzug_βg30__kreuzweise_Bewehrung_beidseitig_mm2_m() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Schraegzug_βg30__kreuzweise_Bewehrung_beidseitig_mm2_m", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Schraegzug_βg30__Randbewehrung_BSt_500_S_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Schraegzug_βg30__Randbewehrung_BSt_500_S_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Schraegzug_βg30__Schraegzugbewehrung_BSt_500_S_n__x_Lq_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Schraegzug_βg30__Schraegzugbewehrung_BSt_500_S_n__x_Lq_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Schraegzug_βg30__Steckbügel_BSt_500_S_n__x_L1_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Schraegzug_βg30__Steckbügel_BSt_500_S_n__x_L1_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Schraegzugbuegel_BSt_500_S_dbr1_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Schraegzugbuegel_BSt_500_S_dbr1_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Schraegzugbuegel_BSt_500_S_ds1_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Schraegzugbuegel_BSt_500_S_ds1_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Schraegzugbuegel_BSt_500_S_ls1_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Schraegzugbuegel_BSt_500_S_ls1_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Schwerpunkt() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Schwerpunkt", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Seilneigungsfaktor() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Seilneigungsfaktor", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Seilneigungswinkel() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Seilneigungswinkel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_smin_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_smin_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Steckbuegel__2_schnittig__BSt_500_S_Axialzugk30_ds_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Steckbuegel__2_schnittig__BSt_500_S_Axialzugk30_ds_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Steckbuegel__2_schnittig__BSt_500_S_Axialzugk30_l1_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Steckbuegel__2_schnittig__BSt_500_S_Axialzugk30_l1_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Steckbuegel__2_schnittig__BSt_500_S_Axialzugk30_Stueck() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Steckbuegel__2_schnittig__BSt_500_S_Axialzugk30_Stueck", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Steckbuegel__2_schnittig__BSt_500_S_Schraegzugg30_ds_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Steckbuegel__2_schnittig__BSt_500_S_Schraegzugg30_ds_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Steckbuegel__2_schnittig__BSt_500_S_Schraegzugg30_l1_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Steckbuegel__2_schnittig__BSt_500_S_Schraegzugg30_l1_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Steckbuegel__2_schnittig__BSt_500_S_Schraegzugg30_Stueck() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Steckbuegel__2_schnittig__BSt_500_S_Schraegzugg30_Stueck", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Steckbuegel_a1_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Steckbuegel_a1_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Steckbuegel_ds_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Steckbuegel_ds_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Steckbuegel_fuer_Zug_BSt_500_S_N_____X_L1_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Steckbuegel_fuer_Zug_BSt_500_S_N_____X_L1_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Steckbuegel_ls_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Steckbuegel_ls_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Steckbuegel_s_x_ls_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Steckbuegel_s_x_ls_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_steuckliste_positionen() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_steuckliste_positionen", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Stossfaktor_Baustelle() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Stossfaktor_Baustelle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Stossfaktor_Fertigteilwerk() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Stossfaktor_Fertigteilwerk", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_stueckliste_artikel() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_stueckliste_artikel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Stueckzahl() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Stueckzahl", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Stuetzenbreite_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Stuetzenbreite_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Sx() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Sx", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Sy() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Sy", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Sz() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Sz", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_t() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_t", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_t_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_t_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Tragfaehigkeit_Fzul_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Tragfaehigkeit_Fzul_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Transport_Fertigteilwerk() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Transport_Fertigteilwerk", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Transport_Montage_Baustelle() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Transport_Montage_Baustelle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Transport_Schraegzug__βg30___80__Fzul_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Transport_Schraegzug__βg30___80__Fzul_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Transport_Zug__β_30___100__Fzul_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Transport_Zug__β_30___100__Fzul_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_vergleich_ankerabmessungen() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_vergleich_ankerabmessungen", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_vergleich_aussparungskoerper() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_vergleich_aussparungskoerper", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_vergleich_bewehrung() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_vergleich_bewehrung", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Verw_Ankerschlaufe_Bauteildicke_dmin_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Verw_Ankerschlaufe_Bauteildicke_dmin_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Verw_Ankerschlaufe_Grundbewehrung_kreuzweise_mm2_m() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Verw_Ankerschlaufe_Grundbewehrung_kreuzweise_mm2_m", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Verw_Ankerschlaufe_zul_Tragf_B15_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Verw_Ankerschlaufe_zul_Tragf_B15_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Verw_Kombi_K_Perfekt_K_Univ_Kupp_Bauteildicke_dmin_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Verw_Kombi_K_Perfekt_K_Univ_Kupp_Bauteildicke_dmin_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Verw_Kombi_K_Perfekt_K_Univ_Kupp_Grundbewehrung_kreuzweise_mm2_m() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Verw_Kombi_K_Perfekt_K_Univ_Kupp_Grundbewehrung_kreuzweise_mm2_m", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Verw_Kombi_K_Perfekt_K_Univ_Kupp_zul_Tragf_B15_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Verw_Kombi_K_Perfekt_K_Univ_Kupp_zul_Tragf_B15_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Volumen() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Volumen", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Wanddicke_2___er_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Wanddicke_2___er_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_WB_Bestell_Nr() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_WB_Bestell_Nr", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Zug__β_30___kreuzweise_Bewehrung_beidseitig_mm2_m() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Zug__β_30___kreuzweise_Bewehrung_beidseitig_mm2_m", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Zug__β_30___Randbewehrung_BSt_500_S_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Zug__β_30___Randbewehrung_BSt_500_S_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Zug__β_30___Steckbuegel_BSt_500_S_n__x_L1_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Zug__β_30___Steckbuegel_BSt_500_S_n__x_L1_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Zug__β_30___Zug_Zulagebewehrung_BSt_500_S_n__x_L1_beidseitig_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Zug__β_30___Zug_Zulagebewehrung_BSt_500_S_n__x_L1_beidseitig_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Zug_Zulagebewehrung_B15_ls3_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Zug_Zulagebewehrung_B15_ls3_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Zug_Zulagebewehrung_B25_ls3_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Zug_Zulagebewehrung_B25_ls3_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Zug_Zulagebewehrung_B35_ls3_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Zug_Zulagebewehrung_B35_ls3_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Zug_Zulagebewehrung_BSt_500_S_n__x_L1_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Zug_Zulagebewehrung_BSt_500_S_n__x_L1_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Zug_Zulagebewehrung_ds3_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Zug_Zulagebewehrung_ds3_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Zug_β_30__kreuzweise_Bewehrung_beidseitig_mm2_m() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Zug_β_30__kreuzweise_Bewehrung_beidseitig_mm2_m", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Zug_β_30__Randbewehrung_BSt_500_S_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Zug_β_30__Randbewehrung_BSt_500_S_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Zug_β_30__Steckbuegel_BSt_500_S_n__x_L1_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Zug_β_30__Steckbuegel_BSt_500_S_n__x_L1_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Zugzulage_BSt_500___x_L() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Zugzulage_BSt_500___x_L", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_zul_Last_Aufstellen_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_zul_Last_Aufstellen_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_zul_Last_Axialzug_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_zul_Last_Axialzug_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_zul_Last_Querzug_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_zul_Last_Querzug_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_zul_Last_Schraegzug_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_zul_Last_Schraegzug_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_zul_Stuetzengewicht_B15_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_zul_Stuetzengewicht_B15_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_zul_Stuetzengewicht_B25_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_zul_Stuetzengewicht_B25_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_zul_Tragf_Aufstellen_Querzug__B15_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_zul_Tragf_Aufstellen_Querzug__B15_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_zul_Tragf_Aufstellen_Querzug__B25_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_zul_Tragf_Aufstellen_Querzug__B25_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_zul_Tragf_Axial_Schraegzug_bis_45_B45_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_zul_Tragf_Axial_Schraegzug_bis_45_B45_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_zul_Tragf_Axial_Schraegzug_bis_45_B55_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_zul_Tragf_Axial_Schraegzug_bis_45_B55_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_zul_Tragf_Axialzug_B15_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_zul_Tragf_Axialzug_B15_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_zul_Tragf_Axialzug_B25_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_zul_Tragf_Axialzug_B25_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_zul_Tragf_Axialzug_bis_30__B15_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_zul_Tragf_Axialzug_bis_30__B15_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_zul_Tragf_Axialzug_bis10_B15_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_zul_Tragf_Axialzug_bis10_B15_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_zul_Tragf_Axialzug_bis30_B15_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_zul_Tragf_Axialzug_bis30_B15_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_zul_Tragf_Axialzug_bis30_B25_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_zul_Tragf_Axialzug_bis30_B25_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_zul_Tragf_Axialzug_Schraegzug_bis_45__B25_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_zul_Tragf_Axialzug_Schraegzug_bis_45__B25_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_zul_Tragf_Axialzug_Schraegzug_bis_45__B35_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_zul_Tragf_Axialzug_Schraegzug_bis_45__B35_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_zul_Tragf_Axialzug_Schraegzug_bis_45__B45_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_zul_Tragf_Axialzug_Schraegzug_bis_45__B45_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_zul_Tragf_Axialzug_Schraegzug_bis_45__B55_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_zul_Tragf_Axialzug_Schraegzug_bis_45__B55_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_zul_Tragf_Axialzug_Schraegzug_bis30_B15_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_zul_Tragf_Axialzug_Schraegzug_bis30_B15_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_zul_Tragf_Axialzug_Schraegzug_bis30_B25_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_zul_Tragf_Axialzug_Schraegzug_bis30_B25_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_zul_Tragf_Axialzug_Schraegzug_bis45_B25_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_zul_Tragf_Axialzug_Schraegzug_bis45_B25_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_zul_Tragf_Axialzug_Schraegzug_bis45_B35_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_zul_Tragf_Axialzug_Schraegzug_bis45_B35_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_zul_Tragf_B15_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_zul_Tragf_B15_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_zul_Tragf_B25_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_zul_Tragf_B25_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_zul_Tragf_B35_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_zul_Tragf_B35_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_zul_Tragf_B45_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_zul_Tragf_B45_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Zul_Tragf_bei_min_Plattendicke_B15_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Zul_Tragf_bei_min_Plattendicke_B15_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Zul_Tragf_bei_min_Plattendicke_B25_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Zul_Tragf_bei_min_Plattendicke_B25_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Zul_Tragf_bei_min_Plattendicke_B35_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Zul_Tragf_bei_min_Plattendicke_B35_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Zul_Tragf_bei_min_Plattendicke_Plattendicke_B2_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Zul_Tragf_bei_min_Plattendicke_Plattendicke_B2_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Zul_Tragf_bei_normaler_Plattendicke_B15_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Zul_Tragf_bei_normaler_Plattendicke_B15_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Zul_Tragf_bei_normaler_Plattendicke_B25_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Zul_Tragf_bei_normaler_Plattendicke_B25_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Zul_Tragf_bei_normaler_Plattendicke_B35_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Zul_Tragf_bei_normaler_Plattendicke_B35_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Zul_Tragf_bei_normaler_Plattendicke_Plattendicke_B3_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Zul_Tragf_bei_normaler_Plattendicke_Plattendicke_B3_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_zul_Tragf_Querzug_B35_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_zul_Tragf_Querzug_B35_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_zul_Tragf_Querzug_B45_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_zul_Tragf_Querzug_B45_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_zul_Tragf_Querzug_B55_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_zul_Tragf_Querzug_B55_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_zul_Tragf_Querzug_bis90_B15_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_zul_Tragf_Querzug_bis90_B15_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_zul_Tragf_Querzug_bis90_B25_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_zul_Tragf_Querzug_bis90_B25_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_zul_Tragf_Querzug_bis90_B35_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_zul_Tragf_Querzug_bis90_B35_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_zul_Tragf_Schraegzug_bis_45__B15_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_zul_Tragf_Schraegzug_bis_45__B15_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_zul_Tragf_Schraegzug_bis45_B15_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_zul_Tragf_Schraegzug_bis45_B15_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_zul_Tragf_Schraegzug_bis45_B25_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_zul_Tragf_Schraegzug_bis45_B25_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_zul_Tragf_Zug_Schraegzug_B35_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_zul_Tragf_Zug_Schraegzug_B35_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_zul_Tragf_Zug_Schraegzug_B45_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_zul_Tragf_Zug_Schraegzug_B45_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_zul_Tragf_Zug_Schraegzug_B55_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_zul_Tragf_Zug_Schraegzug_B55_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_zul_Tragfaehigkeit_Axialzug_Schraegzug_Querzug_B15_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_zul_Tragfaehigkeit_Axialzug_Schraegzug_Querzug_B15_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_zul_Tragfaehigkeit_Axialzug_Schraegzug_Querzug_B25_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_zul_Tragfaehigkeit_Axialzug_Schraegzug_Querzug_B25_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_zul_Tragfaehigkeit_Axialzug_Schraegzug_Querzug_B35_B45_B55_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_zul_Tragfaehigkeit_Axialzug_Schraegzug_Querzug_B35_B45_B55_kN", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
