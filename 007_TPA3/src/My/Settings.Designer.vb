Option Strict On
Option Explicit On


Namespace My

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "15.7.0.0"),  _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()),MySettings)

#Region "Funktion zum automatischen Speichern von My.Settings"
#If _MyType = "WindowsForms" Then
    Private Shared addedHandler As Boolean

    Private Shared addedHandlerLockObject As New Object

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Private Shared Sub AutoSaveSettings(ByVal sender As Global.System.Object, ByVal e As Global.System.EventArgs)
        If My.Application.SaveMySettingsOnExit Then
            My.Settings.Save()
        End If
    End Sub
#End If
#End Region

        Public Shared ReadOnly Property [Default]() As MySettings
            Get

#If _MyType = "WindowsForms" Then
               If Not addedHandler Then
                    SyncLock addedHandlerLockObject
                        If Not addedHandler Then
                            AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                            addedHandler = True
                        End If
                    End SyncLock
                End If
#End If
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("24, 24")>  _
        Public Property MainForm_DesktopLocation() As Global.System.Drawing.Point
            Get
                Return CType(Me("MainForm_DesktopLocation"),Global.System.Drawing.Point)
            End Get
            Set
                Me("MainForm_DesktopLocation") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Normal")>  _
        Public Property MainForm_WindowState() As Global.System.Windows.Forms.FormWindowState
            Get
                Return CType(Me("MainForm_WindowState"),Global.System.Windows.Forms.FormWindowState)
            End Get
            Set
                Me("MainForm_WindowState") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("976, 700")>  _
        Public Property MainForm_Size() As Global.System.Drawing.Size
            Get
                Return CType(Me("MainForm_Size"),Global.System.Drawing.Size)
            End Get
            Set
                Me("MainForm_Size") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property Language() As Integer
            Get
                Return CType(Me("Language"),Integer)
            End Get
            Set
                Me("Language") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property Options_AppStartMode() As Integer
            Get
                Return CType(Me("Options_AppStartMode"),Integer)
            End Get
            Set
                Me("Options_AppStartMode") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property MainForm_RecentFiles() As Global.System.Collections.Specialized.StringCollection
            Get
                Return CType(Me("MainForm_RecentFiles"),Global.System.Collections.Specialized.StringCollection)
            End Get
            Set
                Me("MainForm_RecentFiles") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("4")>  _
        Public Property MainForm_RecentFilesNumber() As Integer
            Get
                Return CType(Me("MainForm_RecentFilesNumber"),Integer)
            End Get
            Set
                Me("MainForm_RecentFilesNumber") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property MainForm_ProjExplorerVisible() As Boolean
            Get
                Return CType(Me("MainForm_ProjExplorerVisible"),Boolean)
            End Get
            Set
                Me("MainForm_ProjExplorerVisible") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property MainForm_ViewMode() As Integer
            Get
                Return CType(Me("MainForm_ViewMode"),Integer)
            End Get
            Set
                Me("MainForm_ViewMode") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property PreviewForm_ViewType() As Integer
            Get
                Return CType(Me("PreviewForm_ViewType"),Integer)
            End Get
            Set
                Me("PreviewForm_ViewType") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property PreviewForm_DimLinesVisible() As Boolean
            Get
                Return CType(Me("PreviewForm_DimLinesVisible"),Boolean)
            End Get
            Set
                Me("PreviewForm_DimLinesVisible") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("8")>  _
        Public Property PreviewForm_DimLinesTextHeight() As Integer
            Get
                Return CType(Me("PreviewForm_DimLinesTextHeight"),Integer)
            End Get
            Set
                Me("PreviewForm_DimLinesTextHeight") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property PreviewForm_DimTextMode() As Integer
            Get
                Return CType(Me("PreviewForm_DimTextMode"),Integer)
            End Get
            Set
                Me("PreviewForm_DimTextMode") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property PreviewForm_OpeningsSelection() As Boolean
            Get
                Return CType(Me("PreviewForm_OpeningsSelection"),Boolean)
            End Get
            Set
                Me("PreviewForm_OpeningsSelection") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("2")>  _
        Public Property PreviewForm_LoadSymbolSize() As Integer
            Get
                Return CType(Me("PreviewForm_LoadSymbolSize"),Integer)
            End Get
            Set
                Me("PreviewForm_LoadSymbolSize") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("2")>  _
        Public Property PreviewForm_AnchorSymbolSize() As Integer
            Get
                Return CType(Me("PreviewForm_AnchorSymbolSize"),Integer)
            End Get
            Set
                Me("PreviewForm_AnchorSymbolSize") = value
            End Set
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.ConnectionString),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=|DataDirectory|\tpa3.mdb;")>  _
        Public ReadOnly Property tpa3ConnectionString() As String
            Get
                Return CType(Me("tpa3ConnectionString"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.ConnectionString),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=|DataDirectory|\tpa3_org.mdb;")>  _
        Public ReadOnly Property tpa3ConnectionString_org() As String
            Get
                Return CType(Me("tpa3ConnectionString_org"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Versioncheck.txt")>  _
        Public ReadOnly Property AppVersionCheckFileName() As String
            Get
                Return CType(Me("AppVersionCheckFileName"),String)
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("h:\dalnono.tmp\tpa3")>  _
        Public Property CitrixLocalPath() As String
            Get
                Return CType(Me("CitrixLocalPath"),String)
            End Get
            Set
                Me("CitrixLocalPath") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property AppFullVersion() As String
            Get
                Return CType(Me("AppFullVersion"),String)
            End Get
            Set
                Me("AppFullVersion") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property CitrixEnabled() As Boolean
            Get
                Return CType(Me("CitrixEnabled"),Boolean)
            End Get
            Set
                Me("CitrixEnabled") = value
            End Set
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("tpa3.cfg")>  _
        Public ReadOnly Property CitrixConfigFileName() As String
            Get
                Return CType(Me("CitrixConfigFileName"),String)
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property AnswerKey() As String
            Get
                Return CType(Me("AnswerKey"),String)
            End Get
            Set
                Me("AnswerKey") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("547, 436")>  _
        Public Property frmHelp2_Size() As Global.System.Drawing.Size
            Get
                Return CType(Me("frmHelp2_Size"),Global.System.Drawing.Size)
            End Get
            Set
                Me("frmHelp2_Size") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("10, 10")>  _
        Public Property frmHelp2_Location() As Global.System.Drawing.Point
            Get
                Return CType(Me("frmHelp2_Location"),Global.System.Drawing.Point)
            End Get
            Set
                Me("frmHelp2_Location") = value
            End Set
        End Property
    End Class
End Namespace

Namespace My

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>  _
        Friend ReadOnly Property Settings() As Global.TPA3.My.MySettings
            Get
                Return Global.TPA3.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
