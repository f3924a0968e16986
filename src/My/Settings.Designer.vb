Option Strict On
Option Explicit On

Namespace My

    ''' <summary>
    ''' Configuración del programa (My.Settings): las cadenas de conexión de cada base de datos, que
    ''' apuntan al servidor de este equipo, y el usuario que trabaja en él.
    ''' </summary>
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "16.0.0.0"),
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        ''' <summary>Base de datos principal (conexión cn).</summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.ConnectionString),
         Global.System.Configuration.DefaultSettingValueAttribute("Data Source=127.0.0.1,14330;Initial Catalog=main;User ID=sa;Password=syveZo;")>
        Public ReadOnly Property netccsyveZo() As String
            Get
                Return CType(Me("netccsyveZo"), String)
            End Get
        End Property

        ''' <summary>Base de datos del colegio (conexión cnColegio).</summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.ConnectionString),
         Global.System.Configuration.DefaultSettingValueAttribute("Data Source=127.0.0.1,14330;Initial Catalog=colegio;User ID=sa;Password=syveZo;")>
        Public ReadOnly Property netColegio() As String
            Get
                Return CType(Me("netColegio"), String)
            End Get
        End Property

        ''' <summary>Base de datos de la extranet (conexión cnExtranet).</summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.ConnectionString),
         Global.System.Configuration.DefaultSettingValueAttribute("Data Source=127.0.0.1,14330;Initial Catalog=extranet;User ID=sa;Password=syveZo;")>
        Public ReadOnly Property netExtranet() As String
            Get
                Return CType(Me("netExtranet"), String)
            End Get
        End Property

        ''' <summary>Base de datos anterior (Facturacion_Anterior); vacía si no la hay.</summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.ConnectionString),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public ReadOnly Property netBDDanterior() As String
            Get
                Return CType(Me("netBDDanterior"), String)
            End Get
        End Property

        ''' <summary>Usuario de la tabla Usuarios con el que trabaja este equipo.</summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("ADMIN")>
        Public Property Usuario() As String
            Get
                Return CType(Me("Usuario"), String)
            End Get
            Set(value As String)
                Me("Usuario") = value
            End Set
        End Property

    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>
        Friend ReadOnly Property Settings() As Global.syveZo.My.MySettings
            Get
                Return Global.syveZo.My.MySettings.Default
            End Get
        End Property

    End Module

End Namespace
