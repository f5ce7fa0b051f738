' Stand-in for the ZylTimer library (not served by any registry): CountDown, a working countdown that raises Tick every tenth of a second while it runs and TimesOut when its time has run out.
Imports System.Threading

Namespace ZylTimer

    Public Class CountDown
        Implements IDisposable

        ' Raised on a worker thread: the main window passes both on to its UI thread through
        ' CallBackThread.UpdateUI. The main window counts its progress bar and ring in tenths of a
        ' second, one step per Tick, so Tick comes ten times a second.
        Public Event Tick(ByVal sender As Object, ByVal e As EventArgs)
        Public Event TimesOut(ByVal sender As Object, ByVal e As EventArgs)

        Private ReadOnly sync As New Object
        Private ReadOnly gate As New Object
        Private ReadOnly clock As New Stopwatch
        Private ReadOnly ticker As System.Threading.Timer
        Private total As Integer
        Private running As Boolean
        Private disposed As Boolean

        Public Sub New()
            ticker = New System.Threading.Timer(AddressOf beat, Nothing, Timeout.Infinite, Timeout.Infinite)
        End Sub

        ''' <summary>
        ''' Sets the time to count down from, in seconds. A running countdown starts again from it.
        ''' </summary>
        Public Sub SetTime(ByVal seconds As Integer)
            SyncLock sync
                total = seconds
                clock.Reset()
                If running Then clock.Start()
            End SyncLock
        End Sub

        Public Sub Start()
            SyncLock sync
                clock.Restart()
                go()
            End SyncLock
        End Sub

        Public Sub Pause()
            SyncLock sync
                running = False
                clock.Stop()
                If Not disposed Then ticker.Change(Timeout.Infinite, Timeout.Infinite)
            End SyncLock
        End Sub

        Public Sub TimerResume()
            SyncLock sync
                clock.Start()
                go()
            End SyncLock
        End Sub

        ''' <summary>
        ''' Stops the countdown and puts back the time last set.
        ''' </summary>
        Public Sub Reset()
            Pause()
            SyncLock sync
                clock.Reset()
            End SyncLock
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Pause()
            SyncLock sync
                disposed = True
                ticker.Dispose()
            End SyncLock
        End Sub

        ''' <summary>
        ''' The time left in whole seconds, 0 once it has run out.
        ''' </summary>
        Public ReadOnly Property TotalSeconds As Integer
            Get
                SyncLock sync
                    Return Math.Max(0, CInt(Math.Floor(total - clock.Elapsed.TotalSeconds)))
                End SyncLock
            End Get
        End Property

        Public ReadOnly Property Hours As Integer
            Get
                Return TotalSeconds \ 3600
            End Get
        End Property

        Public ReadOnly Property Minutes As Integer
            Get
                Return (TotalSeconds \ 60) Mod 60
            End Get
        End Property

        Public ReadOnly Property Seconds As Integer
            Get
                Return TotalSeconds Mod 60
            End Get
        End Property

        Private Sub go()
            If disposed Then Return
            running = True
            ticker.Change(100, 100)
        End Sub

        ' One beat at a time: a beat whose handlers are still busy makes the next ones skip.
        ' The state lock is never held while an event is raised, so the UI thread can always
        ' pause, reset or dispose.
        Private Sub beat(ByVal state As Object)
            If Not Monitor.TryEnter(gate) Then Return
            Try
                Dim done As Boolean
                SyncLock sync
                    If Not running Then Return
                    done = clock.Elapsed.TotalSeconds >= total
                    If done Then
                        running = False
                        clock.Stop()
                        ticker.Change(Timeout.Infinite, Timeout.Infinite)
                    End If
                End SyncLock
                If done Then
                    RaiseEvent TimesOut(Me, EventArgs.Empty)
                Else
                    RaiseEvent Tick(Me, EventArgs.Empty)
                End If
            Finally
                Monitor.Exit(gate)
            End Try
        End Sub

    End Class

End Namespace
