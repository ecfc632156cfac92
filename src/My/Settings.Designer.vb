Namespace My

    ''' <summary>
    ''' The program's settings: the language codes and names offered (each list ends with ";") and
    ''' the folder for the Word XML work files.
    ''' </summary>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("en;fr;de;es;it;")> _
        Public ReadOnly Property biletters() As String
            Get
                Return CType(Me("biletters"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("English;French;German;Spanish;Italian;")> _
        Public ReadOnly Property langages() As String
            Get
                Return CType(Me("langages"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("/tmp")> _
        Public ReadOnly Property tempdir() As String
            Get
                Return CType(Me("tempdir"), String)
            End Get
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.JalvaRio.My.MySettings
            Get
                Return Global.JalvaRio.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
