Option Strict On
Option Explicit On

Namespace My

    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()> _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings), MySettings)

#If _MyType = "WindowsForms" Then
        Private Shared addedHandler As Boolean
        Private Shared addedHandlerLockObject As New Object

        Private Shared Sub AutoSaveSettings(ByVal sender As Global.System.Object, ByVal e As Global.System.EventArgs)
            If My.Application.SaveMySettingsOnExit Then
                My.Settings.Save()
            End If
        End Sub
#End If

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

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property CallUpgarde() As Boolean
            Get
                Return CType(Me("CallUpgarde"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("CallUpgarde") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property DatabaseDirectory() As String
            Get
                Return CType(Me("DatabaseDirectory"), String)
            End Get
            Set(ByVal value As String)
                Me("DatabaseDirectory") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property DatabaseName() As String
            Get
                Return CType(Me("DatabaseName"), String)
            End Get
            Set(ByVal value As String)
                Me("DatabaseName") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property MediaPlayerPlaylistArtistID() As Integer
            Get
                Return CType(Me("MediaPlayerPlaylistArtistID"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("MediaPlayerPlaylistArtistID") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property MediaPlayerPlaylistMediaTypeId() As Integer
            Get
                Return CType(Me("MediaPlayerPlaylistMediaTypeId"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("MediaPlayerPlaylistMediaTypeId") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property MediaPlayerPlaylistAlbumID() As Integer
            Get
                Return CType(Me("MediaPlayerPlaylistAlbumID"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("MediaPlayerPlaylistAlbumID") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property MediaPlayerPlaylistDiscID() As Integer
            Get
                Return CType(Me("MediaPlayerPlaylistDiscID"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("MediaPlayerPlaylistDiscID") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property MediaPlayerPlaylistTrackID() As Integer
            Get
                Return CType(Me("MediaPlayerPlaylistTrackID"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("MediaPlayerPlaylistTrackID") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("01/01/2000 00:00:00")> _
        Public Property DonatePopupLastShown() As Date
            Get
                Return CType(Me("DonatePopupLastShown"), Date)
            End Get
            Set(ByVal value As Date)
                Me("DonatePopupLastShown") = value
            End Set
        End Property

    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")> _
        Friend ReadOnly Property Settings() As Global.QuataBex.My.MySettings
            Get
                Return Global.QuataBex.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
