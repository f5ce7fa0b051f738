' Stand-in for the Windows Media Player control (AxWMPLib and WMPLib; ActiveX cannot run here): a plain, silent Control that "plays" each file for as long as it lasts, raises the player's events, and keeps new playlists as .wpl files in the user's Music\Playlists folder.
Imports System.ComponentModel

Namespace WMPLib

    Public Enum WMPPlayState
        wmppsUndefined = 0
        wmppsStopped = 1
        wmppsPlaying = 3
        wmppsReady = 10
    End Enum

    Public Class IWMPErrorItem
        Public Sub New(ByVal errorCode As Integer)
            Me.errorCode = errorCode
        End Sub

        Public ReadOnly Property errorCode As Integer
    End Class

    Public Class IWMPMedia
        Public Sub New(ByVal sourceURL As String)
            Me.sourceURL = sourceURL
        End Sub

        Public ReadOnly Property sourceURL As String
    End Class

    ''' <summary>
    ''' The media handed over with MediaError, with the error it met.
    ''' </summary>
    Public Class IWMPMedia2
        Inherits IWMPMedia

        Public Sub New(ByVal sourceURL As String, ByVal errorCode As Integer)
            MyBase.New(sourceURL)
            [Error] = New IWMPErrorItem(errorCode)
        End Sub

        Public ReadOnly Property [Error] As IWMPErrorItem
    End Class

    Public Class IWMPPlaylist
        Private ReadOnly items As New List(Of IWMPMedia)
        Private ReadOnly file As String

        ''' <summary>
        ''' A playlist kept in a .wpl file is written again each time an item is added; one with
        ''' an empty file name lives only in the player.
        ''' </summary>
        Friend Sub New(ByVal name As String, ByVal file As String)
            Me.name = name
            Me.file = file
        End Sub

        Public ReadOnly Property name As String

        Public ReadOnly Property count As Integer
            Get
                Return items.Count
            End Get
        End Property

        Public ReadOnly Property Item(ByVal index As Integer) As IWMPMedia
            Get
                Return items(index)
            End Get
        End Property

        Public Sub appendItem(ByVal newItem As IWMPMedia)
            items.Add(newItem)
            If file <> "" Then save()
        End Sub

        Friend Sub save()
            Dim doc = <?xml version="1.0" encoding="utf-8"?>
                      <?wpl version="1.0"?>
                      <smil>
                          <head><title><%= name %></title></head>
                          <body><seq><%= From m In items Select <media src=<%= m.sourceURL %>/> %></seq></body>
                      </smil>
            IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(file))
            doc.Save(file)
        End Sub

        Friend Shared Function load(ByVal file As String) As IWMPPlaylist
            Dim doc = XDocument.Load(file)
            Dim pl As New IWMPPlaylist(If(doc...<title>.Value, IO.Path.GetFileNameWithoutExtension(file)), file)
            For Each m In doc...<media>
                pl.items.Add(New IWMPMedia(m.@src))
            Next
            Return pl
        End Function
    End Class

    Public Class IWMPPlaylistCollection
        ''' <summary>
        ''' A new playlist is the file Music\Playlists\name.wpl, replacing one of the same name.
        ''' </summary>
        Public Function newPlaylist(ByVal bstrName As String) As IWMPPlaylist
            Dim pl As New IWMPPlaylist(bstrName, IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyMusic), "Playlists", bstrName & ".wpl"))
            pl.save()
            Return pl
        End Function
    End Class

    Public Class IWMPSettings
        Private ReadOnly modes As New Dictionary(Of String, Boolean)

        Public Property volume As Integer = 50

        ''' <summary>
        ''' "loop" plays the media again from the start when it ends; "shuffle" plays a playlist
        ''' in random order.
        ''' </summary>
        Public Sub setMode(ByVal modeName As String, ByVal modeValue As Boolean)
            modes(modeName.ToLowerInvariant) = modeValue
        End Sub

        Friend Function getMode(ByVal modeName As String) As Boolean
            Return modes.ContainsKey(modeName) AndAlso modes(modeName)
        End Function
    End Class

    Public Class IWMPControls
        Private ReadOnly player As AxWMPLib.AxWindowsMediaPlayer

        Friend Sub New(ByVal player As AxWMPLib.AxWindowsMediaPlayer)
            Me.player = player
        End Sub

        Public Sub [stop]()
            player.onui(AddressOf player.halt)
        End Sub

        Public Sub previous()
            player.onui(AddressOf player.back)
        End Sub
    End Class

End Namespace

Namespace AxWMPLib

    Public Class _WMPOCXEvents_PlayStateChangeEvent
        Public newState As Integer

        Public Sub New(ByVal newState As Integer)
            Me.newState = newState
        End Sub
    End Class

    Public Class _WMPOCXEvents_EndOfStreamEvent
        Public result As Integer

        Public Sub New(ByVal result As Integer)
            Me.result = result
        End Sub
    End Class

    Public Class _WMPOCXEvents_MediaErrorEvent
        Public pMediaObject As Object

        Public Sub New(ByVal pMediaObject As Object)
            Me.pMediaObject = pMediaObject
        End Sub
    End Class

    Public Class AxWindowsMediaPlayer
        Inherits Control
        Implements ISupportInitialize

        Public Event PlayStateChange(ByVal sender As Object, ByVal e As _WMPOCXEvents_PlayStateChangeEvent)
        Public Event EndOfStream(ByVal sender As Object, ByVal e As _WMPOCXEvents_EndOfStreamEvent)
        Public Event MediaError(ByVal sender As Object, ByVal e As _WMPOCXEvents_MediaErrorEvent)

        ' ERROR_FILE_NOT_FOUND as an HRESULT, for media whose file is missing.
        Private Const filenotfound As Integer = &H80070002

        ' Ends the item that is "playing" once its length has passed.
        Private ReadOnly ender As New System.Windows.Forms.Timer
        Private ReadOnly rnd As New Random
        Private url_ As String = ""
        Private state As WMPLib.WMPPlayState = WMPLib.WMPPlayState.wmppsUndefined
        Private current As New WMPLib.IWMPPlaylist("", "")
        Private order As New List(Of Integer)
        Private pos As Integer
        ' Counts stops and jumps, so the end of an item that a handler already moved past is left alone.
        Private gen As Integer

        Public Sub New()
            settings = New WMPLib.IWMPSettings
            Ctlcontrols = New WMPLib.IWMPControls(Me)
            playlistCollection = New WMPLib.IWMPPlaylistCollection
            AddHandler ender.Tick, AddressOf ended
        End Sub

        ''' <summary>
        ''' The designers hand over the ActiveX state saved in their resources (or Nothing); a
        ''' plain control has no use for it.
        ''' </summary>
        Public Property OcxState As AxHost.State

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Public ReadOnly Property settings As WMPLib.IWMPSettings
        Public ReadOnly Property Ctlcontrols As WMPLib.IWMPControls
        Public ReadOnly Property playlistCollection As WMPLib.IWMPPlaylistCollection

        Public ReadOnly Property currentPlaylist As WMPLib.IWMPPlaylist
            Get
                Return current
            End Get
        End Property

        Public ReadOnly Property playState As WMPLib.WMPPlayState
            Get
                Return state
            End Get
        End Property

        Public Function newMedia(ByVal bstrURL As String) As WMPLib.IWMPMedia
            Return New WMPLib.IWMPMedia(bstrURL)
        End Function

        ''' <summary>
        ''' Setting a file or a .wpl playlist starts playing it; Nothing or "" stops and unloads.
        ''' </summary>
        Public Property URL As String
            Get
                Return url_
            End Get
            Set(ByVal value As String)
                onui(Sub() open(value))
            End Set
        End Property

        ' Like the real control, the player works on its window's thread: a call from another
        ' thread (the countdown's Tick) is passed there, so its timer and events run on the UI thread.
        Friend Sub onui(ByVal action As MethodInvoker)
            Dim f As Form = FindForm()
            If f IsNot Nothing AndAlso f.IsHandleCreated AndAlso f.InvokeRequired Then
                f.Invoke(action)
            Else
                action()
            End If
        End Sub

        Private Sub open(ByVal value As String)
            halt()
            url_ = If(value, "")
            If url_ = "" Then Return
            Dim file As String = localpath(url_)
            If file.EndsWith(".wpl", StringComparison.OrdinalIgnoreCase) AndAlso IO.File.Exists(file) Then
                current = WMPLib.IWMPPlaylist.load(file)
            Else
                current = New WMPLib.IWMPPlaylist(IO.Path.GetFileNameWithoutExtension(file), "")
                current.appendItem(newMedia(url_))
            End If
            order = Enumerable.Range(0, current.count).ToList()
            If settings.getMode("shuffle") Then order = order.OrderBy(Function(i) rnd.Next()).ToList()
            pos = 0
            playitem()
        End Sub

        ''' <summary>
        ''' Plays the item at pos, silently, for as long as its file lasts. A missing file raises
        ''' MediaError instead.
        ''' </summary>
        Private Sub playitem()
            If pos >= order.Count Then Return
            Dim media As WMPLib.IWMPMedia = current.Item(order(pos))
            Dim file As String = localpath(media.sourceURL)
            If Not IO.File.Exists(file) Then
                setstate(WMPLib.WMPPlayState.wmppsReady)
                RaiseEvent MediaError(Me, New _WMPOCXEvents_MediaErrorEvent(New WMPLib.IWMPMedia2(media.sourceURL, filenotfound)))
                Return
            End If
            ender.Interval = Math.Max(1, CInt(Math.Min(length(file) * 1000, Integer.MaxValue)))
            ender.Start()
            setstate(WMPLib.WMPPlayState.wmppsPlaying)
        End Sub

        ''' <summary>
        ''' At the end of an item: EndOfStream, then the next item; after the last one, the first
        ''' again with "loop" on, otherwise Stopped.
        ''' </summary>
        Private Sub ended(ByVal sender As Object, ByVal e As EventArgs)
            ender.Stop()
            Dim before As Integer = gen
            RaiseEvent EndOfStream(Me, New _WMPOCXEvents_EndOfStreamEvent(0))
            If gen <> before Then Return
            pos += 1
            If pos >= order.Count Then
                If Not settings.getMode("loop") Then
                    setstate(WMPLib.WMPPlayState.wmppsStopped)
                    Return
                End If
                pos = 0
            End If
            playitem()
        End Sub

        Friend Sub halt()
            gen += 1
            ender.Stop()
            If state = WMPLib.WMPPlayState.wmppsPlaying Then setstate(WMPLib.WMPPlayState.wmppsStopped)
        End Sub

        Friend Sub back()
            If order.Count = 0 Then Return
            gen += 1
            ender.Stop()
            pos = Math.Max(0, pos - 1)
            playitem()
        End Sub

        Private Sub setstate(ByVal value As WMPLib.WMPPlayState)
            If state = value Then Return
            state = value
            RaiseEvent PlayStateChange(Me, New _WMPOCXEvents_PlayStateChangeEvent(value))
        End Sub

        ' The program's paths are written with "\"; here they are local paths.
        Private Shared Function localpath(ByVal url As String) As String
            Return url.Replace("\"c, IO.Path.DirectorySeparatorChar)
        End Function

        ''' <summary>
        ''' The length in seconds: a WAV file's from its header, any other file's from its size at
        ''' 128 kbit/s.
        ''' </summary>
        Private Shared Function length(ByVal file As String) As Double
            Using r As New IO.BinaryReader(IO.File.OpenRead(file))
                Dim s As IO.Stream = r.BaseStream
                If s.Length >= 12 AndAlso fourcc(r) = "RIFF" AndAlso r.ReadInt32() <> 0 AndAlso fourcc(r) = "WAVE" Then
                    Dim bytespersecond As Integer = 0
                    Do While s.Position + 8 <= s.Length
                        Dim id As String = fourcc(r)
                        Dim size As Integer = r.ReadInt32()
                        If id = "data" AndAlso bytespersecond > 0 Then Return size / bytespersecond
                        Dim [next] As Long = s.Position + size + (size And 1)
                        If id = "fmt " Then
                            r.ReadBytes(8)
                            bytespersecond = r.ReadInt32()
                        End If
                        s.Position = [next]
                    Loop
                End If
                Return s.Length / 16000
            End Using
        End Function

        Private Shared Function fourcc(ByVal r As IO.BinaryReader) As String
            Return System.Text.Encoding.ASCII.GetString(r.ReadBytes(4))
        End Function

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then ender.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

End Namespace
