Namespace My

    ''' <summary>
    ''' The program's settings: the addresses ("host,port") of the live and the test server, read
    ''' from CalculatorBackendSYS.exe.config.
    ''' </summary>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("127.0.0.1,14331")>
        Public ReadOnly Property 登入人IP1() As String
            Get
                Return CType(Me("登入人IP1"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("127.0.0.1,14332")>
        Public ReadOnly Property 登入人IP2() As String
            Get
                Return CType(Me("登入人IP2"), String)
            End Get
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleName()>
    Friend Module MySettingsProperty
        Friend ReadOnly Property Settings() As Global.Calculator_Backend_SYS.My.MySettings
            Get
                Return Global.Calculator_Backend_SYS.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
