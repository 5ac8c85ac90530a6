Option Strict On
Option Explicit On

Imports System


Namespace My.Resources
    
    '''<summary>
    '''  Eine stark typisierte Ressourcenklasse zum Suchen von lokalisierten Zeichenfolgen usw.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        '''<summary>
        '''  Gibt die zwischengespeicherte ResourceManager-Instanz zurück, die von dieser Klasse verwendet wird.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("TPA3.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Überschreibt die CurrentUICulture-Eigenschaft des aktuellen Threads für alle
        '''  Ressourcenzuordnungen, die diese stark typisierte Ressourcenklasse verwenden.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        Friend ReadOnly Property _NEW() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_NEW", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ActivePosition() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ActivePosition", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Anchors2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Anchors2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property AnchorSymbolSize() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("AnchorSymbolSize", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property AnkerSymetrie() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("AnkerSymetrie", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property AnkerSymetrie_Frei() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("AnkerSymetrie_Frei", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property AnkerSymetrie_Frei2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("AnkerSymetrie_Frei2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property AnkerSymetrie_Frei3() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("AnkerSymetrie_Frei3", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property AnkerSymetrie_X() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("AnkerSymetrie_X", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property AnkerSymetrie_X2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("AnkerSymetrie_X2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property AnkerSymetrie_Y() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("AnkerSymetrie_Y", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property AnkerSymetrie_Y2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("AnkerSymetrie_Y2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Anordnung_Horizontal() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Anordnung_Horizontal", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Anordnung_Vertikal() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Anordnung_Vertikal", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Anotation32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Anotation32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ATG() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ATG", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Attention() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Attention", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Aufstellanker() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Aufstellanker", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Balken_Binder() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Balken_Binder", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Balken_Binder_160() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Balken_Binder_160", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Balken_Doppel_T_Traeger() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Balken_Doppel_T_Traeger", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Balken_Doppel_T_Traeger_160() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Balken_Doppel_T_Traeger_160", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Balken_Rechteck() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Balken_Rechteck", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Balken_Rechteck_160() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Balken_Rechteck_160", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property BFR() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BFR", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Blank() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Blank", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property BuilderDialog_down() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BuilderDialog_down", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property BuilderDialog_movedown() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BuilderDialog_movedown", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property BuilderDialog_moveup() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BuilderDialog_moveup", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property BuilderDialog_up() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BuilderDialog_up", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property BVL() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BVL", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property cad_studio_element_3a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("cad_studio_element_3a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property cad_studio_geometria_2a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("cad_studio_geometria_2a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property cad_studio_geometria_3b() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("cad_studio_geometria_3b", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property cad_studio_kotwy_3a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("cad_studio_kotwy_3a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property cad_studio_podwieszenie_3a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("cad_studio_podwieszenie_3a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property cad_studio_sily_element_3a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("cad_studio_sily_element_3a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property cad_studio_sily_podnoszenie_3a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("cad_studio_sily_podnoszenie_3a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property RaldeRio_Logo_klein() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RaldeRio_Logo_klein", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property CalculatorHS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CalculatorHS", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property cCalculationBase_BalkenUber20m_2Kraene() As String
            Get
                Return ResourceManager.GetString("cCalculationBase_BalkenUber20m_2Kraene", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cCalculationBase_Info() As String
            Get
                Return ResourceManager.GetString("cCalculationBase_Info", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cCalculationBase_Notice() As String
            Get
                Return ResourceManager.GetString("cCalculationBase_Notice", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cCalculationBase_Warning() As String
            Get
                Return ResourceManager.GetString("cCalculationBase_Warning", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cDataBox_Alle() As String
            Get
                Return ResourceManager.GetString("cDataBox_Alle", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cDataBox_DefaultComponentName() As String
            Get
                Return ResourceManager.GetString("cDataBox_DefaultComponentName", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cDataBox_DefaultPositionName() As String
            Get
                Return ResourceManager.GetString("cDataBox_DefaultPositionName", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cDataBox_DEHA() As String
            Get
                Return ResourceManager.GetString("cDataBox_DEHA", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cDataBox_DEHA_Aufstellanker_6006_() As String
            Get
                Return ResourceManager.GetString("cDataBox_DEHA_Aufstellanker_6006_", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cDataBox_DEHA_DKR_Anker_6003_() As String
            Get
                Return ResourceManager.GetString("cDataBox_DEHA_DKR_Anker_6003_", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cDataBox_DEHA_Doppelkopfanker_6000_D() As String
            Get
                Return ResourceManager.GetString("cDataBox_DEHA_Doppelkopfanker_6000_D", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cDataBox_DEHA_DSM_Anker_6073_() As String
            Get
                Return ResourceManager.GetString("cDataBox_DEHA_DSM_Anker_6073_", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cDataBox_DEHA_Gekropfte_KK_Anker_6002_() As String
            Get
                Return ResourceManager.GetString("cDataBox_DEHA_Gekropfte_KK_Anker_6002_", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cDataBox_DEHA_KK_Doppelkopfanker_6000D_() As String
            Get
                Return ResourceManager.GetString("cDataBox_DEHA_KK_Doppelkopfanker_6000D_", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cDataBox_DEHA_KK_Stabanker_gekropft_6052_() As String
            Get
                Return ResourceManager.GetString("cDataBox_DEHA_KK_Stabanker_gekropft_6052_", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cDataBox_DEHA_Kugelkopf_Augenanker_6001_() As String
            Get
                Return ResourceManager.GetString("cDataBox_DEHA_Kugelkopf_Augenanker_6001_", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cDataBox_DEHA_Kugelkopf_Plattenanker_6010_() As String
            Get
                Return ResourceManager.GetString("cDataBox_DEHA_Kugelkopf_Plattenanker_6010_", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cDataBox_DEHA_Kugelkopf_Stabanker_6050_() As String
            Get
                Return ResourceManager.GetString("cDataBox_DEHA_Kugelkopf_Stabanker_6050_", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cDataBox_DEHA_Kugelkopfanker() As String
            Get
                Return ResourceManager.GetString("cDataBox_DEHA_Kugelkopfanker", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cDataBox_DEHA_Kugelkopfanker_6000_() As String
            Get
                Return ResourceManager.GetString("cDataBox_DEHA_Kugelkopfanker_6000_", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cDataBox_DEHA_Magazinrohranker_6070_() As String
            Get
                Return ResourceManager.GetString("cDataBox_DEHA_Magazinrohranker_6070_", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cDataBox_DEHA_Universalanker_6005_() As String
            Get
                Return ResourceManager.GetString("cDataBox_DEHA_Universalanker_6005_", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cDataBox_Obvotra() As String
            Get
                Return ResourceManager.GetString("cDataBox_Obvotra", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cDataBox_Obvotra_Aufstellanker_TPA_FA() As String
            Get
                Return ResourceManager.GetString("cDataBox_Obvotra_Aufstellanker_TPA_FA", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cDataBox_Obvotra_Aufstellanker_TPA_FE() As String
            Get
                Return ResourceManager.GetString("cDataBox_Obvotra_Aufstellanker_TPA_FE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cDataBox_Obvotra_Doppelkopfanker_TPA_FD() As String
            Get
                Return ResourceManager.GetString("cDataBox_Obvotra_Doppelkopfanker_TPA_FD", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cDataBox_Obvotra_Flachfussanker_TPA_FF() As String
            Get
                Return ResourceManager.GetString("cDataBox_Obvotra_Flachfussanker_TPA_FF", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cDataBox_Obvotra_Garagenanker_TPA_FG() As String
            Get
                Return ResourceManager.GetString("cDataBox_Obvotra_Garagenanker_TPA_FG", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cDataBox_Obvotra_Plattenanker_TPA_FP() As String
            Get
                Return ResourceManager.GetString("cDataBox_Obvotra_Plattenanker_TPA_FP", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cDataBox_Obvotra_Ringanker() As String
            Get
                Return ResourceManager.GetString("cDataBox_Obvotra_Ringanker", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cDataBox_Obvotra_Sandwichanker_TPA_FX() As String
            Get
                Return ResourceManager.GetString("cDataBox_Obvotra_Sandwichanker_TPA_FX", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cDataBox_Obvotra_Spreizanker_TPA_FS() As String
            Get
                Return ResourceManager.GetString("cDataBox_Obvotra_Spreizanker_TPA_FS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cDataBox_Obvotra_Zweilochanker_TPA_FZ() As String
            Get
                Return ResourceManager.GetString("cDataBox_Obvotra_Zweilochanker_TPA_FZ", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cDataBox_HD() As String
            Get
                Return ResourceManager.GetString("cDataBox_HD", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cDataBox_HD_Anker() As String
            Get
                Return ResourceManager.GetString("cDataBox_HD_Anker", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cDataBox_HD_HD_Anker_6360_() As String
            Get
                Return ResourceManager.GetString("cDataBox_HD_HD_Anker_6360_", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cDataBox_HD_HD_Anker_6360k_() As String
            Get
                Return ResourceManager.GetString("cDataBox_HD_HD_Anker_6360k_", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cDataBox_HD_HD_Hebehulse_6376() As String
            Get
                Return ResourceManager.GetString("cDataBox_HD_HD_Hebehulse_6376", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cDataBox_HD_HD_Plattenanker_6370() As String
            Get
                Return ResourceManager.GetString("cDataBox_HD_HD_Plattenanker_6370", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cDataBox_HD_HD_Stabanker_6361() As String
            Get
                Return ResourceManager.GetString("cDataBox_HD_HD_Stabanker_6361", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cDataBox_Hulsen() As String
            Get
                Return ResourceManager.GetString("cDataBox_Hulsen", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cDataBox_Hulsen_Combianker_6351_() As String
            Get
                Return ResourceManager.GetString("cDataBox_Hulsen_Combianker_6351_", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cDataBox_Hulsen_Hebehulse_6372_() As String
            Get
                Return ResourceManager.GetString("cDataBox_Hulsen_Hebehulse_6372_", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cDataBox_Hulsen_Hulsenplattenanker_6346_() As String
            Get
                Return ResourceManager.GetString("cDataBox_Hulsen_Hulsenplattenanker_6346_", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cDataBox_Hulsen_Kronenanker_6380_() As String
            Get
                Return ResourceManager.GetString("cDataBox_Hulsen_Kronenanker_6380_", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cDataBox_Hulsen_Stabanker_6319_() As String
            Get
                Return ResourceManager.GetString("cDataBox_Hulsen_Stabanker_6319_", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cDataBox_InputDataChanged() As String
            Get
                Return ResourceManager.GetString("cDataBox_InputDataChanged", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cDataBox_InvalidPositionName() As String
            Get
                Return ResourceManager.GetString("cDataBox_InvalidPositionName", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cDataBox_Kein() As String
            Get
                Return ResourceManager.GetString("cDataBox_Kein", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cDataBox_NameAlreadyExists() As String
            Get
                Return ResourceManager.GetString("cDataBox_NameAlreadyExists", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cDataBox_PositionAlreadyExists() As String
            Get
                Return ResourceManager.GetString("cDataBox_PositionAlreadyExists", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cDataBox_ReallyDeleteComponent_Line1() As String
            Get
                Return ResourceManager.GetString("cDataBox_ReallyDeleteComponent_Line1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cDataBox_ReallyDeleteComponent_Line2() As String
            Get
                Return ResourceManager.GetString("cDataBox_ReallyDeleteComponent_Line2", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cDataBox_ReallyDeleteComponent_Line3() As String
            Get
                Return ResourceManager.GetString("cDataBox_ReallyDeleteComponent_Line3", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cDataBox_ReallyDeletePosition() As String
            Get
                Return ResourceManager.GetString("cDataBox_ReallyDeletePosition", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cDataBox_SecurityQuestion() As String
            Get
                Return ResourceManager.GetString("cDataBox_SecurityQuestion", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CH() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CH", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Collapse() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Collapse", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Collapse1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Collapse1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Color_font() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Color_font", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Complete_OK_26x26() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Complete_OK_26x26", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Component() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Component", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ComponentCurrent() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ComponentCurrent", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ComponentNew() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ComponentNew", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property CONTACTS() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("CONTACTS", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property COPY() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("COPY", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Copy_of_EditTableHS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Copy_of_EditTableHS", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property CopyElement2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CopyElement2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property CopyElement21() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CopyElement21", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property CopyHS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CopyHS", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property cPageFrame_Date_Heading() As String
            Get
                Return ResourceManager.GetString("cPageFrame_Date_Heading", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cPageFrame_Ersteller_Heading() As String
            Get
                Return ResourceManager.GetString("cPageFrame_Ersteller_Heading", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cPageFrame_ErstellerTel_Heading() As String
            Get
                Return ResourceManager.GetString("cPageFrame_ErstellerTel_Heading", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cPageFrame_Firma_Heading() As String
            Get
                Return ResourceManager.GetString("cPageFrame_Firma_Heading", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cPageFrame_Page_Heading() As String
            Get
                Return ResourceManager.GetString("cPageFrame_Page_Heading", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cPageFrame_Position_Heading() As String
            Get
                Return ResourceManager.GetString("cPageFrame_Position_Heading", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cPageFrame_Project_Heading() As String
            Get
                Return ResourceManager.GetString("cPageFrame_Project_Heading", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cPageFrame_ProjectNr_Heading() As String
            Get
                Return ResourceManager.GetString("cPageFrame_ProjectNr_Heading", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cPreview_AnchorSymbol() As String
            Get
                Return ResourceManager.GetString("cPreview_AnchorSymbol", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cPreview_HeavinessCenterSymbol() As String
            Get
                Return ResourceManager.GetString("cPreview_HeavinessCenterSymbol", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cPreview_LinearLoadSymbol() As String
            Get
                Return ResourceManager.GetString("cPreview_LinearLoadSymbol", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cPreview_LoadSymbol() As String
            Get
                Return ResourceManager.GetString("cPreview_LoadSymbol", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cPrinting_annotation_Platte_1() As String
            Get
                Return ResourceManager.GetString("cPrinting_annotation_Platte_1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cPrinting_ComponentDescription() As String
            Get
                Return ResourceManager.GetString("cPrinting_ComponentDescription", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cPrinting_ProjectDescription() As String
            Get
                Return ResourceManager.GetString("cPrinting_ProjectDescription", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cPrinting_SubTitle_PartsLists() As String
            Get
                Return ResourceManager.GetString("cPrinting_SubTitle_PartsLists", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cPrinting_titleAnchorDetails() As String
            Get
                Return ResourceManager.GetString("cPrinting_titleAnchorDetails", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cPrinting_titleAnnotations() As String
            Get
                Return ResourceManager.GetString("cPrinting_titleAnnotations", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cPrinting_titleCalculation() As String
            Get
                Return ResourceManager.GetString("cPrinting_titleCalculation", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cPrinting_titleGraphics() As String
            Get
                Return ResourceManager.GetString("cPrinting_titleGraphics", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cPrinting_titleGraphics_AllViews() As String
            Get
                Return ResourceManager.GetString("cPrinting_titleGraphics_AllViews", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cPrinting_titleGraphics_FrontView() As String
            Get
                Return ResourceManager.GetString("cPrinting_titleGraphics_FrontView", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cPrinting_titleGraphics_RightView() As String
            Get
                Return ResourceManager.GetString("cPrinting_titleGraphics_RightView", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cPrinting_titleGraphics_TopView() As String
            Get
                Return ResourceManager.GetString("cPrinting_titleGraphics_TopView", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property cPrinting_titleInputData() As String
            Get
                Return ResourceManager.GetString("cPrinting_titleInputData", resourceCulture)
            End Get
        End Property
        
    End Module
End Namespace
