Option Strict On
Option Explicit On

Namespace My.Resources

    Partial Friend Module Resources

        Friend ReadOnly Property cResultsDisplay_Erf_Zusatzbewehrung_Axial__Schraegzug_Zulagebewehrung_ls3_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Erf_Zusatzbewehrung_Axial__Schraegzug_Zulagebewehrung_ls3_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Erf_Zusatzbewehrung_Axialzug_bis10_dbr1_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Erf_Zusatzbewehrung_Axialzug_bis10_dbr1_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Erf_Zusatzbewehrung_Axialzug_bis10_ds1_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Erf_Zusatzbewehrung_Axialzug_bis10_ds1_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Erf_Zusatzbewehrung_Axialzug_bis10_ls1_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Erf_Zusatzbewehrung_Axialzug_bis10_ls1_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Erf_Zusatzbewehrung_Axialzug_bis10_Randbewehrung() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Erf_Zusatzbewehrung_Axialzug_bis10_Randbewehrung", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Erf_Zusatzbewehrung_Axialzug_bis30_dbr1_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Erf_Zusatzbewehrung_Axialzug_bis30_dbr1_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Erf_Zusatzbewehrung_Axialzug_bis30_ds1_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Erf_Zusatzbewehrung_Axialzug_bis30_ds1_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Erf_Zusatzbewehrung_Axialzug_bis30_ls1_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Erf_Zusatzbewehrung_Axialzug_bis30_ls1_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Erf_Zusatzbewehrung_Axialzug_bis30_Randbewehrung() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Erf_Zusatzbewehrung_Axialzug_bis30_Randbewehrung", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Erf_Zusatzbewehrung_Querzug_bis90_ds2_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Erf_Zusatzbewehrung_Querzug_bis90_ds2_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Erf_Zusatzbewehrung_Querzug_bis90_h2_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Erf_Zusatzbewehrung_Querzug_bis90_h2_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Erf_Zusatzbewehrung_Querzug_bis90_ls2_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Erf_Zusatzbewehrung_Querzug_bis90_ls2_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Erf_Zusatzbewehrung_Querzug_bis90_r1_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Erf_Zusatzbewehrung_Querzug_bis90_r1_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Erf_Zusatzbewehrung_Schraegzug_bis30_dbr_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Erf_Zusatzbewehrung_Schraegzug_bis30_dbr_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Erf_Zusatzbewehrung_Schraegzug_bis30_ds1_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Erf_Zusatzbewehrung_Schraegzug_bis30_ds1_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Erf_Zusatzbewehrung_Schraegzug_bis30_ls1_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Erf_Zusatzbewehrung_Schraegzug_bis30_ls1_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Erf_Zusatzbewehrung_Schraegzug_bis45_B15_ls1_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Erf_Zusatzbewehrung_Schraegzug_bis45_B15_ls1_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Erf_Zusatzbewehrung_Schraegzug_bis45_B25_ls1_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Erf_Zusatzbewehrung_Schraegzug_bis45_B25_ls1_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Erf_Zusatzbewehrung_Schraegzug_bis45_B35_ls1_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Erf_Zusatzbewehrung_Schraegzug_bis45_B35_ls1_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Erf_Zusatzbewehrung_Schraegzug_bis45_dbr_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Erf_Zusatzbewehrung_Schraegzug_bis45_dbr_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Erf_Zusatzbewehrung_Schraegzug_bis45_dbr2_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Erf_Zusatzbewehrung_Schraegzug_bis45_dbr2_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Erf_Zusatzbewehrung_Schraegzug_bis45_ds1_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Erf_Zusatzbewehrung_Schraegzug_bis45_ds1_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Erf_Zusatzbewehrung_Schraegzug_bis45_ds2_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Erf_Zusatzbewehrung_Schraegzug_bis45_ds2_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Erf_Zusatzbewehrung_Schraegzug_bis45_ls1_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Erf_Zusatzbewehrung_Schraegzug_bis45_ls1_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Erf_Zusatzbewehrung_Schraegzug_bis45_ls2_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Erf_Zusatzbewehrung_Schraegzug_bis45_ls2_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Erf_Zusatzbewehrung_Schraegzug_Schraegzugbuegel_dbr_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Erf_Zusatzbewehrung_Schraegzug_Schraegzugbuegel_dbr_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Erf_Zusatzbewehrung_Schraegzug_Schraegzugbuegel_ds1_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Erf_Zusatzbewehrung_Schraegzug_Schraegzugbuegel_ds1_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Erf_Zusatzbewehrung_Schraegzug_Schraegzugbuegel_ls1_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Erf_Zusatzbewehrung_Schraegzug_Schraegzugbuegel_ls1_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_ErhoehtePlattendicke_B_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_ErhoehtePlattendicke_B_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_ErhohtePlattendicke_zul_Tragf_Axialzug_Schraegzug_bis45_B15_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_ErhohtePlattendicke_zul_Tragf_Axialzug_Schraegzug_bis45_B15_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_ErhohtePlattendicke_zul_Tragf_Axialzug_Schraegzug_bis45_B25_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_ErhohtePlattendicke_zul_Tragf_Axialzug_Schraegzug_bis45_B25_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_ErhohtePlattendicke_zul_Tragf_Axialzug_Schraegzug_bis45_B35_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_ErhohtePlattendicke_zul_Tragf_Axialzug_Schraegzug_bis45_B35_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_ez_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_ez_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_f_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_f_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Fehler() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Fehler", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_FV_Bestell_Nr() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_FV_Bestell_Nr", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_g_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_g_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_GE_Bestell_Nr() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_GE_Bestell_Nr", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Gesamtlasten() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Gesamtlasten", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_GewaehlterAnker() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_GewaehlterAnker", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Gewicht() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Gewicht", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Gewinde_Rd() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Gewinde_Rd", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Gewindegroeβe_M() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Gewindegroeβe_M", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Grundbewehrung_kreuzweise_beidseitig_mm2_m() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Grundbewehrung_kreuzweise_beidseitig_mm2_m", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Grundbewehrung_kreuzweise_mm2_m() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Grundbewehrung_kreuzweise_mm2_m", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_h_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_h_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_k_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_k_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_k1_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_k1_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_kein() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_kein", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_KeinAnkerMoeglich() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_KeinAnkerMoeglich", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_KeinFehler() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_KeinFehler", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_l_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_l_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_L1_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_L1_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Lasten() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Lasten", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Lastgruppe_t() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Lastgruppe_t", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Laststufe_t() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Laststufe_t", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Linienlast_FalscheLage() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Linienlast_FalscheLage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Ll_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Ll_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_m() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_m", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_MatAusfuehrung() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_MatAusfuehrung", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Message_BitteNeuBerechnen() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Message_BitteNeuBerechnen", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Message_KeineAktuellenDaten() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Message_KeineAktuellenDaten", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Min_Kranhakenshoehe() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Min_Kranhakenshoehe", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Mindestachsabstaende_ez_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Mindestachsabstaende_ez_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Mindestachsabstand_ez_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Mindestachsabstand_ez_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Mindestbalkenhoehe_B1_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Mindestbalkenhoehe_B1_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Mindestbalkenhoehe_d1_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Mindestbalkenhoehe_d1_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Mindestbauteildicke__2_x_er__mit_Zulage_TPA_FA_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Mindestbauteildicke__2_x_er__mit_Zulage_TPA_FA_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Mindestbauteildicke__2_x_er__mit_Zulage_TPA_FE_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Mindestbauteildicke__2_x_er__mit_Zulage_TPA_FE_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Mindestbauteildicke__2_x_er__ohne_Zulage_TPA_FA_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Mindestbauteildicke__2_x_er__ohne_Zulage_TPA_FA_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Mindestbauteildicke__2_x_er__ohne_Zulage_TPA_FE_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Mindestbauteildicke__2_x_er__ohne_Zulage_TPA_FE_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Mindestbauteildicke_2___er_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Mindestbauteildicke_2___er_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Mindestbauteildicke_2_x_er_B15_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Mindestbauteildicke_2_x_er_B15_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Mindestbauteildicke_2_x_er_B25_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Mindestbauteildicke_2_x_er_B25_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Mindestbauteildicke_2_x_er_B35_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Mindestbauteildicke_2_x_er_B35_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Mindestbauteildicke_2_x_er_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Mindestbauteildicke_2_x_er_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Mindestbauteildicke_B_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Mindestbauteildicke_B_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Mindestbauteildicke_B35_t_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Mindestbauteildicke_B35_t_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Mindestbauteildicke_B45_t_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Mindestbauteildicke_B45_t_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Mindestbauteildicke_B55_t_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Mindestbauteildicke_B55_t_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Mindestbauteildicke_t_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Mindestbauteildicke_t_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Mindestplattendicke_2_x_er_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Mindestplattendicke_2_x_er_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Mindestplattendicke_B_min_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Mindestplattendicke_B_min_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Mindestplattendicke_B_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Mindestplattendicke_B_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Mindestplattendicke_d2_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Mindestplattendicke_d2_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_MindestPlattendicke_zul_Tragf_Axialzug_Schraegzug_bis45_B15_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_MindestPlattendicke_zul_Tragf_Axialzug_Schraegzug_bis45_B15_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_MindestPlattendicke_zul_Tragf_Axialzug_Schraegzug_bis45_B25_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_MindestPlattendicke_zul_Tragf_Axialzug_Schraegzug_bis45_B25_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_MindestPlattendicke_zul_Tragf_Axialzug_Schraegzug_bis45_B35_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_MindestPlattendicke_zul_Tragf_Axialzug_Schraegzug_bis45_B35_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Mindestrand_bzw_Achsabstand_er_B15_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Mindestrand_bzw_Achsabstand_er_B15_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Mindestrand_bzw_Achsabstand_ez_B15_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Mindestrand_bzw_Achsabstand_ez_B15_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Mindestrandabstaende_Balken_er_B15_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Mindestrandabstaende_Balken_er_B15_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Mindestrandabstaende_Balken_er_B25_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Mindestrandabstaende_Balken_er_B25_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Mindestrandabstaende_Balken_er_B35_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Mindestrandabstaende_Balken_er_B35_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Mindestrandabstaende_Platten_er_B15_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Mindestrandabstaende_Platten_er_B15_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Mindestrandabstaende_Platten_er_B25_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Mindestrandabstaende_Platten_er_B25_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Mindestrandabstaende_Platten_er_B35_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Mindestrandabstaende_Platten_er_B35_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Mindestrandabstand_er_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Mindestrandabstand_er_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_mm2_m() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_mm2_m", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_N_mm2() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_N_mm2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Oeffnung_FalscheLage() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Oeffnung_FalscheLage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_partsList() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_partsList", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Plattendicke_Bmin_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Plattendicke_Bmin_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_PositionsName() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_PositionsName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Punktlast_FalscheLage() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Punktlast_FalscheLage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Querzug__Aufstellen__zul_Tragf_B15_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Querzug__Aufstellen__zul_Tragf_B15_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Querzug__Aufstellen__zul_Tragf_B25_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Querzug__Aufstellen__zul_Tragf_B25_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Querzug_bis90_Umlenkbewehrung_dbr_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Querzug_bis90_Umlenkbewehrung_dbr_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Querzug_bis90_Umlenkbewehrung_ds2_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Querzug_bis90_Umlenkbewehrung_ds2_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Querzug_bis90_Umlenkbewehrung_gestreckteLaenge_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Querzug_bis90_Umlenkbewehrung_gestreckteLaenge_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Querzug_bis90_Umlenkbewehrung_l2_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Querzug_bis90_Umlenkbewehrung_l2_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Querzug_bis90_zul_Tragf_B15_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Querzug_bis90_zul_Tragf_B15_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Querzug_bis90_zul_Tragf_B25_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Querzug_bis90_zul_Tragf_B25_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Querzug_bis90_Zulagebewehrung_ds1_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Querzug_bis90_Zulagebewehrung_ds1_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Querzug_bis90_Zulagebewehrung_l1_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Querzug_bis90_Zulagebewehrung_l1_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Randabstand_ez_2_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Randabstand_ez_2_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Randbewehrung_BSt_500_S_beidseitig_ds2_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Randbewehrung_BSt_500_S_beidseitig_ds2_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Randbewehrung_ds2_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Randbewehrung_ds2_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Randbewehrung_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Randbewehrung_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Rohrdicke_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Rohrdicke_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Rohrdicke_t_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Rohrdicke_t_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Rohrwanddicke_sw_min_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Rohrwanddicke_sw_min_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Schalungsflaeche() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Schalungsflaeche", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Schalungshaftung() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Schalungshaftung", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Schraegzug__βg_30___kreuzweise_Bewehrung_beidseitig_mm2_m() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Schraegzug__βg_30___kreuzweise_Bewehrung_beidseitig_mm2_m", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Schraegzug__βg_30___Randbewehrung_BSt_500_S_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Schraegzug__βg_30___Randbewehrung_BSt_500_S_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Schraegzug__βg_30___Schraegzugbewehrung_BSt_500_S_n__x_Lq_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Schraegzug__βg_30___Schraegzugbewehrung_BSt_500_S_n__x_Lq_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Schraegzug__βg_30___Steckbuegel_BSt_500_S_n__x_L1_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Schraegzug__βg_30___Steckbuegel_BSt_500_S_n__x_L1_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Schraegzug__βg_30___Zug_Zulagebewehrung_BSt_500_S_n__x_L1_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Schraegzug__βg_30___Zug_Zulagebewehrung_BSt_500_S_n__x_L1_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Schraegzug_bis_45__zul_Last_bei_B15_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Schraegzug_bis_45__zul_Last_bei_B15_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Schraegzug_bis_45__zul_Last_bei_B25_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Schraegzug_bis_45__zul_Last_bei_B25_kN", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
