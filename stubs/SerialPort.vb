''' <summary>
''' Stand-in for the framework's System.IO.Ports.SerialPort, compiled into the program away from
''' Windows in its place: Mono's own does not implement ReceivedBytesThreshold and never raises
''' DataReceived, PinChanged or ErrorReceived. It holds only the members frmMain uses. The one port
''' that opens is the one the DM system stand-in is attached to, named by the environment setting
''' DMSTUB_PORT (COM1 when unset); every other name fails to open, as an absent port does. What is
''' written goes to that device (DM_FW_UP.DMSystem), and each of its answers arrives after its time
''' on the wire, 11 bits a byte at BaudRate, and the device's own working time: one worker thread
''' a port delivers them in order and raises DataReceived once ReceivedBytesThreshold bytes are in.
''' </summary>
Namespace Global.System.IO.Ports

    Public Class SerialPort
        Inherits ComponentModel.Component

        Private mblnOpen As Boolean
        Private mstrPortName As String = "COM1"
        Private ReadOnly mbytReceived As New Collections.Generic.List(Of Byte)
        ''' <summary>
        ''' Answers on their way, each with the time it is in.
        ''' </summary>
        Private ReadOnly mqueReplies As New Collections.Generic.Queue(Of Collections.Generic.KeyValuePair(Of Date, Byte()))

        Public Event DataReceived As SerialDataReceivedEventHandler
        Public Event PinChanged As SerialPinChangedEventHandler
        Public Event ErrorReceived As SerialErrorReceivedEventHandler

        Public Sub New(ByVal container As ComponentModel.IContainer)
            container.Add(Me)
            Call New Threading.Thread(AddressOf Deliver) With {.IsBackground = True}.Start()
        End Sub

        ''' <summary>
        ''' Like the framework's, refuses Nothing.
        ''' </summary>
        Public Property PortName As String
            Get
                Return mstrPortName
            End Get
            Set(ByVal value As String)
                If value Is Nothing Then
                    Throw New ArgumentNullException("PortName")
                End If
                mstrPortName = value
            End Set
        End Property

        Public Property BaudRate As Integer = 9600
        Public Property Parity As Parity = Parity.None
        Public Property DataBits As Integer = 8
        Public Property StopBits As StopBits = StopBits.One
        Public Property ReceivedBytesThreshold As Integer = 1
        Public Property DtrEnable As Boolean
        Public Property RtsEnable As Boolean

        Public ReadOnly Property IsOpen As Boolean
            Get
                Return mblnOpen
            End Get
        End Property

        ''' <summary>
        ''' The device is ready whenever the port is open.
        ''' </summary>
        Public ReadOnly Property CtsHolding As Boolean
            Get
                Return mblnOpen
            End Get
        End Property

        Public ReadOnly Property DsrHolding As Boolean
            Get
                Return False
            End Get
        End Property

        Public ReadOnly Property BytesToRead As Integer
            Get
                SyncLock mbytReceived
                    Return mbytReceived.Count
                End SyncLock
            End Get
        End Property

        Public Sub Open()
            If mblnOpen Then
                Throw New InvalidOperationException("The port '" & PortName & "' is already open.")
            End If
            If PortName <> If(Environment.GetEnvironmentVariable("DMSTUB_PORT"), "COM1") Then
                Throw New IOException("The port '" & PortName & "' does not exist.")
            End If
            Global.DM_FW_UP.DMSystem.Device.SwitchOn()
            mblnOpen = True
        End Sub

        ''' <summary>
        ''' Drops the answers still on their way and what was received.
        ''' </summary>
        Public Sub Close()
            SyncLock mqueReplies
                mblnOpen = False
                mqueReplies.Clear()
            End SyncLock
            DiscardInBuffer()
            Global.DM_FW_UP.DMSystem.Device.SwitchOff()
        End Sub

        Public Sub Write(ByVal buffer() As Byte, ByVal offset As Integer, ByVal count As Integer)
            If Not mblnOpen Then
                Throw New InvalidOperationException("The port is closed.")
            End If
            Dim bytSent(count - 1) As Byte
            Array.Copy(buffer, offset, bytSent, 0, count)
            Dim datIn = Date.UtcNow.AddMilliseconds(WireTime(count))
            SyncLock mqueReplies
                For Each reply In Global.DM_FW_UP.DMSystem.Device.Receive(bytSent, BaudRate)
                    datIn = datIn.AddMilliseconds(reply.Delay + WireTime(reply.Data.Length))
                    mqueReplies.Enqueue(New Collections.Generic.KeyValuePair(Of Date, Byte())(datIn, reply.Data))
                Next
                Threading.Monitor.Pulse(mqueReplies)
            End SyncLock
        End Sub

        Private Function WireTime(ByVal count As Integer) As Double
            Return count * 11 * 1000.0 / BaudRate
        End Function

        ''' <summary>
        ''' The worker: waits for each answer's time, puts it in the receive buffer and raises
        ''' DataReceived when the threshold is reached.
        ''' </summary>
        Private Sub Deliver()
            Dim bytData() As Byte
            Do
                SyncLock mqueReplies
                    Do While mqueReplies.Count = 0 OrElse mqueReplies.Peek().Key > Date.UtcNow
                        Threading.Monitor.Wait(mqueReplies, If(mqueReplies.Count = 0, Threading.Timeout.Infinite,
                                                               CInt(Math.Max(1, (mqueReplies.Peek().Key - Date.UtcNow).TotalMilliseconds))))
                    Loop
                    bytData = mqueReplies.Dequeue().Value
                    SyncLock mbytReceived
                        mbytReceived.AddRange(bytData)
                    End SyncLock
                End SyncLock
                If BytesToRead >= ReceivedBytesThreshold Then
                    RaiseEvent DataReceived(Me, Nothing)
                End If
            Loop
        End Sub

        ''' <summary>
        ''' Takes up to count bytes of those received.
        ''' </summary>
        Public Function Read(ByVal buffer() As Byte, ByVal offset As Integer, ByVal count As Integer) As Integer
            SyncLock mbytReceived
                count = Math.Min(count, mbytReceived.Count)
                mbytReceived.CopyTo(0, buffer, offset, count)
                mbytReceived.RemoveRange(0, count)
            End SyncLock
            Return count
        End Function

        Public Sub DiscardInBuffer()
            SyncLock mbytReceived
                mbytReceived.Clear()
            End SyncLock
        End Sub

    End Class

End Namespace
