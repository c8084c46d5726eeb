Option Strict On
Option Explicit On


Namespace My

    ''' <summary>
    ''' The user's options, edited on the Options panel. MyApplication saves them on exit.
    ''' </summary>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

#Region "My.Settings Auto-Save Functionality"
#If _MyType = "WindowsForms" Then
        Private Shared addedHandler As Boolean

        Private Shared addedHandlerLockObject As New Object

        Private Shared Sub AutoSaveSettings(sender As Global.System.Object, e As Global.System.EventArgs)
            If My.Application.SaveMySettingsOnExit Then
                My.Settings.Save()
            End If
        End Sub
#End If
#End Region

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
#If _MyType = "WindowsForms" Then
                If Not addedHandler Then
                    SyncLock addedHandlerLockObject
                        If Not addedHandler Then
                            AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                            addedHandler = True
                        End If
                    End SyncLock
                End If
#End If
                Return defaultInstance
            End Get
        End Property

        ''' <summary>Router model, one of the Options panel's combo entries; empty until chosen.</summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property RouterModel() As String
            Get
                Return CType(Me("RouterModel"), String)
            End Get
            Set(value As String)
                Me("RouterModel") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property Username() As String
            Get
                Return CType(Me("Username"), String)
            End Get
            Set(value As String)
                Me("Username") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property Password() As String
            Get
                Return CType(Me("Password"), String)
            End Get
            Set(value As String)
                Me("Password") = value
            End Set
        End Property

        ''' <summary>Seconds between two checks.</summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("30")>
        Public Property IntervalCheck() As Integer
            Get
                Return CType(Me("IntervalCheck"), Integer)
            End Get
            Set(value As Integer)
                Me("IntervalCheck") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property StartWithOs() As Boolean
            Get
                Return CType(Me("StartWithOs"), Boolean)
            End Get
            Set(value As Boolean)
                Me("StartWithOs") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property StartMinimized() As Boolean
            Get
                Return CType(Me("StartMinimized"), Boolean)
            End Get
            Set(value As Boolean)
                Me("StartMinimized") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property SaveLogOnExit() As Boolean
            Get
                Return CType(Me("SaveLogOnExit"), Boolean)
            End Get
            Set(value As Boolean)
                Me("SaveLogOnExit") = value
            End Set
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.NetCheckBeta.My.MySettings
            Get
                Return Global.NetCheckBeta.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
