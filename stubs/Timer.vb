''' <summary>
''' Stand-in for the framework's System.Windows.Forms.Timer, compiled into the program away from
''' Windows in its place: Mono's own cannot be stopped from another thread (its message loop walks
''' the list of timers while the other thread takes the timer off it, and fails), and frmMain stops
''' tmrComm from the serial port's DataReceived thread in step 5. As on Windows, Tick is raised on the
''' thread that made the timer, from its message loop, every Interval ms while Enabled, and Enabled
''' may be set from any thread. Only the members frmMain uses.
''' </summary>
Namespace Global.System.Windows.Forms

    Public Class Timer
        Inherits Global.System.ComponentModel.Component

        Private ReadOnly mobjOwner As New WindowsFormsSynchronizationContext
        Private ReadOnly mtmrClock As New Threading.Timer(AddressOf Elapsed)
        Private mintInterval As Integer = 100
        Private mblnEnabled As Boolean
        ''' <summary>
        ''' Counts the starts, so that a tick of an earlier start is dropped.
        ''' </summary>
        Private mintRound As Integer

        Public Event Tick As EventHandler

        Public Sub New(ByVal container As Global.System.ComponentModel.IContainer)
            container.Add(Me)
        End Sub

        ''' <summary>
        ''' Setting it starts the count again.
        ''' </summary>
        Public Property Interval As Integer
            Get
                Return mintInterval
            End Get
            Set(ByVal value As Integer)
                SyncLock mtmrClock
                    mintInterval = value
                    If mblnEnabled Then
                        Start()
                    End If
                End SyncLock
            End Set
        End Property

        Public Property Enabled As Boolean
            Get
                Return mblnEnabled
            End Get
            Set(ByVal value As Boolean)
                SyncLock mtmrClock
                    If value <> mblnEnabled Then
                        mblnEnabled = value
                        Start()
                    End If
                End SyncLock
            End Set
        End Property

        Private Sub Start()
            mintRound += 1
            mtmrClock.Change(If(mblnEnabled, mintInterval, Threading.Timeout.Infinite), Threading.Timeout.Infinite)
        End Sub

        Private Sub Elapsed(ByVal state As Object)
            SyncLock mtmrClock
                If mblnEnabled Then
                    mobjOwner.Post(AddressOf Fire, mintRound)
                End If
            End SyncLock
        End Sub

        Private Sub Fire(ByVal round As Object)
            SyncLock mtmrClock
                If Not mblnEnabled OrElse CInt(round) <> mintRound Then
                    Return
                End If
                mtmrClock.Change(mintInterval, Threading.Timeout.Infinite)
            End SyncLock
            RaiseEvent Tick(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                SyncLock mtmrClock
                    Enabled = False
                    mtmrClock.Dispose()
                    mobjOwner.Dispose()
                End SyncLock
            End If
            MyBase.Dispose(disposing)
        End Sub

    End Class

End Namespace
