' Stand-in for Windows Media Player (WMPLib, AxWMPLib): keeps playlist, current media, play state and position, raises the player's events; makes no sound.
Imports System.ComponentModel
Imports System.IO

Namespace WMPLib

    ''' <summary>
    ''' Only these seven states exist in this stub. Windows Media Player's WMPPlayState also has
    ''' scan forward, scan reverse, buffering, waiting, reconnecting and last (4 to 7, 11, 12), so
    ''' code run against the stub never receives those.
    ''' </summary>
    Public Enum WMPPlayState
        wmppsUndefined = 0
        wmppsStopped = 1
        wmppsPaused = 2
        wmppsPlaying = 3
        wmppsMediaEnded = 8
        wmppsTransitioning = 9
        wmppsReady = 10
    End Enum

    ''' <summary>One file: name is the Title tag (else the file name), duration in seconds, both read with TagLibSharp.</summary>
    Public Class IWMPMedia
        Public ReadOnly sourceURL As String
        Public ReadOnly name As String
        Public ReadOnly duration As Double

        Friend Sub New(url As String)
            sourceURL = url
            name = Path.GetFileNameWithoutExtension(LocalPath(url))
            Try
                Using f As TagLib.File = TagLib.File.Create(LocalPath(url))
                    duration = f.Properties.Duration.TotalSeconds
                    If Not String.IsNullOrEmpty(f.Tag.Title) Then name = f.Tag.Title
                End Using
            Catch ex As Exception
                ' An unreadable file keeps its file name and a duration of 0, as a player shows before opening it.
            End Try
        End Sub

        Friend Shared Function LocalPath(url As String) As String
            Return url.Replace("\"c, Path.DirectorySeparatorChar)
        End Function
    End Class

    Public Class IWMPPlaylist
        Friend ReadOnly Items As New List(Of IWMPMedia)

        Public Sub appendItem(pIWMPMedia As IWMPMedia)
            Items.Add(pIWMPMedia)
        End Sub

        Public Sub clear()
            Items.Clear()
        End Sub

        Public ReadOnly Property count As Integer
            Get
                Return Items.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(lIndex As Integer) As IWMPMedia
            Get
                Return Items(lIndex)
            End Get
        End Property
    End Class

    Public Class IWMPSettings
        Public volume As Integer = 50
        Public mute As Boolean
        Public autoStart As Boolean = True
    End Class

    ''' <summary>A CD drive: its tracks are the audio files on the disc, in name order.</summary>
    Public Class IWMPCdrom
        Public ReadOnly driveSpecifier As String

        Friend Sub New(spec As String)
            driveSpecifier = spec
        End Sub

        Public ReadOnly Property Playlist As IWMPPlaylist
            Get
                Dim list As New IWMPPlaylist
                For Each d As DriveInfo In IWMPCdromCollection.Drives()
                    If d.Name.StartsWith(driveSpecifier, StringComparison.OrdinalIgnoreCase) AndAlso d.IsReady Then
                        Dim files = Directory.GetFiles(d.RootDirectory.FullName, "*", SearchOption.AllDirectories).
                            Where(Function(f) {".mp3", ".wma", ".wav", ".flac", ".ogg", ".m4a"}.Contains(Path.GetExtension(f).ToLowerInvariant())).
                            OrderBy(Function(f) f, StringComparer.OrdinalIgnoreCase)
                        For Each f In files
                            list.appendItem(New IWMPMedia(f))
                        Next
                        Exit For
                    End If
                Next
                Return list
            End Get
        End Property
    End Class

    ''' <summary>The drives DriveInfo reports as CD drives; driveSpecifier is the drive name without its last separator ("D:").</summary>
    Public Class IWMPCdromCollection
        Friend Shared Function Drives() As DriveInfo()
            Return DriveInfo.GetDrives().Where(Function(d) d.DriveType = DriveType.CDRom).ToArray()
        End Function

        Public ReadOnly Property count As Integer
            Get
                Return Drives().Length
            End Get
        End Property

        Public Function Item(lIndex As Integer) As IWMPCdrom
            Return New IWMPCdrom(Drives()(lIndex).Name.TrimEnd("\"c, "/"c))
        End Function

        Public Function getByDriveSpecifier(bstrDriveSpecifier As String) As IWMPCdrom
            Return New IWMPCdrom(bstrDriveSpecifier)
        End Function
    End Class

    Public Class WindowsMediaPlayer
        Public ReadOnly cdromCollection As New IWMPCdromCollection
    End Class

    Public Class IWMPControls
        Private ReadOnly Player As AxWMPLib.AxWindowsMediaPlayer

        Friend Sub New(owner As AxWMPLib.AxWindowsMediaPlayer)
            Player = owner
        End Sub

        Public Sub play()
            Player.Play()
        End Sub

        Public Sub pause()
            Player.Pause()
        End Sub

        Public Sub [stop]()
            Player.StopPlay()
        End Sub

        Public Sub [next]()
            Player.GoBy(1)
        End Sub

        Public Sub previous()
            Player.GoBy(-1)
        End Sub

        Public ReadOnly Property currentItem As IWMPMedia
            Get
                Return Player.currentMedia
            End Get
        End Property

        ''' <summary>
        ''' This property is read-only in the stub, whereas in Windows Media Player currentPosition
        ''' can also be set to seek within the media.
        ''' </summary>
        Public ReadOnly Property currentPosition As Double
            Get
                Return Player.Position
            End Get
        End Property
    End Class

End Namespace

Namespace AxWMPLib

    Public Class _WMPOCXEvents_PlayStateChangeEvent
        Public newState As Integer
        Public Sub New(newState As Integer)
            Me.newState = newState
        End Sub
    End Class

    Public Class _WMPOCXEvents_MediaChangeEvent
        Public item As Object
        Public Sub New(item As Object)
            Me.item = item
        End Sub
    End Class

    Public Class _WMPOCXEvents_DoubleClickEvent
    End Class

    ''' <summary>
    ''' The player control. The position is the time played (a stopwatch); a timer ends the media when
    ''' the position reaches its duration and goes on to the next playlist item, as a player does.
    ''' </summary>
    Public Class AxWindowsMediaPlayer
        Inherits Control
        Implements ISupportInitialize

        Public Event PlayStateChange(sender As Object, e As _WMPOCXEvents_PlayStateChangeEvent)
        Public Event MediaChange(sender As Object, e As _WMPOCXEvents_MediaChangeEvent)
        Public Event DoubleClickEvent(sender As Object, e As _WMPOCXEvents_DoubleClickEvent)

        Public ReadOnly Ctlcontrols As New WMPLib.IWMPControls(Me)
        Public ReadOnly settings As New WMPLib.IWMPSettings
        Public ReadOnly cdromCollection As New WMPLib.IWMPCdromCollection
        ''' <summary>
        ''' This is a plain field here, so setting it has no effect. In Windows Media Player,
        ''' setting fullScreen during video playback switches the display to full screen.
        ''' </summary>
        Public fullScreen As Boolean
        Public OcxState As AxHost.State
        Private mPlaylist As New WMPLib.IWMPPlaylist
        Private mState As WMPLib.WMPPlayState = WMPLib.WMPPlayState.wmppsUndefined
        Private intIndex As Integer
        Private ReadOnly Played As New Diagnostics.Stopwatch
        Private WithEvents EndTimer As New Timer With {.Interval = 250}

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        ''' <summary>
        ''' Both arguments are ignored and the playlist has no name. Windows Media Player names the
        ''' new playlist after bstrName and loads it from bstrURL when one is given.
        ''' </summary>
        Public Function newPlaylist(bstrName As String, bstrURL As String) As WMPLib.IWMPPlaylist
            Return New WMPLib.IWMPPlaylist
        End Function

        Public Function newMedia(bstrURL As String) As WMPLib.IWMPMedia
            Return New WMPLib.IWMPMedia(bstrURL)
        End Function

        Public ReadOnly Property playState As WMPLib.WMPPlayState
            Get
                Return mState
            End Get
        End Property

        Public Property currentPlaylist As WMPLib.IWMPPlaylist
            Get
                Return mPlaylist
            End Get
            Set(value As WMPLib.IWMPPlaylist)
                mPlaylist = value
                intIndex = 0
                Played.Reset()
                EndTimer.Stop()
                RaiseEvent MediaChange(Me, New _WMPOCXEvents_MediaChangeEvent(currentMedia))
                SetState(WMPLib.WMPPlayState.wmppsReady)
                If settings.autoStart Then Play()
            End Set
        End Property

        Public ReadOnly Property currentMedia As WMPLib.IWMPMedia
            Get
                If mPlaylist Is Nothing OrElse intIndex >= mPlaylist.count Then Return Nothing
                Return mPlaylist.Item(intIndex)
            End Get
        End Property

        Friend ReadOnly Property Position As Double
            Get
                If currentMedia Is Nothing Then Return 0
                Return Math.Min(Played.Elapsed.TotalSeconds, currentMedia.duration)
            End Get
        End Property

        Friend Sub Play()
            If currentMedia Is Nothing OrElse mState = WMPLib.WMPPlayState.wmppsPlaying Then Exit Sub
            Played.Start()
            EndTimer.Start()
            SetState(WMPLib.WMPPlayState.wmppsPlaying)
        End Sub

        Friend Sub Pause()
            If mState <> WMPLib.WMPPlayState.wmppsPlaying Then Exit Sub
            Played.Stop()
            SetState(WMPLib.WMPPlayState.wmppsPaused)
        End Sub

        Friend Sub StopPlay()
            Played.Reset()
            EndTimer.Stop()
            If mState <> WMPLib.WMPPlayState.wmppsUndefined Then SetState(WMPLib.WMPPlayState.wmppsStopped)
        End Sub

        ''' <summary>Next (1) or previous (-1) playlist item; play goes on in the new item.</summary>
        Friend Sub GoBy(intStep As Integer)
            If currentMedia Is Nothing OrElse intIndex + intStep < 0 OrElse intIndex + intStep >= mPlaylist.count Then Exit Sub
            intIndex += intStep
            If Played.IsRunning Then Played.Restart() Else Played.Reset()
            RaiseEvent MediaChange(Me, New _WMPOCXEvents_MediaChangeEvent(currentMedia))
            If mState = WMPLib.WMPPlayState.wmppsPlaying Then SetState(mState)
        End Sub

        Private Sub SetState(newState As WMPLib.WMPPlayState)
            mState = newState
            RaiseEvent PlayStateChange(Me, New _WMPOCXEvents_PlayStateChangeEvent(newState))
        End Sub

        Private Sub EndTimer_Tick(sender As Object, e As EventArgs) Handles EndTimer.Tick
            If mState <> WMPLib.WMPPlayState.wmppsPlaying OrElse (currentMedia IsNot Nothing AndAlso Position < currentMedia.duration) Then Exit Sub
            SetState(WMPLib.WMPPlayState.wmppsMediaEnded)
            If mPlaylist IsNot Nothing AndAlso intIndex + 1 < mPlaylist.count Then
                SetState(WMPLib.WMPPlayState.wmppsTransitioning)
                GoBy(1)
                SetState(WMPLib.WMPPlayState.wmppsPlaying)
            Else
                intIndex = 0
                StopPlay()
            End If
        End Sub

        Protected Overrides Sub OnDoubleClick(e As EventArgs)
            MyBase.OnDoubleClick(e)
            RaiseEvent DoubleClickEvent(Me, New _WMPOCXEvents_DoubleClickEvent)
        End Sub
    End Class

End Namespace
