Option Strict On
Option Explicit On

Imports System

Namespace My.Resources

    Partial Friend Module Resources

        Friend ReadOnly Property cResultsDisplay_zul_Tragfaehigkeit_Axialzug_Schraegzug_Querzug_B35_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_zul_Tragfaehigkeit_Axialzug_Schraegzug_Querzug_B35_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_zul_Tragfaehigkeit_AxialzugSchraegzug_B35_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_zul_Tragfaehigkeit_AxialzugSchraegzug_B35_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_zul_Tragfaehigkeit_AxialzugSchraegzug_B45_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_zul_Tragfaehigkeit_AxialzugSchraegzug_B45_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_zul_Tragfaehigkeit_AxialzugSchraegzug_B55_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_zul_Tragfaehigkeit_AxialzugSchraegzug_B55_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_zul_Tragfaehigkeit_Querzug_B35_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_zul_Tragfaehigkeit_Querzug_B35_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_zul_Tragfaehigkeit_Querzug_B45_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_zul_Tragfaehigkeit_Querzug_B45_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_zul_Tragfaehigkeit_Querzug_B55_kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_zul_Tragfaehigkeit_Querzug_B55_kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Zulaessige_Last__fuer_βg45___kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Zulaessige_Last__fuer_βg45___kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Zulaessige_Last__fuer_βk45___kN() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Zulaessige_Last__fuer_βk45___kN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Zulagebewehrung___mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Zulagebewehrung___mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Zulagebewehrung_1__nicht_im_Lieferumfang___1_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Zulagebewehrung_1__nicht_im_Lieferumfang___1_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Zulagebewehrung_1__nicht_im_Lieferumfang__h1_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Zulagebewehrung_1__nicht_im_Lieferumfang__h1_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Zulagebewehrung_1__nicht_im_Lieferumfang__LW_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Zulagebewehrung_1__nicht_im_Lieferumfang__LW_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Zulagebewehrung_2__nicht_im_Lieferumfang___2_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Zulagebewehrung_2__nicht_im_Lieferumfang___2_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Zulagebewehrung_2__nicht_im_Lieferumfang__l1_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Zulagebewehrung_2__nicht_im_Lieferumfang__l1_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Zulagebewehrung_BSt_500_S___mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Zulagebewehrung_BSt_500_S___mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Zulagebewehrung_BSt_500_S_L_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Zulagebewehrung_BSt_500_S_L_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Zulagebewehrung_dbr_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Zulagebewehrung_dbr_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Zulagebewehrung_ds_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Zulagebewehrung_ds_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Zulagebewehrung_h_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Zulagebewehrung_h_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Zulagebewehrung_L_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Zulagebewehrung_L_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Zulagebewehrung_l1_B15_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Zulagebewehrung_l1_B15_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Zulagebewehrung_l1_B25_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Zulagebewehrung_l1_B25_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Zulagebewehrung_l1_B35_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Zulagebewehrung_l1_B35_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Zulagebewehrung_l1_B45_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Zulagebewehrung_l1_B45_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Zulagebewehrung_l1_B55_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Zulagebewehrung_l1_B55_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Zulagebewehrung_L1_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Zulagebewehrung_L1_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Zulagebewehrung_L2_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Zulagebewehrung_L2_mm", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cResultsDisplay_Zulagebewehrung_L3_mm() As String
            Get
                Return ResourceManager.GetString("cResultsDisplay_Zulagebewehrung_L3_mm", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CriticalError_26x26() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CriticalError_26x26", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CZE() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CZE", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DataList() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DataList", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property LANLADEX_Aufstellanker_6006_() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LANLADEX_Aufstellanker_6006_", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property LANLADEX_DKR_Anker_6003_() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LANLADEX_DKR_Anker_6003_", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property LANLADEX_Doppelkopfanker_6000_D() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LANLADEX_Doppelkopfanker_6000_D", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property LANLADEX_DSM_Anker_6073_() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LANLADEX_DSM_Anker_6073_", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property LANLADEX_Gekropfte_KK_Anker_6002_() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LANLADEX_Gekropfte_KK_Anker_6002_", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property LANLADEX_KK_Stabanker_gekropft_6052_() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LANLADEX_KK_Stabanker_gekropft_6052_", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property LANLADEX_Kugelkopf_Augenanker_6001_() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LANLADEX_Kugelkopf_Augenanker_6001_", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property LANLADEX_Kugelkopf_Plattenanker_6010_() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LANLADEX_Kugelkopf_Plattenanker_6010_", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property LANLADEX_Kugelkopf_Stabanker_6050_() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LANLADEX_Kugelkopf_Stabanker_6050_", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property LANLADEX_Kugelkopfanker_6000_() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LANLADEX_Kugelkopfanker_6000_", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property LANLADEX_Magazinrohranker_6070_() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LANLADEX_Magazinrohranker_6070_", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DELETE() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DELETE", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DELETE1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DELETE1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DeleteElement() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DeleteElement", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DeleteElement1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DeleteElement1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DeleteElement2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DeleteElement2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DeleteElement21() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DeleteElement21", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DeleteHS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DeleteHS", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DEU() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DEU", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DimLines() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DimLines", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DimLinesOn() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DimLinesOn", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DimLinesWithLetters() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DimLinesWithLetters", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DimLinesWithNumbers() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DimLinesWithNumbers", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DimTextSize() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DimTextSize", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property dlgStossfaktorEmpfehlungen_Bagger_EbenesGelaende() As String
            Get
                Return ResourceManager.GetString("dlgStossfaktorEmpfehlungen_Bagger_EbenesGelaende", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property dlgStossfaktorEmpfehlungen_Bagger_UnebenesGelaende() As String
            Get
                Return ResourceManager.GetString("dlgStossfaktorEmpfehlungen_Bagger_UnebenesGelaende", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property dlgStossfaktorEmpfehlungen_Heben_EbenesGelaende() As String
            Get
                Return ResourceManager.GetString("dlgStossfaktorEmpfehlungen_Heben_EbenesGelaende", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property dlgStossfaktorEmpfehlungen_Heben_UnebenesGelaende() As String
            Get
                Return ResourceManager.GetString("dlgStossfaktorEmpfehlungen_Heben_UnebenesGelaende", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property dlgStossfaktorEmpfehlungen_Kran() As String
            Get
                Return ResourceManager.GetString("dlgStossfaktorEmpfehlungen_Kran", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property dlgStossfaktorEmpfehlungen_StatKran_mehr_90m_min() As String
            Get
                Return ResourceManager.GetString("dlgStossfaktorEmpfehlungen_StatKran_mehr_90m_min", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property dlgStossfaktorEmpfehlungen_StatKran_weniger_90m_min() As String
            Get
                Return ResourceManager.GetString("dlgStossfaktorEmpfehlungen_StatKran_weniger_90m_min", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DocumentHS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DocumentHS", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property EditElement2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("EditElement2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property EditElement21() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("EditElement21", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property EditInformationHS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("EditInformationHS", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property EditName() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("EditName", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property EditTableHS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("EditTableHS", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property EditTableHS1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("EditTableHS1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Email_RequestAuthorisationCodeFor() As String
            Get
                Return ResourceManager.GetString("Email_RequestAuthorisationCodeFor", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Email_RequestCode() As String
            Get
                Return ResourceManager.GetString("Email_RequestCode", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property EmptyFlag() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("EmptyFlag", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property eps_closedHS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("eps_closedHS", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ESP() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ESP", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Extend() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Extend", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Extend1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Extend1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FolderClose() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FolderClose", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FolderOpen() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FolderOpen", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FontHS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FontHS", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FRA() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FRA", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Obvotra_Aufstellanker_TPA_FA() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Obvotra_Aufstellanker_TPA_FA", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Obvotra_Aufstellanker_TPA_FE() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Obvotra_Aufstellanker_TPA_FE", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Obvotra_Doppelkopfanker_TPA_FD() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Obvotra_Doppelkopfanker_TPA_FD", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Obvotra_Flachfussanker_TPA_FF() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Obvotra_Flachfussanker_TPA_FF", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Obvotra_Garagenanker_TPA_FG() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Obvotra_Garagenanker_TPA_FG", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Obvotra_Plattenanker_TPA_FP() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Obvotra_Plattenanker_TPA_FP", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Obvotra_Sandwichanker_TPA_FX() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Obvotra_Sandwichanker_TPA_FX", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Obvotra_Spreizanker_TPA_FS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Obvotra_Spreizanker_TPA_FS", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Obvotra_Universallanker_TPA_FU() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Obvotra_Universallanker_TPA_FU", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Obvotra_Zweilochanker_TPA_FZ() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Obvotra_Zweilochanker_TPA_FZ", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property frmAbout_DalnonoFullName() As String
            Get
                Return ResourceManager.GetString("frmAbout_DalnonoFullName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAnkeranordnung_Anker() As String
            Get
                Return ResourceManager.GetString("frmAnkeranordnung_Anker", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAnkeranordnung_AnordnungsModus() As String
            Get
                Return ResourceManager.GetString("frmAnkeranordnung_AnordnungsModus", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAnkeranordnung_Anordnungsprinzip() As String
            Get
                Return ResourceManager.GetString("frmAnkeranordnung_Anordnungsprinzip", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAnkeranordnung_Anordnungssymetrie() As String
            Get
                Return ResourceManager.GetString("frmAnkeranordnung_Anordnungssymetrie", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAnkeranordnung_automatisch() As String
            Get
                Return ResourceManager.GetString("frmAnkeranordnung_automatisch", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAnkeranordnung_cboAnordnungsModus_Automatisch() As String
            Get
                Return ResourceManager.GetString("frmAnkeranordnung_cboAnordnungsModus_Automatisch", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAnkeranordnung_cboAnordnungsModus_Manuell() As String
            Get
                Return ResourceManager.GetString("frmAnkeranordnung_cboAnordnungsModus_Manuell", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAnkeranordnung_cboAnordnungsPrinzip_Rohr_ImKaempfer() As String
            Get
                Return ResourceManager.GetString("frmAnkeranordnung_cboAnordnungsPrinzip_Rohr_ImKaempfer", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAnkeranordnung_cboAnordnungsPrinzip_Rohr_ImScheitel() As String
            Get
                Return ResourceManager.GetString("frmAnkeranordnung_cboAnordnungsPrinzip_Rohr_ImScheitel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAnkeranordnung_cboAnordnungsPrinzip_SchachtKasten_InSohleAussen() As String
            Get
                Return ResourceManager.GetString("frmAnkeranordnung_cboAnordnungsPrinzip_SchachtKasten_InSohleAussen", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAnkeranordnung_cboAnordnungsPrinzip_SchachtKasten_InSohleInnen() As String
            Get
                Return ResourceManager.GetString("frmAnkeranordnung_cboAnordnungsPrinzip_SchachtKasten_InSohleInnen", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAnkeranordnung_cboAnordnungsPrinzip_SchachtKasten_InWaendenStirnseitig() As String
            Get
                Return ResourceManager.GetString("frmAnkeranordnung_cboAnordnungsPrinzip_SchachtKasten_InWaendenStirnseitig", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAnkeranordnung_cboAnordnungsPrinzip_SchachtKasten_InWaendenWandseitig() As String
            Get
                Return ResourceManager.GetString("frmAnkeranordnung_cboAnordnungsPrinzip_SchachtKasten_InWaendenWandseitig", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAnkeranordnung_cboAnordnungsPrinzip_Standard() As String
            Get
                Return ResourceManager.GetString("frmAnkeranordnung_cboAnordnungsPrinzip_Standard", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAnkeranordnung_cboAnordnungsPrinzip_Stuetze_ImKopf() As String
            Get
                Return ResourceManager.GetString("frmAnkeranordnung_cboAnordnungsPrinzip_Stuetze_ImKopf", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAnkeranordnung_cboAnordnungsPrinzip_Stuetze_QuerDurch() As String
            Get
                Return ResourceManager.GetString("frmAnkeranordnung_cboAnordnungsPrinzip_Stuetze_QuerDurch", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAnkeranordnung_cboAusgleichswippe_Ja() As String
            Get
                Return ResourceManager.GetString("frmAnkeranordnung_cboAusgleichswippe_Ja", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAnkeranordnung_cboAusgleichswippe_Nein() As String
            Get
                Return ResourceManager.GetString("frmAnkeranordnung_cboAusgleichswippe_Nein", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAnkeranordnung_cboGehaengeTyp_DoppelTraverse() As String
            Get
                Return ResourceManager.GetString("frmAnkeranordnung_cboGehaengeTyp_DoppelTraverse", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAnkeranordnung_cboGehaengeTyp_SeilKette() As String
            Get
                Return ResourceManager.GetString("frmAnkeranordnung_cboGehaengeTyp_SeilKette", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAnkeranordnung_cboGehaengeTyp_Traverse() As String
            Get
                Return ResourceManager.GetString("frmAnkeranordnung_cboGehaengeTyp_Traverse", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAnkeranordnung_cboTraverseRichtung_X() As String
            Get
                Return ResourceManager.GetString("frmAnkeranordnung_cboTraverseRichtung_X", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAnkeranordnung_cboTraverseRichtung_Y() As String
            Get
                Return ResourceManager.GetString("frmAnkeranordnung_cboTraverseRichtung_Y", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAnkeranordnung_dgvAnkerLage_colDX() As String
            Get
                Return ResourceManager.GetString("frmAnkeranordnung_dgvAnkerLage_colDX", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAnkeranordnung_dgvAnkerLage_colDY() As String
            Get
                Return ResourceManager.GetString("frmAnkeranordnung_dgvAnkerLage_colDY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAnkeranordnung_dgvAnkerLage_colDZ() As String
            Get
                Return ResourceManager.GetString("frmAnkeranordnung_dgvAnkerLage_colDZ", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property frmAnkeranordnung_dgvAnkerLage_colNum() As String
            Get
                Return ResourceManager.GetString("frmAnkeranordnung_dgvAnkerLage_colNum", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
