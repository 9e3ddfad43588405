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
         Global.System.Configuration.DefaultSettingValueAttribute("Fit")>
        Public Property FitTitle() As String
            Get
                Return CType(Me("FitTitle"), String)
            End Get
            Set(ByVal value As String)
                Me("FitTitle") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("Time")>
        Public Property FitXAxis() As String
            Get
                Return CType(Me("FitXAxis"), String)
            End Get
            Set(ByVal value As String)
                Me("FitXAxis") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("Residue")>
        Public Property FitYAxis() As String
            Get
                Return CType(Me("FitYAxis"), String)
            End Get
            Set(ByVal value As String)
                Me("FitYAxis") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("Residuals")>
        Public Property ResidueTitle() As String
            Get
                Return CType(Me("ResidueTitle"), String)
            End Get
            Set(ByVal value As String)
                Me("ResidueTitle") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("Time")>
        Public Property ResidueXAxis() As String
            Get
                Return CType(Me("ResidueXAxis"), String)
            End Get
            Set(ByVal value As String)
                Me("ResidueXAxis") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("Residual")>
        Public Property ResidueYAxis() As String
            Get
                Return CType(Me("ResidueYAxis"), String)
            End Get
            Set(ByVal value As String)
                Me("ResidueYAxis") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property AppendixStd() As Boolean
            Get
                Return CType(Me("AppendixStd"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("AppendixStd") = value
            End Set
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module MySettingsProperty
        Friend ReadOnly Property Settings() As Global.KinGUIIResultViewer.My.MySettings
            Get
                Return Global.KinGUIIResultViewer.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
