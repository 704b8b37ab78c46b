''' <summary>
''' Stand-in for the DM system controller, the device on the other end of the serial port stand-in.
''' It answers the tool's parameter frames (steps 2 and 7) and flash frames (step 5) from what it is
''' sent and what it holds. When the environment setting DMSTUB_STATE names a file, the device
''' starts from the memory in it and saves its memory there whenever the port closes: the 131072
''' flash bytes, then model, serial, hardware version, firmware version and revision, and the two
''' &amp;H06 bytes.
''' </summary>
Public Class DMSystem

    ''' <summary>
    ''' A frame the device sends, after working for Delay ms.
    ''' </summary>
    Public Structure Reply
        Public Delay As Integer
        Public Data() As Byte
    End Structure

    ''' <summary>
    ''' The device attached to the port that DMSTUB_PORT names.
    ''' </summary>
    Public Shared Device As New DMSystem(Environment.GetEnvironmentVariable("DMSTUB_STATE"))

    Public ReadOnly Flash(BLOCK_MAX * 256 - 1) As Byte
    ''' <summary>
    ''' Parameter memory by command: &amp;H01 model (8 bytes), &amp;H02 serial (6), &amp;H04
    ''' hardware version and 0, &amp;H05 firmware version (major * 10 + middle) and revision,
    ''' &amp;H06 two bytes.
    ''' </summary>
    Public ReadOnly Parameters As New Dictionary(Of Byte, Byte()) From {
        {1, Text.Encoding.ASCII.GetBytes("DMA-1511")}, {2, Text.Encoding.ASCII.GetBytes("12345 ")},
        {4, New Byte() {1, 0}}, {5, New Byte() {12, 3}}, {6, New Byte() {0, 0}}}
    Public AdminPassword As String = "99999999"
    ''' <summary>
    ''' The next frame carrying this command arrives with its check spoiled, as by line noise; -1
    ''' for none. Only a test sets it.
    ''' </summary>
    Public NoisyCommand As Integer = -1
    ''' <summary>
    ''' While set, the flash refuses programming with RES_ERR_Protect. Only a test sets it.
    ''' </summary>
    Public WriteProtected As Boolean

    Private ReadOnly mstrStateFile As String
    Private ReadOnly mbytInput As New List(Of Byte)
    Private mblnConnected As Boolean
    Private mblnAdmin As Boolean
    Private mintFlashBaudRate As Integer
    Private mbytPending As Byte
    Private mintAddress As Integer
    Private mintEndAddress As Integer

    Public Sub New(Optional ByVal stateFile As String = Nothing)
        mstrStateFile = stateFile
        EraseFlash()
        If stateFile <> "" AndAlso IO.File.Exists(stateFile) Then
            Dim bytState = IO.File.ReadAllBytes(stateFile)
            Array.Copy(bytState, Flash, Flash.Length)
            Parameters(1) = bytState.Skip(Flash.Length).Take(8).ToArray()
            Parameters(2) = bytState.Skip(Flash.Length + 8).Take(6).ToArray()
            Parameters(4) = New Byte() {bytState(Flash.Length + 14), 0}
            Parameters(5) = bytState.Skip(Flash.Length + 15).Take(2).ToArray()
            Parameters(6) = bytState.Skip(Flash.Length + 17).Take(2).ToArray()
        End If
    End Sub

    ''' <summary>
    ''' The tool opened the port: the device starts again, listening at 9600 baud in flash mode.
    ''' </summary>
    Public Sub SwitchOn()
        SyncLock Me
            mbytInput.Clear()
            mblnConnected = False
            mblnAdmin = False
            mintFlashBaudRate = 9600
            mbytPending = 0
        End SyncLock
    End Sub

    ''' <summary>
    ''' The tool closed the port: the memory goes to the state file, if there is one.
    ''' </summary>
    Public Sub SwitchOff()
        If mstrStateFile <> "" Then
            SyncLock Me
                IO.File.WriteAllBytes(mstrStateFile, Flash.Concat(Parameters(1)).Concat(Parameters(2)).
                                      Concat({Parameters(4)(0)}).Concat(Parameters(5)).Concat(Parameters(6)).ToArray())
            End SyncLock
        End If
    End Sub

    ''' <summary>
    ''' Takes bytes sent at baudRate and returns the frames the device answers, in order. Flash
    ''' frames sent at another rate than the device listens at arrive garbled and are lost.
    ''' </summary>
    Public Function Receive(ByVal data() As Byte, ByVal baudRate As Integer) As List(Of Reply)
        Dim replies As New List(Of Reply)
        SyncLock Me
            If data(0) <> &HFF AndAlso baudRate <> mintFlashBaudRate Then
                Return replies
            End If
            mbytInput.AddRange(data)
            Do
                ' Single 0 bytes before a frame are the tool's sync bytes.
                Do While mbytInput.Count > 0 AndAlso mbytInput(0) = 0
                    mbytInput.RemoveAt(0)
                Loop
                If mbytInput.Count < 2 Then
                    Exit Do
                End If
                Dim intLength As Integer
                Select Case mbytInput(0)
                    Case &HFF
                        If mbytInput.Count < 9 Then
                            Exit Do
                        End If
                        intLength = mbytInput(8) + 10
                    Case SOH
                        intLength = mbytInput(1) + 4
                    Case STX
                        intLength = If(mbytInput(1) = 0, 256, mbytInput(1)) + 4
                    Case Else
                        mbytInput.RemoveAt(0)
                        Continue Do
                End Select
                If mbytInput.Count < intLength Then
                    Exit Do
                End If
                Dim bytFrame = mbytInput.GetRange(0, intLength).ToArray()
                mbytInput.RemoveRange(0, intLength)
                If bytFrame(0) = &HFF Then
                    ParameterFrame(bytFrame, replies)
                Else
                    FlashFrame(bytFrame, replies)
                End If
            Loop
        End SyncLock
        Return replies
    End Function

    Private Sub EraseFlash()
        For i = 0 To Flash.Length - 1
            Flash(i) = &HFF
        Next
    End Sub

    ''' <summary>
    ''' The check byte of a parameter frame: the XOR of byte 5 up to the one before the last.
    ''' </summary>
    Private Shared Function ParameterCheck(ByVal frame() As Byte) As Byte
        Dim bytCheck As Byte = 0
        For i = 5 To frame.Length - 2
            bytCheck = bytCheck Xor frame(i)
        Next
        Return bytCheck
    End Function

    Private Function Spoiled(ByVal command As Byte) As Boolean
        If command = NoisyCommand Then
            NoisyCommand = -1
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Bytes 0 to 4 &amp;HFF, 5 the command, 6 0, 7 1 for write, 8 the payload length, the payload,
    ''' then the XOR of bytes 5 to 8 + length. A frame whose check fails gets no answer.
    ''' </summary>
    Private Sub ParameterFrame(ByVal frame() As Byte, ByVal replies As List(Of Reply))
        If ParameterCheck(frame) <> frame(frame.Length - 1) OrElse Spoiled(frame(5)) Then
            Return
        End If

        Dim bytCommand = frame(5)
        Dim bytPayload = frame.Skip(9).Take(frame(8)).ToArray()
        Dim bytAnswer() As Byte = {}
        Dim blnAccepted = True
        If bytCommand = &H7F Then
            Select Case bytPayload(0)
                Case 0, 1
                    mblnConnected = bytPayload(0) = 1
                    mblnAdmin = False
                Case 2
                    mblnConnected = True
                    mblnAdmin = Text.Encoding.ASCII.GetString(bytPayload, 1, bytPayload.Length - 1) = AdminPassword
                Case Else
                    blnAccepted = False
            End Select
            bytAnswer = {If(mblnAdmin, 2, If(mblnConnected, 1, 0))}
        ElseIf Not mblnConnected Then
            blnAccepted = False
        ElseIf bytCommand = &H7C Then
            blnAccepted = mblnAdmin
            If mblnAdmin Then
                Parameters(1) = Text.Encoding.ASCII.GetBytes(Space(8))
                Parameters(2) = Text.Encoding.ASCII.GetBytes(Space(6))
                Parameters(4) = New Byte() {0, 0}
                ' The device restarts after answering, so the connection is gone.
                mblnConnected = False
                mblnAdmin = False
            End If
        ElseIf Not Parameters.ContainsKey(bytCommand) Then
            blnAccepted = False
        ElseIf frame(7) = 0 Then
            bytAnswer = Parameters(bytCommand)
        ElseIf mblnAdmin Then
            Parameters(bytCommand) = bytPayload
        Else
            blnAccepted = False
        End If
        If Not blnAccepted Then
            bytAnswer = {}
        End If

        Dim bytReply = New Byte() {&HFF, &HFF, &HFF, &HFF, &HFF, bytCommand, If(blnAccepted, 0, 1), frame(7), bytAnswer.Length}.
            Concat(bytAnswer).Concat(New Byte() {0}).ToArray()
        bytReply(bytReply.Length - 1) = ParameterCheck(bytReply)
        replies.Add(New Reply With {.Delay = 2, .Data = bytReply})
    End Sub

    ''' <summary>
    ''' Command frame: SOH, length n, the command and its n - 1 data bytes, checksum, ETX. Data
    ''' frame: STX, length (0 means 256), the data, checksum, ETB or ETX.
    ''' </summary>
    Private Sub FlashFrame(ByVal frame() As Byte, ByVal replies As List(Of Reply))
        Dim intSum = 0
        For i = 1 To frame.Length - 2
            intSum += frame(i)
        Next
        If intSum Mod 256 <> 0 OrElse (frame(0) = SOH AndAlso Spoiled(frame(2))) Then
            replies.Add(Status(1, RES_ERR_CheckSum))
        ElseIf frame(0) = SOH Then
            CommandFrame(frame, replies)
        ElseIf mbytPending = COM_Programming Or mbytPending = COM_Verify Then
            Dim bytSecond = RES_ACK
            Dim intCount = Math.Min(frame.Length - 4, mintEndAddress - mintAddress + 1)
            For i = 0 To intCount - 1
                Dim bytData = frame(2 + i)
                If mbytPending = COM_Verify Then
                    If Flash(mintAddress + i) <> bytData Then bytSecond = RES_ERR_Verify
                ElseIf (Flash(mintAddress + i) And bytData) <> bytData Then
                    ' Programming only clears bits.
                    bytSecond = RES_ERR_Write
                Else
                    Flash(mintAddress + i) = bytData
                End If
            Next
            mintAddress += intCount
            Dim blnLast = mintAddress > mintEndAddress
            If blnLast And frame(frame.Length - 1) = ETB Then
                bytSecond = RES_ERR_Parameter
            End If
            replies.Add(Status(1, RES_ACK, bytSecond))
            If blnLast And mbytPending = COM_Programming And bytSecond = RES_ACK Then
                replies.Add(Status(200, RES_ACK))
            End If
            If blnLast Or frame(frame.Length - 1) = ETX Then
                mbytPending = 0
            End If
        ElseIf mbytPending = COM_SecuritySet Then
            mbytPending = 0
            replies.Add(Status(5, RES_ACK))
            replies.Add(Status(200, RES_ACK))
        Else
            replies.Add(Status(1, RES_ERR_Parameter))
        End If
    End Sub

    Private Sub CommandFrame(ByVal frame() As Byte, ByVal replies As List(Of Reply))
        Select Case frame(2)
            Case COM_Reset, COM_OscillatingFrequencySet
                replies.Add(Status(5, RES_ACK))
            Case COM_BaudRateSet
                Dim intRates() = {9600, 19200, 31250, 38400, 76800, 153600}
                If frame(3) >= BAUD_9600 And frame(3) <= BAUD_153600 Then
                    replies.Add(Status(5, RES_ACK))
                    mintFlashBaudRate = intRates(frame(3) - BAUD_9600)
                Else
                    replies.Add(Status(5, RES_ERR_Parameter))
                End If
            Case COM_ChipErase
                EraseFlash()
                replies.Add(Status(500, RES_ACK))
            Case COM_Programming, COM_Verify
                If frame(2) = COM_Programming AndAlso WriteProtected Then
                    replies.Add(Status(5, RES_ERR_Protect))
                Else
                    mbytPending = frame(2)
                    mintAddress = frame(3) * &H10000 + frame(4) * &H100 + frame(5)
                    mintEndAddress = frame(6) * &H10000 + frame(7) * &H100 + frame(8)
                    replies.Add(Status(5, RES_ACK))
                End If
            Case COM_SecuritySet
                mbytPending = frame(2)
                replies.Add(Status(5, RES_ACK))
            Case Else
                replies.Add(Status(5, RES_ERR_Parameter))
        End Select
    End Sub

    ''' <summary>
    ''' STX, the number of statuses, the statuses, a checksum that makes the sum from the length on
    ''' a multiple of 256, ETX.
    ''' </summary>
    Private Shared Function Status(ByVal delay As Integer, ByVal ParamArray statuses() As Integer) As Reply
        Dim intSum = statuses.Length + statuses.Sum()
        Return New Reply With {.Delay = delay, .Data = New Byte() {STX, statuses.Length}.Concat(statuses.Select(Function(value) CByte(value))).
            Concat(New Byte() {(256 - intSum Mod 256) Mod 256, ETX}).ToArray()}
    End Function

End Class
