''' <summary>
''' Stand-in for the framework's System.IO.Ports.SerialPort, compiled into the program away from
''' Windows in its place: Mono's own does not implement ReceivedBytesThreshold and never raises
''' DataReceived, PinChanged or ErrorReceived. It holds only the members frmMain uses. The one port
''' that opens is the one the DM system stand-in is attached to, named by the environment setting
''' DMSTUB_PORT (COM1 when unset); every other name fails to open, as an absent port does.
''' </summary>
Namespace Global.System.IO.Ports

    Public Class SerialPort
        Inherits ComponentModel.Component

        Private mblnOpen As Boolean
        Private mbytReceived As New Collections.Generic.List(Of Byte)

        Public Event DataReceived As SerialDataReceivedEventHandler
        Public Event PinChanged As SerialPinChangedEventHandler
        Public Event ErrorReceived As SerialErrorReceivedEventHandler

        Public Sub New(ByVal container As ComponentModel.IContainer)
            container.Add(Me)
        End Sub

        Public Property PortName As String = "COM1"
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
            mblnOpen = True
        End Sub

        Public Sub Close()
            mblnOpen = False
            DiscardInBuffer()
        End Sub

        Public Sub Write(ByVal buffer() As Byte, ByVal offset As Integer, ByVal count As Integer)
            If Not mblnOpen Then
                Throw New InvalidOperationException("The port is closed.")
            End If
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
