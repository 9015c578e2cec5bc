Option Strict On
Option Explicit On

Namespace My

    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "16.10.0.0"),  _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()),MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("OOCImport_")>  _
        Public Property LayerNamePrefix() As String
            Get
                Return CType(Me("LayerNamePrefix"),String)
            End Get
            Set
                Me("LayerNamePrefix") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("OOCImport_")>  _
        Public Property ODTableNamePrefix() As String
            Get
                Return CType(Me("ODTableNamePrefix"),String)
            End Get
            Set
                Me("ODTableNamePrefix") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property ImportConfigName() As String
            Get
                Return CType(Me("ImportConfigName"),String)
            End Get
            Set
                Me("ImportConfigName") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("_Err")>  _
        Public Property LayerNameSuffix_Err() As String
            Get
                Return CType(Me("LayerNameSuffix_Err"),String)
            End Get
            Set
                Me("LayerNameSuffix_Err") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("OOCExchange")>  _
        Public Property ImportDir() As String
            Get
                Return CType(Me("ImportDir"),String)
            End Get
            Set
                Me("ImportDir") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property DissolveBeforeExport() As Boolean
            Get
                Return CType(Me("DissolveBeforeExport"),Boolean)
            End Get
            Set
                Me("DissolveBeforeExport") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property DissolveIslandsBeforeExport() As Boolean
            Get
                Return CType(Me("DissolveIslandsBeforeExport"),Boolean)
            End Get
            Set
                Me("DissolveIslandsBeforeExport") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property ExportScaleFilter() As Integer
            Get
                Return CType(Me("ExportScaleFilter"),Integer)
            End Get
            Set
                Me("ExportScaleFilter") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property ImportSHPISH_TemplateFolder() As String
            Get
                Return CType(Me("ImportSHPISH_TemplateFolder"),String)
            End Get
            Set
                Me("ImportSHPISH_TemplateFolder") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property ImportSHPISH_SourceFolder() As String
            Get
                Return CType(Me("ImportSHPISH_SourceFolder"),String)
            End Get
            Set
                Me("ImportSHPISH_SourceFolder") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property ImportSHPISH_DestFolder() As String
            Get
                Return CType(Me("ImportSHPISH_DestFolder"),String)
            End Get
            Set
                Me("ImportSHPISH_DestFolder") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ImportSHPISH_DestFolder_FilesOverwrite() As Boolean
            Get
                Return CType(Me("ImportSHPISH_DestFolder_FilesOverwrite"),Boolean)
            End Get
            Set
                Me("ImportSHPISH_DestFolder_FilesOverwrite") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property ImportSHPISH_ExportDispRep_CombSelIndex() As Integer
            Get
                Return CType(Me("ImportSHPISH_ExportDispRep_CombSelIndex"),Integer)
            End Get
            Set
                Me("ImportSHPISH_ExportDispRep_CombSelIndex") = value
            End Set
        End Property
    End Class
End Namespace

Namespace My

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>  _
        Friend ReadOnly Property Settings() As Global.TORTERIO.OOC.My.MySettings
            Get
                Return Global.TORTERIO.OOC.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
