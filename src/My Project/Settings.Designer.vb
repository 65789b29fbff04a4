Namespace My
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()> _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings), MySettings)

        ' Monoは既定値のままの設定を空で保存するため、保存の前に値を確定させる
        Private Sub MySettings_SettingsSaving(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.SettingsSaving
            For Each value As Global.System.Configuration.SettingsPropertyValue In Me.PropertyValues
                value.PropertyValue = value.PropertyValue
            Next
        End Sub

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("http://")> _
        Public Property URL() As String
            Get
                Return CType(Me("URL"), String)
            End Get
            Set(ByVal value As String)
                Me("URL") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property DoNotFollowUpperDir() As Boolean
            Get
                Return CType(Me("DoNotFollowUpperDir"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("DoNotFollowUpperDir") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property IntervalSec() As Integer
            Get
                Return CType(Me("IntervalSec"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("IntervalSec") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("eval|unescape|fromCharCode|document\.write|iframe")> _
        Public Property DangerKeyword() As String
            Get
                Return CType(Me("DangerKeyword"), String)
            End Get
            Set(ByVal value As String)
                Me("DangerKeyword") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("Mozilla/4.0 (compatible; MSIE 8.0; Windows NT 6.1)")> _
        Public Property UserAgent() As String
            Get
                Return CType(Me("UserAgent"), String)
            End Get
            Set(ByVal value As String)
                Me("UserAgent") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property Referer() As String
            Get
                Return CType(Me("Referer"), String)
            End Get
            Set(ByVal value As String)
                Me("Referer") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property DoNotFollowURL() As String
            Get
                Return CType(Me("DoNotFollowURL"), String)
            End Get
            Set(ByVal value As String)
                Me("DoNotFollowURL") = value
            End Set
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module MySettingsProperty
        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")> _
        Friend ReadOnly Property Settings() As Global.UrlChecker.My.MySettings
            Get
                Return Global.UrlChecker.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
