Option Strict On
Option Explicit On

Namespace My

    ''' <summary>
    ''' The part's settings: the connection string a DatabaseDataContext made without one
    ''' falls back to.
    ''' </summary>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.ConnectionString),
         Global.System.Configuration.DefaultSettingValueAttribute("Data Source=127.0.0.1;Initial Catalog=tempdb;Integrated Security=True")>
        Public ReadOnly Property tempdbConnectionString1() As String
            Get
                Return CType(Me("tempdbConnectionString1"), String)
            End Get
        End Property
    End Class
End Namespace

Namespace My

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.DatabaseLib.My.MySettings
            Get
                Return Global.DatabaseLib.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
