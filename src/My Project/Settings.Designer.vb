Namespace My
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        ' The extensions taken from folders: comma separated, without dots, any letter case.
        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("mp4,avi,wmv,mpg,mpeg,asf,mp3,wma,wav,mid")> _
        Public Property FileNameFilter() As String
            Get
                Return CType(Me("FileNameFilter"), String)
            End Get
            Set(ByVal value As String)
                Me("FileNameFilter") = value
            End Set
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module MySettingsProperty
        Friend ReadOnly Property Settings() As Global.SerialMediaPlayer.My.MySettings
            Get
                Return Global.SerialMediaPlayer.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
