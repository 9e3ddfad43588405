Option Strict On
Option Explicit On

Namespace My

    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property myWorkingDir() As String
            Get
                Return CType(Me("myWorkingDir"), String)
            End Get
            Set(ByVal value As String)
                Me("myWorkingDir") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property myRPath() As String
            Get
                Return CType(Me("myRPath"), String)
            End Get
            Set(ByVal value As String)
                Me("myRPath") = value
            End Set
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module MySettingsProperty
        Friend ReadOnly Property Settings() As Global.KinGUIIv21.My.MySettings
            Get
                Return Global.KinGUIIv21.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
