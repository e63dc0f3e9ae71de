Namespace My

    ''' <summary>
    ''' The add-in's user settings: the interface language and its place in the ribbon's language list.
    ''' </summary>
    Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        ''' <summary>
        ''' Synchronized wraps the settings for use from several threads. This one instance is what
        ''' Default and My.Settings hand out.
        ''' </summary>
        Private Shared ReadOnly defaultInstance As MySettings = CType(Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        ''' <summary>
        ''' The default text "en" is turned into a CultureInfo when nothing has been saved yet.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("en")>
        Public Property Language() As Global.System.Globalization.CultureInfo
            Get
                ' The indexer loads the stored value on first use and keeps it in memory until
                ' Save, Reset or Reload.
                Return CType(Me("Language"), Global.System.Globalization.CultureInfo)
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                Me("Language") = value
            End Set
        End Property

        ''' <summary>
        ''' This is the position of Language in the ribbon's language list. Nothing here keeps the
        ''' two in step; whoever sets one must set the other.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property LanguageIndex() As Integer
            Get
                Return CType(Me("LanguageIndex"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("LanguageIndex") = value
            End Set
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module MySettingsProperty

        ''' <summary>
        ''' HideModuleName lets code write My.Settings for the same shared instance that Default
        ''' returns.
        ''' </summary>
        Friend ReadOnly Property Settings() As MySettings
            Get
                Return MySettings.Default
            End Get
        End Property
    End Module
End Namespace
