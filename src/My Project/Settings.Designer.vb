Namespace My

    ' The program's settings: trial uses left, the export folder, and the licence database server.
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("10")>
        Public Property leftnum() As Integer
            Get
                Return CType(Me("leftnum"), Integer)
            End Get
            Set(value As Integer)
                Me("leftnum") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property exportfolder() As String
            Get
                Return CType(Me("exportfolder"), String)
            End Get
            Set(value As String)
                Me("exportfolder") = value
            End Set
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("localhost")>
        Public ReadOnly Property dbserver() As String
            Get
                Return CType(Me("dbserver"), String)
            End Get
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>
        Friend ReadOnly Property Settings() As Global.IMG_Combine.My.MySettings
            Get
                Return Global.IMG_Combine.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
