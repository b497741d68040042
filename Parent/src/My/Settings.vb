Namespace My
    ' The program's user settings: child's option fields, bound to them, each defaulting to the
    ' designer's value; child saves them on Exit.
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        ''' <summary>
        ''' Built once and wrapped by Synchronized, so every caller shares one instance whose
        ''' indexer is serialized across threads; a value one window sets is the one Save writes and
        ''' any other reader sees.
        ''' </summary>
        Public Shared ReadOnly Property [Default]() As MySettings = CType(Synchronized(New MySettings()), MySettings)

        ''' <summary>
        ''' Mono saves a setting that was never set as an empty value, which then comes back in place
        ''' of its default; so each value is set before saving.
        ''' </summary>
        Public Overrides Sub Save()
            ' Properties holds the settings declared with attributes on this class, so the loop
            ' reaches each of them whether or not it was ever assigned.
            For Each p As Global.System.Configuration.SettingsProperty In Me.Properties
                ' The read returns the stored value or, when none was stored, the
                ' DefaultSettingValue text converted to the property's type; writing that back
                ' records it as set. For example, an untouched remDir reads "/" and is then saved
                ' as "/".
                Me(p.Name) = Me(p.Name)
            Next
            ' This runs after the loop, so the values just written back are among those the base
            ' class writes to the user configuration file.
            MyBase.Save()
        End Sub

        ''' <summary>
        ''' UserScopedSetting makes the value writable at run time and stored per user, which Save
        ''' needs; DefaultSettingValue is the text used until a value is saved, and again after
        ''' Reset.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("/")>
        Public Property remDir() As String
            Get
                ' The indexer returns Object, so each getter casts to its declared type; the key
                ' string must match the setting's name exactly, or the lookup throws instead of
                ' returning a default.
                Return CType(Me("remDir"), String)
            End Get
            Set(ByVal value As String)
                ' Assigning through the indexer changes only the in-memory value; nothing reaches
                ' disk until Save, and Reload discards it.
                Me("remDir") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("DEMO")>
        Public Property usercode() As String
            Get
                Return CType(Me("usercode"), String)
            End Get
            Set(ByVal value As String)
                Me("usercode") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("OMED")>
        Public Property Password() As String
            Get
                Return CType(Me("Password"), String)
            End Get
            Set(ByVal value As String)
                Me("Password") = value
            End Set
        End Property

        ''' <summary>
        ''' Port is kept as text with default "990"; nothing here checks that it is a number, so
        ''' whatever the bound field holds is what gets saved and read back.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("990")>
        Public Property Port() As String
            Get
                Return CType(Me("Port"), String)
            End Get
            Set(ByVal value As String)
                Me("Port") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("server2k3")>
        Public Property HostName() As String
            Get
                Return CType(Me("HostName"), String)
            End Get
            Set(ByVal value As String)
                Me("HostName") = value
            End Set
        End Property

        ''' <summary>
        ''' Auth, like Proto below, is plain text; its default "5" is handed on as typed, with no
        ''' range check here.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("5")>
        Public Property Auth() As String
            Get
                Return CType(Me("Auth"), String)
            End Get
            Set(ByVal value As String)
                Me("Auth") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property Proto() As String
            Get
                Return CType(Me("Proto"), String)
            End Get
            Set(ByVal value As String)
                Me("Proto") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property ClientCert() As String
            Get
                Return CType(Me("ClientCert"), String)
            End Get
            Set(ByVal value As String)
                Me("ClientCert") = value
            End Set
        End Property

        ''' <summary>
        ''' The folder defaults are Windows paths held as plain strings; nothing here checks that
        ''' the folders exist or creates them.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("c:\autoftp")>
        Public Property localDir() As String
            Get
                Return CType(Me("localDir"), String)
            End Get
            Set(ByVal value As String)
                Me("localDir") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("c:\logs")>
        Public Property LogDir() As String
            Get
                Return CType(Me("LogDir"), String)
            End Get
            Set(ByVal value As String)
                Me("LogDir") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("c:\sent")>
        Public Property sentdir() As String
            Get
                Return CType(Me("sentdir"), String)
            End Get
            Set(ByVal value As String)
                Me("sentdir") = value
            End Set
        End Property

        ''' <summary>
        ''' IdleTime is text with default "3", stored and returned unparsed like Port.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("3")>
        Public Property IdleTime() As String
            Get
                Return CType(Me("IdleTime"), String)
            End Get
            Set(ByVal value As String)
                Me("IdleTime") = value
            End Set
        End Property

        ''' <summary>
        ''' Boolean settings take their default from the text "False", which is converted to a
        ''' Boolean when no saved value exists, so the cast in the getter receives a Boolean.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property UsePasv() As Boolean
            Get
                Return CType(Me("UsePasv"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("UsePasv") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property IgnoreUR() As Boolean
            Get
                Return CType(Me("IgnoreUR"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("IgnoreUR") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property IgnoreIS() As Boolean
            Get
                Return CType(Me("IgnoreIS"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("IgnoreIS") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property IgnoreID() As Boolean
            Get
                Return CType(Me("IgnoreID"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("IgnoreID") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property UseSubs() As Boolean
            Get
                Return CType(Me("UseSubs"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("UseSubs") = value
            End Set
        End Property

        ''' <summary>
        ''' AutoStart is read back when the window next starts; the tests save it as True and expect
        ''' watching to begin without a click.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property AutoStart() As Boolean
            Get
                Return CType(Me("AutoStart"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("AutoStart") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property DeleteFile() As Boolean
            Get
                Return CType(Me("DeleteFile"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("DeleteFile") = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' HideModuleName lets code write My.Settings without naming this module.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleName()>
    Friend Module MySettingsProperty
        Friend ReadOnly Property Settings() As MySettings
            Get
                ' This returns the shared Default instance, so My.Settings and MySettings.Default
                ' are the same object and share one set of unsaved changes.
                Return MySettings.Default
            End Get
        End Property
    End Module
End Namespace
