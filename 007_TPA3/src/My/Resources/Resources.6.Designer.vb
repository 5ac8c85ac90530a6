Namespace My.Resources

    Partial Friend Module Resources

        Friend ReadOnly Property frmAnkeranordnung_DoppelTraverse() As String
            Get
                Return ResourceManager.GetString("frmAnkeranordnung_DoppelTraverse", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAnkeranordnung_Frei() As String
            Get
                Return ResourceManager.GetString("frmAnkeranordnung_Frei", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAnkeranordnung_lblAnkeranzahl() As String
            Get
                Return ResourceManager.GetString("frmAnkeranordnung_lblAnkeranzahl", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAnkeranordnung_lblAusgleichswippe() As String
            Get
                Return ResourceManager.GetString("frmAnkeranordnung_lblAusgleichswippe", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAnkeranordnung_lblBefestigungspunkte() As String
            Get
                Return ResourceManager.GetString("frmAnkeranordnung_lblBefestigungspunkte", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAnkeranordnung_lblGehaengeTyp() As String
            Get
                Return ResourceManager.GetString("frmAnkeranordnung_lblGehaengeTyp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAnkeranordnung_lblSeilneigungswinkel() As String
            Get
                Return ResourceManager.GetString("frmAnkeranordnung_lblSeilneigungswinkel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAnkeranordnung_lblTraverseRichtung() As String
            Get
                Return ResourceManager.GetString("frmAnkeranordnung_lblTraverseRichtung", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAnkeranordnung_manuell() As String
            Get
                Return ResourceManager.GetString("frmAnkeranordnung_manuell", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAnkeranordnung_Message_AnordnungZuruecksetzen_Line1() As String
            Get
                Return ResourceManager.GetString("frmAnkeranordnung_Message_AnordnungZuruecksetzen_Line1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAnkeranordnung_Message_VollSymetrieZuruecksetzen_Line1() As String
            Get
                Return ResourceManager.GetString("frmAnkeranordnung_Message_VollSymetrieZuruecksetzen_Line1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAnkeranordnung_Message_VollSymetrieZuruecksetzen_Line2() As String
            Get
                Return ResourceManager.GetString("frmAnkeranordnung_Message_VollSymetrieZuruecksetzen_Line2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAnkeranordnung_Message_WrongInputFormat() As String
            Get
                Return ResourceManager.GetString("frmAnkeranordnung_Message_WrongInputFormat", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAnkeranordnung_No() As String
            Get
                Return ResourceManager.GetString("frmAnkeranordnung_No", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAnkeranordnung_Richtung_X() As String
            Get
                Return ResourceManager.GetString("frmAnkeranordnung_Richtung_X", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAnkeranordnung_Richtung_Y() As String
            Get
                Return ResourceManager.GetString("frmAnkeranordnung_Richtung_Y", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAnkeranordnung_Rohr_ImKaempfer() As String
            Get
                Return ResourceManager.GetString("frmAnkeranordnung_Rohr_ImKaempfer", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAnkeranordnung_Rohr_ImScheitel() As String
            Get
                Return ResourceManager.GetString("frmAnkeranordnung_Rohr_ImScheitel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAnkeranordnung_SchachtKasten_InSohleAussen() As String
            Get
                Return ResourceManager.GetString("frmAnkeranordnung_SchachtKasten_InSohleAussen", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAnkeranordnung_SchachtKasten_InSohleInnen() As String
            Get
                Return ResourceManager.GetString("frmAnkeranordnung_SchachtKasten_InSohleInnen", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAnkeranordnung_SchachtKasten_InWaendenStirnseitig() As String
            Get
                Return ResourceManager.GetString("frmAnkeranordnung_SchachtKasten_InWaendenStirnseitig", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAnkeranordnung_SchachtKasten_InWaendenWandseitig() As String
            Get
                Return ResourceManager.GetString("frmAnkeranordnung_SchachtKasten_InWaendenWandseitig", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAnkeranordnung_SeilKette() As String
            Get
                Return ResourceManager.GetString("frmAnkeranordnung_SeilKette", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAnkeranordnung_Standard() As String
            Get
                Return ResourceManager.GetString("frmAnkeranordnung_Standard", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAnkeranordnung_Stuetze_ImKopf() As String
            Get
                Return ResourceManager.GetString("frmAnkeranordnung_Stuetze_ImKopf", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAnkeranordnung_Stuetze_QuerDurch() As String
            Get
                Return ResourceManager.GetString("frmAnkeranordnung_Stuetze_QuerDurch", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAnkeranordnung_Traverse() As String
            Get
                Return ResourceManager.GetString("frmAnkeranordnung_Traverse", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAnkeranordnung_Voll() As String
            Get
                Return ResourceManager.GetString("frmAnkeranordnung_Voll", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAnkeranordnung_X() As String
            Get
                Return ResourceManager.GetString("frmAnkeranordnung_X", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAnkeranordnung_Y() As String
            Get
                Return ResourceManager.GetString("frmAnkeranordnung_Y", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAnkeranordnung_Yes() As String
            Get
                Return ResourceManager.GetString("frmAnkeranordnung_Yes", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAnkerauswahl_Alle() As String
            Get
                Return ResourceManager.GetString("frmAnkerauswahl_Alle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAnkerauswahl_Chrom_6_frei_zinkbeschichtet() As String
            Get
                Return ResourceManager.GetString("frmAnkerauswahl_Chrom_6_frei_zinkbeschichtet", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAnkerauswahl_LANLADEX() As String
            Get
                Return ResourceManager.GetString("frmAnkerauswahl_LANLADEX", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAnkerauswahl_LANLADEX_Kugelkopfanker() As String
            Get
                Return ResourceManager.GetString("frmAnkerauswahl_LANLADEX_Kugelkopfanker", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAnkerauswahl_dgvAnkerauswahl_colSelectedAnchors() As String
            Get
                Return ResourceManager.GetString("frmAnkerauswahl_dgvAnkerauswahl_colSelectedAnchors", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAnkerauswahl_Dickschichtpassiviert() As String
            Get
                Return ResourceManager.GetString("frmAnkerauswahl_Dickschichtpassiviert", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAnkerauswahl_Edelstahl() As String
            Get
                Return ResourceManager.GetString("frmAnkerauswahl_Edelstahl", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAnkerauswahl_Feuerverzinkt() As String
            Get
                Return ResourceManager.GetString("frmAnkerauswahl_Feuerverzinkt", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAnkerauswahl_Obvotra() As String
            Get
                Return ResourceManager.GetString("frmAnkerauswahl_Obvotra", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAnkerauswahl_Obvotra_Ringanker() As String
            Get
                Return ResourceManager.GetString("frmAnkerauswahl_Obvotra_Ringanker", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAnkerauswahl_Geometisiert() As String
            Get
                Return ResourceManager.GetString("frmAnkerauswahl_Geometisiert", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAnkerauswahl_HD() As String
            Get
                Return ResourceManager.GetString("frmAnkerauswahl_HD", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAnkerauswahl_HD_Anker() As String
            Get
                Return ResourceManager.GetString("frmAnkerauswahl_HD_Anker", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAnkerauswahl_Hulsenanker() As String
            Get
                Return ResourceManager.GetString("frmAnkerauswahl_Hulsenanker", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAnkerauswahl_lblAnkersystem() As String
            Get
                Return ResourceManager.GetString("frmAnkerauswahl_lblAnkersystem", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAnkerauswahl_lblAnkertyp() As String
            Get
                Return ResourceManager.GetString("frmAnkerauswahl_lblAnkertyp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAnkerauswahl_lblMatAusfuehrung() As String
            Get
                Return ResourceManager.GetString("frmAnkerauswahl_lblMatAusfuehrung", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAnkerauswahl_Walzblank() As String
            Get
                Return ResourceManager.GetString("frmAnkerauswahl_Walzblank", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAuswahlAllgemein_Aufstellanker() As String
            Get
                Return ResourceManager.GetString("frmAuswahlAllgemein_Aufstellanker", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAuswahlAllgemein_Balken() As String
            Get
                Return ResourceManager.GetString("frmAuswahlAllgemein_Balken", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAuswahlAllgemein_Balken_Binder() As String
            Get
                Return ResourceManager.GetString("frmAuswahlAllgemein_Balken_Binder", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAuswahlAllgemein_Balken_Doppel_T_Traeger() As String
            Get
                Return ResourceManager.GetString("frmAuswahlAllgemein_Balken_Doppel_T_Traeger", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAuswahlAllgemein_Balken_Rechteck() As String
            Get
                Return ResourceManager.GetString("frmAuswahlAllgemein_Balken_Rechteck", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAuswahlAllgemein_cboElementBalken_Binder() As String
            Get
                Return ResourceManager.GetString("frmAuswahlAllgemein_cboElementBalken_Binder", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAuswahlAllgemein_cboElementBalken_Doppel_T_Traeger() As String
            Get
                Return ResourceManager.GetString("frmAuswahlAllgemein_cboElementBalken_Doppel_T_Traeger", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAuswahlAllgemein_cboElementBalken_Rechteck() As String
            Get
                Return ResourceManager.GetString("frmAuswahlAllgemein_cboElementBalken_Rechteck", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAuswahlAllgemein_cboElementPlatte_Kassettendecke() As String
            Get
                Return ResourceManager.GetString("frmAuswahlAllgemein_cboElementPlatte_Kassettendecke", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAuswahlAllgemein_cboElementPlatte_Pi() As String
            Get
                Return ResourceManager.GetString("frmAuswahlAllgemein_cboElementPlatte_Pi", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAuswahlAllgemein_cboElementPlatte_Standard() As String
            Get
                Return ResourceManager.GetString("frmAuswahlAllgemein_cboElementPlatte_Standard", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAuswahlAllgemein_cboElementRohr_Standard() As String
            Get
                Return ResourceManager.GetString("frmAuswahlAllgemein_cboElementRohr_Standard", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAuswahlAllgemein_cboElementSchachtKasten_Rechteckig() As String
            Get
                Return ResourceManager.GetString("frmAuswahlAllgemein_cboElementSchachtKasten_Rechteckig", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAuswahlAllgemein_cboElementSchachtKasten_Rund() As String
            Get
                Return ResourceManager.GetString("frmAuswahlAllgemein_cboElementSchachtKasten_Rund", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAuswahlAllgemein_cboElementStuetze_Standard() As String
            Get
                Return ResourceManager.GetString("frmAuswahlAllgemein_cboElementStuetze_Standard", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAuswahlAllgemein_cboElementWand_Sandwich() As String
            Get
                Return ResourceManager.GetString("frmAuswahlAllgemein_cboElementWand_Sandwich", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAuswahlAllgemein_cboElementWand_Standard() As String
            Get
                Return ResourceManager.GetString("frmAuswahlAllgemein_cboElementWand_Standard", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAuswahlAllgemein_cboHebendesElement_Balken() As String
            Get
                Return ResourceManager.GetString("frmAuswahlAllgemein_cboHebendesElement_Balken", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAuswahlAllgemein_cboHebendesElement_Platte() As String
            Get
                Return ResourceManager.GetString("frmAuswahlAllgemein_cboHebendesElement_Platte", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAuswahlAllgemein_cboHebendesElement_Rohr() As String
            Get
                Return ResourceManager.GetString("frmAuswahlAllgemein_cboHebendesElement_Rohr", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAuswahlAllgemein_cboHebendesElement_SchachtKasten() As String
            Get
                Return ResourceManager.GetString("frmAuswahlAllgemein_cboHebendesElement_SchachtKasten", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAuswahlAllgemein_cboHebendesElement_Stuetze() As String
            Get
                Return ResourceManager.GetString("frmAuswahlAllgemein_cboHebendesElement_Stuetze", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAuswahlAllgemein_cboHebendesElement_Wand() As String
            Get
                Return ResourceManager.GetString("frmAuswahlAllgemein_cboHebendesElement_Wand", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAuswahlAllgemein_cboVerwendung_Aufstellanker() As String
            Get
                Return ResourceManager.GetString("frmAuswahlAllgemein_cboVerwendung_Aufstellanker", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAuswahlAllgemein_cboVerwendung_Transportanker() As String
            Get
                Return ResourceManager.GetString("frmAuswahlAllgemein_cboVerwendung_Transportanker", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAuswahlAllgemein_Kein() As String
            Get
                Return ResourceManager.GetString("frmAuswahlAllgemein_Kein", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAuswahlAllgemein_lblElementTyp() As String
            Get
                Return ResourceManager.GetString("frmAuswahlAllgemein_lblElementTyp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAuswahlAllgemein_lblHebendesElement() As String
            Get
                Return ResourceManager.GetString("frmAuswahlAllgemein_lblHebendesElement", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAuswahlAllgemein_lblVerwendung() As String
            Get
                Return ResourceManager.GetString("frmAuswahlAllgemein_lblVerwendung", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAuswahlAllgemein_Platte() As String
            Get
                Return ResourceManager.GetString("frmAuswahlAllgemein_Platte", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAuswahlAllgemein_Platte_Kassettendecke() As String
            Get
                Return ResourceManager.GetString("frmAuswahlAllgemein_Platte_Kassettendecke", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAuswahlAllgemein_Platte_Pi() As String
            Get
                Return ResourceManager.GetString("frmAuswahlAllgemein_Platte_Pi", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAuswahlAllgemein_Platte_Standard() As String
            Get
                Return ResourceManager.GetString("frmAuswahlAllgemein_Platte_Standard", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAuswahlAllgemein_Rohr() As String
            Get
                Return ResourceManager.GetString("frmAuswahlAllgemein_Rohr", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAuswahlAllgemein_Schacht_Kasten() As String
            Get
                Return ResourceManager.GetString("frmAuswahlAllgemein_Schacht_Kasten", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAuswahlAllgemein_SchachtKasten_Rechteckig() As String
            Get
                Return ResourceManager.GetString("frmAuswahlAllgemein_SchachtKasten_Rechteckig", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAuswahlAllgemein_SchachtKasten_Rund() As String
            Get
                Return ResourceManager.GetString("frmAuswahlAllgemein_SchachtKasten_Rund", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAuswahlAllgemein_Stuetze() As String
            Get
                Return ResourceManager.GetString("frmAuswahlAllgemein_Stuetze", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAuswahlAllgemein_Transportanker() As String
            Get
                Return ResourceManager.GetString("frmAuswahlAllgemein_Transportanker", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAuswahlAllgemein_Wand() As String
            Get
                Return ResourceManager.GetString("frmAuswahlAllgemein_Wand", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAuswahlAllgemein_Wand_Sandwich() As String
            Get
                Return ResourceManager.GetString("frmAuswahlAllgemein_Wand_Sandwich", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAuswahlAllgemein_Wand_Standard() As String
            Get
                Return ResourceManager.GetString("frmAuswahlAllgemein_Wand_Standard", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmContact_DalnonoAnschrift_Line1() As String
            Get
                Return ResourceManager.GetString("frmContact_DalnonoAnschrift_Line1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmContact_DalnonoAnschrift_Line2() As String
            Get
                Return ResourceManager.GetString("frmContact_DalnonoAnschrift_Line2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmContact_DalnonoAnschrift_Line3() As String
            Get
                Return ResourceManager.GetString("frmContact_DalnonoAnschrift_Line3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmContact_DalnonoAnschrift_Line4() As String
            Get
                Return ResourceManager.GetString("frmContact_DalnonoAnschrift_Line4", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmContact_KompetenzCenter_Email() As String
            Get
                Return ResourceManager.GetString("frmContact_KompetenzCenter_Email", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmContact_KompetenzCenter_Fax() As String
            Get
                Return ResourceManager.GetString("frmContact_KompetenzCenter_Fax", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmContact_KompetenzCenter_Tel() As String
            Get
                Return ResourceManager.GetString("frmContact_KompetenzCenter_Tel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmContact_KompetenzCenter_VerantwortlicherName() As String
            Get
                Return ResourceManager.GetString("frmContact_KompetenzCenter_VerantwortlicherName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmContact_Vertrieb_Email() As String
            Get
                Return ResourceManager.GetString("frmContact_Vertrieb_Email", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmContact_Vertrieb_Fax() As String
            Get
                Return ResourceManager.GetString("frmContact_Vertrieb_Fax", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmContact_Vertrieb_Tel() As String
            Get
                Return ResourceManager.GetString("frmContact_Vertrieb_Tel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGeometrie_Aussparung() As String
            Get
                Return ResourceManager.GetString("frmGeometrie_Aussparung", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGeometrie_cboDeckel_Kein() As String
            Get
                Return ResourceManager.GetString("frmGeometrie_cboDeckel_Kein", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGeometrie_cboDeckel_Oben() As String
            Get
                Return ResourceManager.GetString("frmGeometrie_cboDeckel_Oben", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGeometrie_cboDeckel_Unten() As String
            Get
                Return ResourceManager.GetString("frmGeometrie_cboDeckel_Unten", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGeometrie_dgvAussparungen_colBreite() As String
            Get
                Return ResourceManager.GetString("frmGeometrie_dgvAussparungen_colBreite", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGeometrie_dgvAussparungen_colDX() As String
            Get
                Return ResourceManager.GetString("frmGeometrie_dgvAussparungen_colDX", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGeometrie_dgvAussparungen_colDY() As String
            Get
                Return ResourceManager.GetString("frmGeometrie_dgvAussparungen_colDY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGeometrie_dgvAussparungen_colLaenge() As String
            Get
                Return ResourceManager.GetString("frmGeometrie_dgvAussparungen_colLaenge", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGeometrie_dgvAussparungen_colNum() As String
            Get
                Return ResourceManager.GetString("frmGeometrie_dgvAussparungen_colNum", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGeometrie_dgvWandSchichten_colDicke() As String
            Get
                Return ResourceManager.GetString("frmGeometrie_dgvWandSchichten_colDicke", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGeometrie_dgvWandSchichten_colDX() As String
            Get
                Return ResourceManager.GetString("frmGeometrie_dgvWandSchichten_colDX", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGeometrie_dgvWandSchichten_colDY() As String
            Get
                Return ResourceManager.GetString("frmGeometrie_dgvWandSchichten_colDY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGeometrie_dgvWandSchichten_colHoehe() As String
            Get
                Return ResourceManager.GetString("frmGeometrie_dgvWandSchichten_colHoehe", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGeometrie_dgvWandSchichten_colLaenge() As String
            Get
                Return ResourceManager.GetString("frmGeometrie_dgvWandSchichten_colLaenge", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGeometrie_dgvWandSchichten_colNum() As String
            Get
                Return ResourceManager.GetString("frmGeometrie_dgvWandSchichten_colNum", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGeometrie_Kein() As String
            Get
                Return ResourceManager.GetString("frmGeometrie_Kein", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGeometrie_lblAchse() As String
            Get
                Return ResourceManager.GetString("frmGeometrie_lblAchse", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGeometrie_lblAchse_1() As String
            Get
                Return ResourceManager.GetString("frmGeometrie_lblAchse_1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGeometrie_lblAchse_2() As String
            Get
                Return ResourceManager.GetString("frmGeometrie_lblAchse_2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGeometrie_lblAussparungen() As String
            Get
                Return ResourceManager.GetString("frmGeometrie_lblAussparungen", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGeometrie_lblAussparungen1() As String
            Get
                Return ResourceManager.GetString("frmGeometrie_lblAussparungen1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGeometrie_lblBinderHoeheEnde() As String
            Get
                Return ResourceManager.GetString("frmGeometrie_lblBinderHoeheEnde", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGeometrie_lblBinderHoeheMitte() As String
            Get
                Return ResourceManager.GetString("frmGeometrie_lblBinderHoeheMitte", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGeometrie_lblBinderHoeheStart() As String
            Get
                Return ResourceManager.GetString("frmGeometrie_lblBinderHoeheStart", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGeometrie_lblBreite() As String
            Get
                Return ResourceManager.GetString("frmGeometrie_lblBreite", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGeometrie_lblBreite_1() As String
            Get
                Return ResourceManager.GetString("frmGeometrie_lblBreite_1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGeometrie_lblBreite_2() As String
            Get
                Return ResourceManager.GetString("frmGeometrie_lblBreite_2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGeometrie_lblBreite_3() As String
            Get
                Return ResourceManager.GetString("frmGeometrie_lblBreite_3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGeometrie_lblBreite_4() As String
            Get
                Return ResourceManager.GetString("frmGeometrie_lblBreite_4", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGeometrie_lblBreiteMitte() As String
            Get
                Return ResourceManager.GetString("frmGeometrie_lblBreiteMitte", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGeometrie_lblBreiteOben() As String
            Get
                Return ResourceManager.GetString("frmGeometrie_lblBreiteOben", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGeometrie_lblBreiteUnten() As String
            Get
                Return ResourceManager.GetString("frmGeometrie_lblBreiteUnten", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGeometrie_lblDeckelDicke() As String
            Get
                Return ResourceManager.GetString("frmGeometrie_lblDeckelDicke", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGeometrie_lblDeckelModus() As String
            Get
                Return ResourceManager.GetString("frmGeometrie_lblDeckelModus", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGeometrie_lblDicke() As String
            Get
                Return ResourceManager.GetString("frmGeometrie_lblDicke", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGeometrie_lblDicke_1() As String
            Get
                Return ResourceManager.GetString("frmGeometrie_lblDicke_1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGeometrie_lblDicke_2() As String
            Get
                Return ResourceManager.GetString("frmGeometrie_lblDicke_2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGeometrie_lblDicke_3() As String
            Get
                Return ResourceManager.GetString("frmGeometrie_lblDicke_3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGeometrie_lblDurchmesserAussen() As String
            Get
                Return ResourceManager.GetString("frmGeometrie_lblDurchmesserAussen", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGeometrie_lblDurchmesserInnen() As String
            Get
                Return ResourceManager.GetString("frmGeometrie_lblDurchmesserInnen", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGeometrie_lblHoehe() As String
            Get
                Return ResourceManager.GetString("frmGeometrie_lblHoehe", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGeometrie_lblHoeheGurtOben() As String
            Get
                Return ResourceManager.GetString("frmGeometrie_lblHoeheGurtOben", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGeometrie_lblHoeheGurtUnten() As String
            Get
                Return ResourceManager.GetString("frmGeometrie_lblHoeheGurtUnten", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGeometrie_lblHoeheSchreageOben() As String
            Get
                Return ResourceManager.GetString("frmGeometrie_lblHoeheSchreageOben", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGeometrie_lblHoeheSchreageUnten() As String
            Get
                Return ResourceManager.GetString("frmGeometrie_lblHoeheSchreageUnten", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGeometrie_lblKnickAchse() As String
            Get
                Return ResourceManager.GetString("frmGeometrie_lblKnickAchse", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGeometrie_lblLaenge() As String
            Get
                Return ResourceManager.GetString("frmGeometrie_lblLaenge", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGeometrie_lblWandDicke() As String
            Get
                Return ResourceManager.GetString("frmGeometrie_lblWandDicke", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGeometrie_Message_CopyOpening_Error_Line1() As String
            Get
                Return ResourceManager.GetString("frmGeometrie_Message_CopyOpening_Error_Line1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGeometrie_Message_MaxAnzahlAussparungen() As String
            Get
                Return ResourceManager.GetString("frmGeometrie_Message_MaxAnzahlAussparungen", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGeometrie_Message_MaxAnzahlWandSchichten() As String
            Get
                Return ResourceManager.GetString("frmGeometrie_Message_MaxAnzahlWandSchichten", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGeometrie_Message_SetAussparungenDeckungsgleich_Confirmation_Line1() As String
            Get
                Return ResourceManager.GetString("frmGeometrie_Message_SetAussparungenDeckungsgleich_Confirmation_Line1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGeometrie_Message_SetAussparungenDeckungsgleich_Confirmation_Line2() As String
            Get
                Return ResourceManager.GetString("frmGeometrie_Message_SetAussparungenDeckungsgleich_Confirmation_Line2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGeometrie_Message_SetAussparungenDeckungsgleich_Error() As String
            Get
                Return ResourceManager.GetString("frmGeometrie_Message_SetAussparungenDeckungsgleich_Error", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGeometrie_Message_SetAussparungenDeckungsgleich_OpenningNotValid() As String
            Get
                Return ResourceManager.GetString("frmGeometrie_Message_SetAussparungenDeckungsgleich_OpenningNotValid", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGeometrie_Message_SetWandschichtenDeckungsgleich_Confirmation_Line1() As String
            Get
                Return ResourceManager.GetString("frmGeometrie_Message_SetWandschichtenDeckungsgleich_Confirmation_Line1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGeometrie_Message_SetWandschichtenDeckungsgleich_Confirmation_Line2() As String
            Get
                Return ResourceManager.GetString("frmGeometrie_Message_SetWandschichtenDeckungsgleich_Confirmation_Line2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGeometrie_Message_SetWandschichtenDeckungsgleich_Error() As String
            Get
                Return ResourceManager.GetString("frmGeometrie_Message_SetWandschichtenDeckungsgleich_Error", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGeometrie_Message_SetWandschichtenDeckungsgleich_OpenningNotValid() As String
            Get
                Return ResourceManager.GetString("frmGeometrie_Message_SetWandschichtenDeckungsgleich_OpenningNotValid", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGeometrie_Message_WrongInputFormat() As String
            Get
                Return ResourceManager.GetString("frmGeometrie_Message_WrongInputFormat", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
