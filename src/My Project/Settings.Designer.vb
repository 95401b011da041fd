Namespace My

    'the user's settings, kept between runs
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings), MySettings)

        Private Shared addedHandler As Boolean

        'saved when the program ends, as My.Application.SaveMySettingsOnExit asks
        Private Shared Sub AutoSaveSettings(ByVal sender As Global.System.Object, ByVal e As Global.System.EventArgs)
            If My.Application.SaveMySettingsOnExit Then
                My.Settings.Save()
            End If
        End Sub

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                SyncLock defaultInstance
                    If Not addedHandler Then
                        AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                        addedHandler = True
                    End If
                End SyncLock
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property initialized() As Boolean
            Get
                Return CType(Me("initialized"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("initialized") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property remote_shutdown() As Boolean
            Get
                Return CType(Me("remote_shutdown"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("remote_shutdown") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property bidirectional() As Boolean
            Get
                Return CType(Me("bidirectional"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("bidirectional") = value
            End Set
        End Property

        'card address 0-3, -1 while none is chosen
        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("-1")> _
        Public Property k8055() As Integer
            Get
                Return CType(Me("k8055"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("k8055") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property username() As String
            Get
                Return CType(Me("username"), String)
            End Get
            Set(ByVal value As String)
                Me("username") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property password() As String
            Get
                Return CType(Me("password"), String)
            End Get
            Set(ByVal value As String)
                Me("password") = value
            End Set
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.k8055remoteClient.My.MySettings
            Get
                Return Global.k8055remoteClient.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
