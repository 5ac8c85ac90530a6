Option Strict On
Option Explicit On


Namespace My.Resources

    Partial Friend Module Resources

        Friend ReadOnly Property frmGeometrie_Oben() As String
            Get
                Return ResourceManager.GetString("frmGeometrie_Oben", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGeometrie_Unten() As String
            Get
                Return ResourceManager.GetString("frmGeometrie_Unten", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGeometrie_Wandschicht() As String
            Get
                Return ResourceManager.GetString("frmGeometrie_Wandschicht", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGeometrie_Wandschicht_Daemmschicht() As String
            Get
                Return ResourceManager.GetString("frmGeometrie_Wandschicht_Daemmschicht", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGeometrie_Wandschicht_Tragschicht() As String
            Get
                Return ResourceManager.GetString("frmGeometrie_Wandschicht_Tragschicht", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGeometrie_Wandschicht_Vorsatzschicht() As String
            Get
                Return ResourceManager.GetString("frmGeometrie_Wandschicht_Vorsatzschicht", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGewicht_dgvLinearLoads_colBelastung() As String
            Get
                Return ResourceManager.GetString("frmGewicht_dgvLinearLoads_colBelastung", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGewicht_dgvLinearLoads_colDXend() As String
            Get
                Return ResourceManager.GetString("frmGewicht_dgvLinearLoads_colDXend", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGewicht_dgvLinearLoads_colDXstart() As String
            Get
                Return ResourceManager.GetString("frmGewicht_dgvLinearLoads_colDXstart", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGewicht_dgvLinearLoads_colDYend() As String
            Get
                Return ResourceManager.GetString("frmGewicht_dgvLinearLoads_colDYend", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGewicht_dgvLinearLoads_colDYstart() As String
            Get
                Return ResourceManager.GetString("frmGewicht_dgvLinearLoads_colDYstart", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGewicht_dgvLinearLoads_colNum() As String
            Get
                Return ResourceManager.GetString("frmGewicht_dgvLinearLoads_colNum", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGewicht_dgvPointLoads_colBelastung() As String
            Get
                Return ResourceManager.GetString("frmGewicht_dgvPointLoads_colBelastung", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGewicht_dgvPointLoads_colDX() As String
            Get
                Return ResourceManager.GetString("frmGewicht_dgvPointLoads_colDX", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGewicht_dgvPointLoads_colDY() As String
            Get
                Return ResourceManager.GetString("frmGewicht_dgvPointLoads_colDY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGewicht_dgvPointLoads_colNum() As String
            Get
                Return ResourceManager.GetString("frmGewicht_dgvPointLoads_colNum", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGewicht_dgvPointLoads_colSchichtnummer() As String
            Get
                Return ResourceManager.GetString("frmGewicht_dgvPointLoads_colSchichtnummer", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGewicht_dgvSpezGewichte_colGewicht() As String
            Get
                Return ResourceManager.GetString("frmGewicht_dgvSpezGewichte_colGewicht", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGewicht_dgvSpezGewichte_colNum() As String
            Get
                Return ResourceManager.GetString("frmGewicht_dgvSpezGewichte_colNum", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGewicht_lblPointLoads() As String
            Get
                Return ResourceManager.GetString("frmGewicht_lblPointLoads", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGewicht_lblSpezGewicht() As String
            Get
                Return ResourceManager.GetString("frmGewicht_lblSpezGewicht", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGewicht_Linienlast() As String
            Get
                Return ResourceManager.GetString("frmGewicht_Linienlast", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGewicht_Message_MaxAnzahlLinienlasten() As String
            Get
                Return ResourceManager.GetString("frmGewicht_Message_MaxAnzahlLinienlasten", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGewicht_Message_MaxAnzahlPunktlasten() As String
            Get
                Return ResourceManager.GetString("frmGewicht_Message_MaxAnzahlPunktlasten", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGewicht_Message_WrongInputFormat() As String
            Get
                Return ResourceManager.GetString("frmGewicht_Message_WrongInputFormat", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGewicht_PointLoads() As String
            Get
                Return ResourceManager.GetString("frmGewicht_PointLoads", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGewicht_Punktlast() As String
            Get
                Return ResourceManager.GetString("frmGewicht_Punktlast", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmGewicht_Wandschicht() As String
            Get
                Return ResourceManager.GetString("frmGewicht_Wandschicht", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmHelp_Info() As String
            Get
                Return ResourceManager.GetString("frmHelp_Info", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmInput_lblCalcNorm() As String
            Get
                Return ResourceManager.GetString("frmInput_lblCalcNorm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmLastfall_cboSchalungshaftung_1kN() As String
            Get
                Return ResourceManager.GetString("frmLastfall_cboSchalungshaftung_1kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmLastfall_cboSchalungshaftung_2kN() As String
            Get
                Return ResourceManager.GetString("frmLastfall_cboSchalungshaftung_2kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmLastfall_cboSchalungshaftung_3kN() As String
            Get
                Return ResourceManager.GetString("frmLastfall_cboSchalungshaftung_3kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmLastfall_cboSchalungshaftung_Faktor2() As String
            Get
                Return ResourceManager.GetString("frmLastfall_cboSchalungshaftung_Faktor2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmLastfall_cboSchalungshaftung_Faktor3() As String
            Get
                Return ResourceManager.GetString("frmLastfall_cboSchalungshaftung_Faktor3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmLastfall_cboSchalungshaftung_Faktor4() As String
            Get
                Return ResourceManager.GetString("frmLastfall_cboSchalungshaftung_Faktor4", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmLastfall_cboSchalungshaftung_KeineHaftung() As String
            Get
                Return ResourceManager.GetString("frmLastfall_cboSchalungshaftung_KeineHaftung", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmLastfall_Faktor_2() As String
            Get
                Return ResourceManager.GetString("frmLastfall_Faktor_2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmLastfall_Faktor_3() As String
            Get
                Return ResourceManager.GetString("frmLastfall_Faktor_3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmLastfall_Faktor_4() As String
            Get
                Return ResourceManager.GetString("frmLastfall_Faktor_4", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmLastfall_False() As String
            Get
                Return ResourceManager.GetString("frmLastfall_False", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmLastfall_Keine() As String
            Get
                Return ResourceManager.GetString("frmLastfall_Keine", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmLastfall_Lastfallgruppe_Baustelle() As String
            Get
                Return ResourceManager.GetString("frmLastfall_Lastfallgruppe_Baustelle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmLastfall_Lastfallgruppe_Fertigteilwerk() As String
            Get
                Return ResourceManager.GetString("frmLastfall_Lastfallgruppe_Fertigteilwerk", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmLastfall_lblAufhebenAusSchalung() As String
            Get
                Return ResourceManager.GetString("frmLastfall_lblAufhebenAusSchalung", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmLastfall_lblBetonBaustelleTransport() As String
            Get
                Return ResourceManager.GetString("frmLastfall_lblBetonBaustelleTransport", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmLastfall_lblBetonWerkSchalung() As String
            Get
                Return ResourceManager.GetString("frmLastfall_lblBetonWerkSchalung", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmLastfall_lblSchalungshaftung() As String
            Get
                Return ResourceManager.GetString("frmLastfall_lblSchalungshaftung", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmLastfall_lblStossfaktorBaustelleTransport() As String
            Get
                Return ResourceManager.GetString("frmLastfall_lblStossfaktorBaustelleTransport", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmLastfall_lblStossfaktorWerkTransport() As String
            Get
                Return ResourceManager.GetString("frmLastfall_lblStossfaktorWerkTransport", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmLastfall_lblTransportImFertigteilwerk() As String
            Get
                Return ResourceManager.GetString("frmLastfall_lblTransportImFertigteilwerk", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmLastfall_lblTransportMontageAufBaustelle() As String
            Get
                Return ResourceManager.GetString("frmLastfall_lblTransportMontageAufBaustelle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmLastfall_StossfaktorAnpassungNachricht1() As String
            Get
                Return ResourceManager.GetString("frmLastfall_StossfaktorAnpassungNachricht1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmLastfall_StossfaktorAnpassungNachricht2() As String
            Get
                Return ResourceManager.GetString("frmLastfall_StossfaktorAnpassungNachricht2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmLastfall_True() As String
            Get
                Return ResourceManager.GetString("frmLastfall_True", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmLastfall_Value_1kN() As String
            Get
                Return ResourceManager.GetString("frmLastfall_Value_1kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmLastfall_Value_2kN() As String
            Get
                Return ResourceManager.GetString("frmLastfall_Value_2kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmLastfall_Value_3kN() As String
            Get
                Return ResourceManager.GetString("frmLastfall_Value_3kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmMain_BackGroundUpdaterAskUser_Caption() As String
            Get
                Return ResourceManager.GetString("frmMain_BackGroundUpdaterAskUser_Caption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmMain_BackGroundUpdaterAskUser_Caption0() As String
            Get
                Return ResourceManager.GetString("frmMain_BackGroundUpdaterAskUser_Caption0", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmMain_BackGroundUpdaterAskUser_Caption1() As String
            Get
                Return ResourceManager.GetString("frmMain_BackGroundUpdaterAskUser_Caption1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmMain_BackGroundUpdaterAskUser_Caption2() As String
            Get
                Return ResourceManager.GetString("frmMain_BackGroundUpdaterAskUser_Caption2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmMain_EmailAddressToTechSupport() As String
            Get
                Return ResourceManager.GetString("frmMain_EmailAddressToTechSupport", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmMain_Message_Printing_ProjectDataEmpty_line1() As String
            Get
                Return ResourceManager.GetString("frmMain_Message_Printing_ProjectDataEmpty_line1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmMain_Message_Printing_ProjectDataEmpty_line2() As String
            Get
                Return ResourceManager.GetString("frmMain_Message_Printing_ProjectDataEmpty_line2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmMain_ProjectChanged() As String
            Get
                Return ResourceManager.GetString("frmMain_ProjectChanged", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmMain_ttView_Front() As String
            Get
                Return ResourceManager.GetString("frmMain_ttView_Front", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmMain_ttView_Isometrie() As String
            Get
                Return ResourceManager.GetString("frmMain_ttView_Isometrie", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmMain_ttView_Right() As String
            Get
                Return ResourceManager.GetString("frmMain_ttView_Right", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmMain_ttView_Top() As String
            Get
                Return ResourceManager.GetString("frmMain_ttView_Top", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmMain_WWWAddressToCorpSite() As String
            Get
                Return ResourceManager.GetString("frmMain_WWWAddressToCorpSite", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmOptions_AddressOnPrintout() As String
            Get
                Return ResourceManager.GetString("frmOptions_AddressOnPrintout", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmOptions_Anwendungsfenster() As String
            Get
                Return ResourceManager.GetString("frmOptions_Anwendungsfenster", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmOptions_Benutzerinfo() As String
            Get
                Return ResourceManager.GetString("frmOptions_Benutzerinfo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmOptions_Datenverwaltung() As String
            Get
                Return ResourceManager.GetString("frmOptions_Datenverwaltung", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmOptions_UpdateChecker() As String
            Get
                Return ResourceManager.GetString("frmOptions_UpdateChecker", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmProjectExplorer_Caption() As String
            Get
                Return ResourceManager.GetString("frmProjectExplorer_Caption", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmResults_Infotext_NoAnchorSelected_Line01() As String
            Get
                Return ResourceManager.GetString("frmResults_Infotext_NoAnchorSelected_Line01", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmResults_Infotext_NoAnchorSelected_Line02() As String
            Get
                Return ResourceManager.GetString("frmResults_Infotext_NoAnchorSelected_Line02", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmResults_Infotext_NoAnchorSelected_Line03_AnkerlastZuHoch() As String
            Get
                Return ResourceManager.GetString("frmResults_Infotext_NoAnchorSelected_Line03_AnkerlastZuHoch", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmResults_Infotext_NoAnchorSelected_Line04_AnkerlastZuHoch_Tip1() As String
            Get
                Return ResourceManager.GetString("frmResults_Infotext_NoAnchorSelected_Line04_AnkerlastZuHoch_Tip1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmResults_Infotext_NoAnchorSelected_Line05_AnkerlastZuHoch_Tip2() As String
            Get
                Return ResourceManager.GetString("frmResults_Infotext_NoAnchorSelected_Line05_AnkerlastZuHoch_Tip2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmResults_Infotext_NoAnchorSelected_Line06_AnkerlastZuHoch_Tip3() As String
            Get
                Return ResourceManager.GetString("frmResults_Infotext_NoAnchorSelected_Line06_AnkerlastZuHoch_Tip3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmResults_Infotext_NoAnchorSelected_Line07_AnkerlastZuHoch_Tip4() As String
            Get
                Return ResourceManager.GetString("frmResults_Infotext_NoAnchorSelected_Line07_AnkerlastZuHoch_Tip4", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmResults_Infotext_NoAnchorSelected_Line08_RandabstandZuKlein() As String
            Get
                Return ResourceManager.GetString("frmResults_Infotext_NoAnchorSelected_Line08_RandabstandZuKlein", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmResults_Infotext_NoAnchorSelected_Line09_RandabstandZuKlein_Tip1() As String
            Get
                Return ResourceManager.GetString("frmResults_Infotext_NoAnchorSelected_Line09_RandabstandZuKlein_Tip1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmResults_Infotext_NoAnchorSelected_Line10_AchsabstandZuKlein() As String
            Get
                Return ResourceManager.GetString("frmResults_Infotext_NoAnchorSelected_Line10_AchsabstandZuKlein", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmResults_Infotext_NoAnchorSelected_Line11_AchsabstandZuKlein_Tip1() As String
            Get
                Return ResourceManager.GetString("frmResults_Infotext_NoAnchorSelected_Line11_AchsabstandZuKlein_Tip1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmResults_Infotext_NoAnchorSelected_Line12_BauteildickeZuKlein() As String
            Get
                Return ResourceManager.GetString("frmResults_Infotext_NoAnchorSelected_Line12_BauteildickeZuKlein", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmResults_Infotext_NoAnchorSelected_Line13_BauteildickeZuKlein_Tip1() As String
            Get
                Return ResourceManager.GetString("frmResults_Infotext_NoAnchorSelected_Line13_BauteildickeZuKlein_Tip1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmResults_Infotext_NoAnchorSelected_Line14() As String
            Get
                Return ResourceManager.GetString("frmResults_Infotext_NoAnchorSelected_Line14", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmSplash_NoNetworkAdapter_0() As String
            Get
                Return ResourceManager.GetString("frmSplash_NoNetworkAdapter_0", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmSplash_NoNetworkAdapter_1() As String
            Get
                Return ResourceManager.GetString("frmSplash_NoNetworkAdapter_1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmSplash_PleaseRequestRegistrationViaWebservice() As String
            Get
                Return ResourceManager.GetString("frmSplash_PleaseRequestRegistrationViaWebservice", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FullScreen() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FullScreen", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FullScreenHS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FullScreenHS", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FullView2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FullView2", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FullView21() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FullView21", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FullView3() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FullView3", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FullView31() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FullView31", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property GBR() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("GBR", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property gear_1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("gear_1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property gear_2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("gear_2", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property gear_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("gear_32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property gear_32a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("gear_32a", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property General_Application_ProductName() As String
            Get
                Return ResourceManager.GetString("General_Application_ProductName", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Icon ähnelt (Symbol).
        '''</summary>
        Friend ReadOnly Property Dalnono() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Dalnono", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Dalnono_Lanladex_klein() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Dalnono_Lanladex_klein", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Dalnono_group_150x68() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Dalnono_group_150x68", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Dalnono_group_150x681() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Dalnono_group_150x681", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Dalnono_group_small() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Dalnono_group_small", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DALNONO_logo() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DALNONO_logo", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DALNONO_logo_115x85_bmp() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DALNONO_logo_115x85_bmp", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Dalnono_logo_115x89() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Dalnono_logo_115x89", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Dalnono_logo_285x220() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Dalnono_logo_285x220", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DALNONO_logo_300x221_bmp() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DALNONO_logo_300x221_bmp", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DALNONO_logo_95x70_bmp() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DALNONO_logo_95x70_bmp", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property HD_HD_Anker_6360_() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HD_HD_Anker_6360_", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property HD_HD_Anker_6360k_() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HD_HD_Anker_6360k_", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property HD_HD_Hebehulse_6376() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HD_HD_Hebehulse_6376", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property HD_HD_Plattenanker_6370() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HD_HD_Plattenanker_6370", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property HD_HD_Stabanker_6361() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HD_HD_Stabanker_6361", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Help() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Help", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Help_InfoText() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Help_InfoText", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Help_InfoText_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Help_InfoText_32x32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Help_InfoText_32x32_v2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Help_InfoText_32x32_v2", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Icon ähnelt (Symbol).
        '''</summary>
        Friend ReadOnly Property help1() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("help1", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property HGY() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HGY", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Hinweis_BETA_DE() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Hinweis_BETA_DE", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Hulsen_Combianker_6351_() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Hulsen_Combianker_6351_", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Hulsen_Hebehulse_6372_() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Hulsen_Hebehulse_6372_", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Hulsen_Hulsenplattenanker_6346_() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Hulsen_Hulsenplattenanker_6346_", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Hulsen_Kronenanker_6380_() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Hulsen_Kronenanker_6380_", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Hulsen_Stabanker_6319_() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Hulsen_Stabanker_6319_", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Icon ähnelt (Symbol).
        '''</summary>
        Friend ReadOnly Property INFO() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("INFO", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Information() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Information", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Information_26x26() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Information_26x26", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Information32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Information32", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ITA() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ITA", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property LoadSymbolSize() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LoadSymbolSize", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

    End Module
End Namespace
