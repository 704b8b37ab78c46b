' Runs an eight-step wizard that reads settings from a device over a serial port, writes a
' firmware image from a .bin file through a block-by-block loader protocol, and then writes the
' settings back. gbytProcessCnt (0 to 7) is the current step: btnNext_Click raises it,
' subProcessSelect runs the matching subProcess routine and shows any gbytProcessErr through
' subProcessError, and a failure steps back to the previous step. Steps 2 and 7 queue parameter
' frames with subSendProc and drive them through the gbytCommCode states in subCommProc, while
' step 5 chains the loader stages, each polling gbytCommStatus in a DoEvents loop. spComm and
' tmrComm serve both protocols, and their DataReceived and Tick handlers pick a protocol by
' gbytProcessCnt, so the counter must name the running step whenever the port is open. Exchange
' state lives in module-level globals such as gsdSend, gbytRecvData and gbytBinData rather than in
' the form.
Imports System.Threading

Public Class frmMain

    ''' <summary>
    ''' Helper instance used for the parameter checksum (funSumCheck), the loader checksums
    ''' (funUpSumCheck, funUpSumCheckD) and the hex text of the debug log. GetSystemDefaultLangID is
    ''' called on the class itself, not through this instance.
    ''' </summary>
    Public cFunc As New clsFunc
    ''' <summary>
    ''' Frame builders: subSendProc calls the cSend routine that matches the command byte after it
    ''' has written the common header bytes and before it computes the checksum, so anything a
    ''' routine adds is covered by the checksum.
    ''' </summary>
    Public cSend As New clsCommSend
    ''' <summary>
    ''' Reply handlers: subCommRecv calls the cRecv routine that matches the command byte of a
    ''' reply, and only after the reply has passed both the checksum test and the status test.
    ''' </summary>
    Public cRecv As New clsCommRecv

    '*********************************************************************************************************************************************************************************
    '*   フォームロード
    '*      In:なし
    '*      Out：なし
    '*      Cmp：なし
    '*********************************************************************************************************************************************************************************
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim i As Control

        ' The title gets the assembly's product version, so the running build can be seen in the
        ' window caption.
        Me.Text = Me.Text & " (Ver" & Application.ProductVersion & ")"

        ' The system default language decides every text and font choice in the form. Its low 16
        ' bits are compared with &H411, the Windows language ID for Japanese, here and in every
        ' message routine; any other ID gets English.
        gintLanguage = clsFunc.GetSystemDefaultLangID
        ' The mask keeps only the low 16 bits, so bits above them in the returned value cannot
        ' prevent the &H411 match.
        gintLanguage = gintLanguage And &HFFFF

        If gintLanguage = &H411S Then
            ' Me.Controls holds only the form's direct children. Controls placed inside a GroupBox
            ' are not visited here and, unless they set a font of their own, show the group box's
            ' font through WinForms font inheritance.
            For Each i In Me.Controls
                If TypeOf i Is Label Then
                    i.Font = New Font("ＭＳ ゴシック", 9)
                End If
                If TypeOf i Is TextBox Then
                    i.Font = New Font("ＭＳ ゴシック", 9)
                End If
                If TypeOf i Is Button Then
                    i.Font = New Font("ＭＳ ゴシック", 9)
                End If
                If TypeOf i Is GroupBox Then
                    i.Font = New Font("ＭＳ ゴシック", 9)
                End If
                If TypeOf i Is StatusBar Then
                    i.Font = New Font("ＭＳ ゴシック", 9)
                End If
            Next
            ' The eight captions name the screens that subProcess01 to subProcess08 show, in the
            ' order gbytProcessCnt 0 to 7 runs them. Both language branches set the same controls,
            ' so a caption that is added in one branch must also be added in the other.
            gbProcess.Text = "処理状況"
            lblProcess01.Text = "１．開始"
            lblProcess02.Text = "２．更新前パラメーター取得"
            lblProcess03.Text = "３．バージョン確認"
            lblProcess04.Text = "４．ファームウェア更新準備"
            lblProcess05.Text = "５．ファームウェア更新"
            lblProcess06.Text = "６．パラメーター更新準備"
            lblProcess07.Text = "７．パラメーター更新"
            lblProcess08.Text = "８．終了"
            lblCommPortTitle.Text = "ポート番号："
            lblCommBaudRateTitle.Text = "通信用ボーレート："
            lblUpBaudRateTitle.Text = "更新用ボーレート："
            gbFWInfo.Text = "ファームウェア情報"
            lblFWFileTitle.Text = "更新用ファイル："
            lblFWOldTitle.Text = "更新前"
            lblFWNewTitle.Text = "更新後"
            btnForceUpdate.Text = "強制更新"
            btnCancel.Text = "中止"
            btnNext.Text = "次へ ＞"
        Else
            ' For any language ID other than &H411, the form uses Courier New and the English
            ' captions.
            For Each i In Me.Controls
                If TypeOf i Is Label Then
                    i.Font = New Font("Courier New", 9)
                End If
                If TypeOf i Is TextBox Then
                    i.Font = New Font("Courier New", 9)
                End If
                If TypeOf i Is Button Then
                    i.Font = New Font("Courier New", 9)
                End If
                If TypeOf i Is GroupBox Then
                    i.Font = New Font("Courier New", 9)
                End If
                If TypeOf i Is StatusBar Then
                    i.Font = New Font("Courier New", 9)
                End If
            Next
            gbProcess.Text = "Processing status"
            lblProcess01.Text = "1. Start"
            lblProcess02.Text = "2. Getting parameters"
            lblProcess03.Text = "3. Checking the version"
            lblProcess04.Text = "4. Preparing firmware update"
            lblProcess05.Text = "5. Firmware update"
            lblProcess06.Text = "6. Preparing parameter update"
            lblProcess07.Text = "7. Parameter update"
            lblProcess08.Text = "8. Quit"
            gbFWInfo.Text = "Firmware information"
            lblFWFileTitle.Text = "Updating file :"
            lblFWOldTitle.Text = "Before update"
            lblFWNewTitle.Text = "After update"
            lblCommPortTitle.Text = "Comm port :"
            lblCommBaudRateTitle.Text = "Comm baud rate :"
            lblUpBaudRateTitle.Text = "Update baud rate :"
            btnForceUpdate.Text = "Forced  update"
            btnCancel.Text = "Cancel"
            btnNext.Text = "Next ->"
        End If

        ' Setting both limits to the current size makes the window fixed in size.
        MaximumSize = Size
        MinimumSize = Size

        ' Starting texts: no file has been chosen yet, and the old version stays unknown until
        ' step 3 copies it from the parameter read.
        lblFWFile.Text = ""
        lblFWOld.Text = "Unkonwn"
        lblFWNew.Text = "No select"
        txtProcess.Text = ""
        ' With a range of 0 to 1 the bar stays empty until a step sets its own Maximum from a
        ' frame count or block count.
        prgProcess.Maximum = 1
        prgProcess.Minimum = 0
        prgProcess.Value = &H0S

        ' COM1 is set before the search, and subCommPortSearch restores this name afterwards, so
        ' COM1 is preselected when that port exists.
        spComm.PortName = "COM1"
        Call subCommPortSearch()
        ' Rates for the parameter exchange. Index 10 is 307200, the same rate spComm gets below.
        ' Steps 2 and 7 assign the selected item to BaudRate, so every entry must be a plain
        ' integer.
        With cmbCommBaudRate
            .BeginUpdate()
            .Items.Add("110")
            .Items.Add("300")
            .Items.Add("1200")
            .Items.Add("2400")
            .Items.Add("4800")
            .Items.Add("9600")
            .Items.Add("19200")
            .Items.Add("38400")
            .Items.Add("56000")
            .Items.Add("115200")
            .Items.Add("307200")
            .EndUpdate()
            .SelectedIndex = 10
        End With

        ' Rates for the loader link of step 5. funBaudrateSet uses both the index of the chosen
        ' item, which it sends to the device, and its text, which becomes the port's rate.
        With cmbUpBaudRate
            .BeginUpdate()
            .Items.Add(BAUD_STR0)
            .Items.Add(BAUD_STR1)
            .Items.Add(BAUD_STR2)
            .Items.Add(BAUD_STR3)
            .Items.Add(BAUD_STR4)
            .Items.Add(BAUD_STR5)
            .EndUpdate()
            ' Index 3 is BAUD_STR3. funBaudrateSet sends SelectedIndex + BAUD_9600 to the device, so
            ' the order of these items matters.
            .SelectedIndex = 3
        End With

        ' Defaults for the parameter link; steps 2 and 7 set the port name and rate again from the
        ' combos before they open the port. With ReceivedBytesThreshold 1, DataReceived fires for
        ' every arriving byte, and subParaCommRecv relies on this to assemble a frame from several
        ' pieces.
        With spComm
            .BaudRate = 307200
            .Parity = IO.Ports.Parity.Odd
            .DataBits = 8
            .StopBits = IO.Ports.StopBits.One
            .ReceivedBytesThreshold = 1
            ' Both handshake lines start low; subCommSend raises RTS only for the length of one
            ' exchange.
            .RtsEnable = False
            .DtrEnable = False
        End With

        ' tmrComm stays off until an exchange waits for a reply. Its Interval is the reply
        ' timeout, and steps 2, 5 and 7 change it for each command.
        With tmrComm
            .Enabled = False
            .Interval = gconCommInt
        End With

        ' Starting wizard state: step 1 (counter 0), no valid firmware file, no forced update and
        ' no debug log.
        gbytProcessCnt = 0
        gblnFWNewChk = False
        gblnForce = False
        gblnDebug = False
        ' Started with /debug, the parameter exchange is logged in frmDebug, shown beside this
        ' window.
        If Environment.GetCommandLineArgs().Contains("/debug") Then
            gblnDebug = True
            frmDebug.Show()
        End If

        ' Step 1 shows the first instructions and enables every control before the form appears.
        Call subProcess01()

        Me.Show()
    End Sub

    ''' <summary>
    ''' Fills cmbCommPort with every port from COM1 to COM16 that can be opened at this moment. It
    ''' then selects the port name spComm had on entry, or the first entry when that name is not in
    ''' the list. A port that another program holds fails to open and is left out.
    ''' </summary>
    Public Sub subCommPortSearch()

        Dim i As Integer
        Dim strPortName As String

        ' On Error Resume Next turns each failed Open into an Err code instead of an exception.
        ' Err is read and cleared for each port, so one failure does not mark the next port as
        ' failed too.
        On Error Resume Next

        strPortName = spComm.PortName
        With cmbCommPort
            .BeginUpdate()
            ' Sixteen names are tried, COM1 to COM16; a port with a higher number never appears in
            ' the list.
            For i = 0 To 15
                spComm.PortName = "COM" & i + 1
                ' Opening is the test. A port that opens is closed again at once, so the search
                ' leaves no port open.
                spComm.Open()
                If Err.Number = 0 Then
                    .Items.Add(spComm.PortName)
                    spComm.Close()
                End If
                Err.Clear()
            Next
            .EndUpdate()
            ' The name from entry is restored before the selection search, so the probing does not
            ' change the port that spComm uses.
            spComm.PortName = strPortName
            .SelectedIndex = 0
            ' The first matching item is selected; with no match, index 0 stays selected.
            For i = 0 To .Items.Count
                If .Items(i) = spComm.PortName Then
                    .SelectedIndex = i
                    Exit For
                End If
            Next
        End With
    End Sub

    '*********************************************************************************************************************************************************************************
    '*   フォーム破棄時
    '*      In:なし
    '*      Out：なし
    '*      Cmp：なし
    '*********************************************************************************************************************************************************************************
    Private Sub frmMain_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed

        ' The port is shut down in the same way as after each exchange: both handshake lines are
        ' lowered before Close.
        If spComm.IsOpen Then
            spComm.RtsEnable = False
            spComm.DtrEnable = False
            spComm.Close()
        End If

        ' The helper references are released together with the form.
        cRecv = Nothing
        cSend = Nothing
        cFunc = Nothing

    End Sub

    '*********************************************************************************************************************************************************************************
    '*   ファイル選択ボタンクリック時
    '*      In:なし
    '*      Out：なし
    '*      Cmp：なし
    '*********************************************************************************************************************************************************************************
    Private Sub btnFWFileSel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFWFileSel.Click

        ' bytData receives the 48-byte header; only indices 0 to 47 are used.
        Dim bytData(48), bytReadData(255) As Byte
        Dim stmBinFile As System.IO.FileStream
        Dim i As Integer
        Dim strTemp As String

        ' The dialog starts on the last chosen file name. gstrBinFileName and gstrBinFileTitle are
        ' set only by ofdOpenFiler_FileOk, so a cancelled dialog keeps the previous choice, and
        ' the code below checks that file again.
        ofdOpenFiler.FileName = gstrBinFileTitle
        ofdOpenFiler.Filter = "Bin code|*.bin"
        ofdOpenFiler.ShowDialog()
        ' Writing the full path back makes the dialog's FileName point at the chosen file even
        ' after a cancel. OpenFile, here and in funHexRead, opens whatever FileName holds.
        ofdOpenFiler.FileName = gstrBinFileName

        ' An empty title means no file has ever been accepted. This is reported only at the
        ' version-check step (counter 2), as error 21, and Next is disabled there because step 4
        ' cannot follow without a file.
        If gstrBinFileTitle = "" Then
            If gbytProcessCnt = 2 Then
                gbytProcessErr = 21
                Call subProcessError()
                ' The code is cleared right after the message, so btnNext_Click cannot later take
                ' it for a failure of the current step.
                gbytProcessErr = 0
                btnNext.Enabled = False
            End If
        Else

            lblFWFile.Text = gstrBinFileTitle

            ' OpenFile opens the dialog's file for reading only.
            stmBinFile = ofdOpenFiler.OpenFile
            ' glngBinSize is the whole file length, header included; funHexRead compares its
            ' running byte count with it.
            glngBinSize = stmBinFile.Length
            ' The first 48 bytes are the header; funHexRead skips the same 48 bytes before it
            ' takes image data.
            stmBinFile.Read(bytData, 0, 48)

            ' Each header byte becomes one character, so that InStr can find the signature
            ' anywhere in the 48 bytes.
            strTemp = ""
            For i = 0 To 47
                strTemp = strTemp & Chr(bytData(i))
            Next i

            ' InStr returns a 1-based position or 0, so the signature counts as found at any
            ' position.
            If InStr(1, strTemp, "DM-SYSTEM FIRMWARE K.VELNEVEX VER") Then

                ' The version bytes are used as raw numbers, not as digit characters. Bytes 1, 2
                ' and 3 at offsets 33, 35 and 37 give gbytFWNewVer 12, gbytFWNewRev 3 and the
                ' label Ver.1.2.3. subProcess04 compares these two values with the old ones.
                gbytFWNewVer = bytData(33) * 10 + bytData(35)
                gbytFWNewRev = bytData(37)
                lblFWNew.Text = "Ver." & bytData(33) & "." & bytData(35) & "." & bytData(37)
                ' gblnFWNewChk enables Next in step 3 and selects the completion text in step 8.
                ' Next is enabled here at once, which matters when the file is picked during step
                ' 3 after Next was disabled there.
                gblnFWNewChk = True
                btnNext.Enabled = True

            Else
                ' A file without the signature is forgotten completely, so the next dialog starts
                ' empty and step 3 keeps Next disabled.
                gstrBinFileName = ""
                gstrBinFileTitle = ""
                lblFWFile.Text = ""
                gbytProcessErr = 22
                Call subProcessError()
                gbytProcessErr = 0
                gblnFWNewChk = False
            End If

            ' The stream is closed on both paths; funHexRead opens the file again later through
            ' the same dialog.
            stmBinFile.Close()

        End If

    End Sub

    '*********************************************************************************************************************************************************************************
    '*   ファイル選択終了時
    '*      In:なし
    '*      Out：なし
    '*      Cmp：なし
    '*********************************************************************************************************************************************************************************
    Private Sub ofdOpenFiler_FileOk(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ofdOpenFiler.FileOk

        ' This runs only when the user confirms a file, before ShowDialog returns, so these
        ' globals change only on a real selection.
        gstrBinFileName = ofdOpenFiler.FileName
        ' Dir with vbNormal returns only the file name without its folder, and that name is what
        ' lblFWFile shows.
        gstrBinFileTitle = Dir(gstrBinFileName, vbNormal)

    End Sub

    '*********************************************************************************************************************************************************************************
    '*   強制更新ボタンクリック時
    '*      In:なし
    '*      Out：なし
    '*      Cmp：なし
    '*********************************************************************************************************************************************************************************
    Private Sub btnForceUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnForceUpdate.Click

        ' The modal dialog decides gblnForce; this routine does not set it.
        frmForceUpdate.ShowDialog()

        ' A forced update jumps straight to the version check (counter 2) and skips the parameter
        ' read of step 2. Later steps test gblnForce: step 3 leaves the old version as it is, and
        ' step 7 does not write back command &H4.
        If gblnForce Then
            ' Step 1's label is made regular here because subProcess03 resets only the labels of
            ' steps 2 and 4.
            lblProcess01.Font = New Font(Me.Font, FontStyle.Regular)
            gbytProcessCnt = 2
            Call subProcessSelect()
        End If

    End Sub

    '*********************************************************************************************************************************************************************************
    '*   キャンセルボタンクリック時
    '*      In:なし
    '*      Out：なし
    '*      Cmp：なし
    '*********************************************************************************************************************************************************************************
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        ' Cancel closes the form from any step where it is enabled; frmMain_Disposed then releases
        ' the port.
        Me.Close()

    End Sub

    '*********************************************************************************************************************************************************************************
    '*   次へボタンクリック時
    '*      In:なし
    '*      Out：なし
    '*      Cmp：なし
    '*********************************************************************************************************************************************************************************
    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click

        ' The counter is raised before the step runs, so subProcessSelect sees the new step.
        ' Reaching 8 means that the End button of step 8 was pressed, and the form closes.
        gbytProcessCnt = gbytProcessCnt + 1
        If gbytProcessCnt <> 8 Then
            Call subProcessSelect()
            ' gbytProcessErr still holds the value set by the failed step, because subProcessError
            ' only displays it. On failure the counter goes back by one and the previous step runs
            ' again, which restores its texts and buttons. For example, a failure in step 5 reruns
            ' step 4, so the user can start again from the preparation screen.
            If gbytProcessErr <> 0 Then
                gbytProcessCnt = gbytProcessCnt - 1
                Call subProcessSelect()
            End If
        Else
            Me.Close()
        End If

    End Sub

    '*********************************************************************************************************************************************************************************
    '*   処理制御
    '*      In:なし
    '*      Out：なし
    '*      Cmp：なし
    '*********************************************************************************************************************************************************************************
    Private Sub subProcessSelect()

        ' The wait cursor covers the whole step, including the blocking serial loops of steps 2, 5
        ' and 7.
        Me.Cursor = Cursors.WaitCursor
        ' The code is cleared before the step, so only errors raised in this run are shown and
        ' seen by btnNext_Click.
        gbytProcessErr = 0
        ' Counter values 0 to 7 run steps 1 to 8; any other value runs no step but still passes
        ' through subProcessError.
        Select Case gbytProcessCnt
            Case 0
                Call subProcess01()
            Case 1
                Call subProcess02()
            Case 2
                Call subProcess03()
            Case 3
                Call subProcess04()
            Case 4
                Call subProcess05()
            Case 5
                Call subProcess06()
            Case 6
                Call subProcess07()
            Case 7
                Call subProcess08()
            Case Else
        End Select
        ' Every error of a step is shown here, once, after the step returns.
        Call subProcessError()
        Me.Cursor = Cursors.Default

    End Sub

    '*********************************************************************************************************************************************************************************
    '*   エラー表示制御
    '*      In:なし
    '*      Out：なし
    '*      Cmp：なし
    '*********************************************************************************************************************************************************************************
    Private Sub subProcessError()

        ' Codes 0 and 1 and codes not listed show nothing. Codes 11 to 13 come from the parameter
        ' exchange, 21 and 22 from the firmware file, 30 to 37 from the loader stages of step 5,
        ' and 99 has a general text. The loader functions set the hex forms &H20 to &H25, which
        ' are 32 to 37 here.
        Select Case gbytProcessErr
            Case 0
            Case 1
            Case 11
                ' Every code has a Japanese text and an English text, chosen by the same language
                ' test as the rest of the form. When one text changes, the other must be changed
                ' with it.
                If gintLanguage = &H411S Then
                    MsgBox("通信が開始できません。" & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                           "　機器間の接続、通信設定を確認してください。" & Chr(13) & Chr(10) & _
                           "　接続や設定が正しいにも関わらず何度もこのエラーが発生する場合は" & Chr(13) & Chr(10) & _
                           "　弊社サポートまでご連絡ください。" _
                           , MsgBoxStyle.OkOnly, "Error")
                Else
                    MsgBox("Unable to initiate the communication." & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                           "  Check the connections of instrument and communication settings." & Chr(13) & Chr(10) & _
                           "  If this error occurs despite of correct settings and connections, " & Chr(13) & Chr(10) & _
                           "  please contact the Ixbetra office." _
                           , MsgBoxStyle.OkOnly, "Error")
                End If
            ' Set by subCommProc after too many sends of one frame, and by step 7 for any exchange
            ' that was given up.
            Case 12
                If gintLanguage = &H411S Then
                    MsgBox("通信で過剰なリトライが発生しました。" & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                           "　機器間の接続、通信設定を確認してください。" & Chr(13) & Chr(10) & _
                           "　接続や設定が正しいにも関わらず何度もこのエラーが発生する場合は" & Chr(13) & Chr(10) & _
                           "　一度USBケーブルを抜いてしばらく待った後に再挿入してください。" & Chr(13) & Chr(10) & _
                           "　改善されない場合は弊社サポートまでご連絡ください。" _
                           , MsgBoxStyle.OkOnly, "Error")
                Else
                    MsgBox("Excessive retries occur when communicating." & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                           "  Check the connections of instrument and communication settings." & Chr(13) & Chr(10) & _
                           "  If this error occurs despite of correct settings and connections, " & Chr(13) & Chr(10) & _
                           "　remove the USB cable and re-connect it after a while. " & Chr(13) & Chr(10) & _
                           "  If the error can not be remedied by any solution, " & Chr(13) & Chr(10) & _
                           "  please contact the Ixbetra office." _
                           , MsgBoxStyle.OkOnly, "Error")
                End If
            ' Set by subCommSend when CTS never rises after RTS has been raised.
            Case 13
                If gintLanguage = &H411S Then
                    MsgBox("通信でタイムアウトが発生しました。" & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                           "　機器間の接続、通信設定を確認してください。" & Chr(13) & Chr(10) & _
                           "　接続や設定が正しいにも関わらず何度もこのエラーが発生する場合は" & Chr(13) & Chr(10) & _
                           "　一度USBケーブルを抜いてしばらく待った後に再挿入してください。" & Chr(13) & Chr(10) & _
                           "　改善されない場合は弊社サポートまでご連絡ください。" _
                           , MsgBoxStyle.OkOnly, "Error")
                Else
                    MsgBox("Time out occurs when communicating." & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                           "  Check the connections of instrument and communication settings." & Chr(13) & Chr(10) & _
                           "  If this error occurs despite of correct settings and connections, " & Chr(13) & Chr(10) & _
                           "　remove the USB cable and re-connect it after a while. " & Chr(13) & Chr(10) & _
                           "  If the error can not be remedied by any solution, " & Chr(13) & Chr(10) & _
                           "  please contact the Ixbetra office." _
                           , MsgBoxStyle.OkOnly, "Error")
                End If
            ' Set by btnFWFileSel_Click when no file has been chosen at the version-check step.
            Case 21
                If gintLanguage = &H411S Then
                    MsgBox("更新用ファイルの名前が正しくありません。" & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                          "　更新用ファイルを選択しなおしてください。" _
                          , MsgBoxStyle.OkOnly, "Error")
                Else
                    MsgBox("The filename of updating file is not correct." & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                          "  Select the updating file again." _
                          , MsgBoxStyle.OkOnly, "Error")
                End If
            ' Set by btnFWFileSel_Click for a missing signature, and by funHexRead for a file with
            ' more data than the image blocks can hold.
            Case 22
                If gintLanguage = &H411S Then
                    MsgBox("更新ファイルが正しくありません。" & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                           "　更新用ファイルを選択しなおしてください。" & Chr(13) & Chr(10) & _
                           "　正しいファイルを選択しているにかかわらずエラーが発生する場合" & Chr(13) & Chr(10) & _
                           "　更新用ファイルが壊れている可能性があります。" & Chr(13) & Chr(10) & _
                           "　その場合は更新用ファイルを入手しなおしてください。" _
                           , MsgBoxStyle.OkOnly, "Error")
                Else
                    MsgBox("The updating file is not correct." & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                           "  Select the updating file again." & Chr(13) & Chr(10) & _
                           "  If an error occurs despite of selecting the correct file, " & Chr(13) & Chr(10) & _
                           "  there is a problem in the updating file possibly." & Chr(13) & Chr(10) & _
                           "　Get the updating file again." _
                           , MsgBoxStyle.OkOnly, "Error")
                End If
            Case 23
                If gintLanguage = &H411S Then
                    MsgBox("更新用ファイルが開けません。" & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                          "　更新用ファイルを選択しなおしてください。" _
                          , MsgBoxStyle.OkOnly, "Error")
                Else
                    MsgBox("The updating file can not be opened." & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                          "  Select the updating file again." _
                          , MsgBoxStyle.OkOnly, "Error")
                End If
            ' Set by the error handler of subProcess05 when a runtime error, such as a port that
            ' fails to open, interrupts the loader stages.
            Case 30
                If gintLanguage = &H411S Then
                    MsgBox("通信が開始できません。" & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                           "　機器間の接続、通信設定を確認してください。" & Chr(13) & Chr(10) & _
                           "　接続や設定が正しいにも関わらず何度もこのエラーが発生する場合は" & Chr(13) & Chr(10) & _
                           "　一度USBケーブルを抜いてしばらく待った後に再挿入してください。" & Chr(13) & Chr(10) & _
                           "　改善されない場合は弊社サポートまでご連絡ください。" _
                           , MsgBoxStyle.OkOnly, "Error")
                Else
                    MsgBox("Unable to initiate the communication." & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                           "  Check the connections of instrument and communication settings." & Chr(13) & Chr(10) & _
                           "  If this error occurs despite of correct settings and connections, " & Chr(13) & Chr(10) & _
                           "  remove the USB cable and re-connect it after a while. " & Chr(13) & Chr(10) & _
                           "　If the error can not be remedied by any solution, " & Chr(13) & Chr(10) & _
                           "  please contact the Ixbetra office." _
                           , MsgBoxStyle.OkOnly, "Error")
                End If
            ' Set by funConnect when DSR never drops.
            Case 31
                If gintLanguage = &H411S Then
                    MsgBox("更新の接続が確立できません。" & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                           "　機器間の接続、通信設定を確認してください。" & Chr(13) & Chr(10) & _
                           "　接続や設定が正しいにも関わらず何度もこのエラーが発生する場合は" & Chr(13) & Chr(10) & _
                           "　一度USBケーブルを抜いてしばらく待った後に再挿入してください。" & Chr(13) & Chr(10) & _
                           "　改善されない場合は弊社サポートまでご連絡ください。" _
                           , MsgBoxStyle.OkOnly, "Error")
                Else
                    MsgBox("The connection for updating can not be established." & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                           "  Check the connections of instrument and communication settings." & Chr(13) & Chr(10) & _
                           "  If this error occurs despite of correct settings and connections, " & Chr(13) & Chr(10) & _
                           "  remove the USB cable and re-connect it after a while. " & Chr(13) & Chr(10) & _
                           "　If the error can not be remedied by any solution, " & Chr(13) & Chr(10) & _
                           "  please contact the Ixbetra office." _
                           , MsgBoxStyle.OkOnly, "Error")
                End If
            ' 32 is &H20. It is set when the Reset command of funConnect or of funBaudrateSet is
            ' still rejected after all retries.
            Case 32
                If gintLanguage = &H411S Then
                    MsgBox("更新処理で過剰なリトライが発生しました。" & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                           "　機器間の接続、通信設定を確認してください。" & Chr(13) & Chr(10) & _
                           "　接続や設定が正しいにも関わらず何度もこのエラーが発生する場合は" & Chr(13) & Chr(10) & _
                           "　一度USBケーブルを抜いてしばらく待った後に再挿入してください。" & Chr(13) & Chr(10) & _
                           "　改善されない場合は弊社サポートまでご連絡ください。" _
                           , MsgBoxStyle.OkOnly, "Error")
                Else
                    MsgBox("Excessive retry occurs when updating process." & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                           "  Check the connections of instrument and communication settings." & Chr(13) & Chr(10) & _
                           "  If this error occurs despite of correct settings and connections, " & Chr(13) & Chr(10) & _
                           "  remove the USB cable and re-connect it after a while. " & Chr(13) & Chr(10) & _
                           "　If the error can not be remedied by any solution, " & Chr(13) & Chr(10) & _
                           "  please contact the Ixbetra office." _
                           , MsgBoxStyle.OkOnly, "Error")
                End If
            ' Set by subFirmUpdateInt when a loader reply does not arrive before tmrComm fires.
            Case 33
                If gintLanguage = &H411S Then
                    MsgBox("更新処理でタイムアウトが発生しました。" & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                           "　機器間の接続、通信設定を確認してください。" & Chr(13) & Chr(10) & _
                           "　接続や設定が正しいにも関わらず何度もこのエラーが発生する場合は" & Chr(13) & Chr(10) & _
                           "　一度USBケーブルを抜いてしばらく待った後に再挿入してください。" & Chr(13) & Chr(10) & _
                           "　改善されない場合は弊社サポートまでご連絡ください。" _
                           , MsgBoxStyle.OkOnly, "Error")
                Else
                    MsgBox("Timeout occurs when updating process." & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                           "  Check the connections of instrument and communication settings." & Chr(13) & Chr(10) & _
                           "  If this error occurs despite of correct settings and connections, " & Chr(13) & Chr(10) & _
                           "  remove the USB cable and re-connect it after a while. " & Chr(13) & Chr(10) & _
                           "　If the error can not be remedied by any solution, " & Chr(13) & Chr(10) & _
                           "  please contact the Ixbetra office." _
                           , MsgBoxStyle.OkOnly, "Error")
                End If
            ' 34 is &H22, set by funFreqSet and by funSecurity.
            Case 34
                If gintLanguage = &H411S Then
                    MsgBox("更新処理の設定で異常が発生しました。" & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                           "　機器間の接続、通信設定を確認してください。" & Chr(13) & Chr(10) & _
                           "　接続や設定が正しいにも関わらず何度もこのエラーが発生する場合は" & Chr(13) & Chr(10) & _
                           "　弊社サポートまでご連絡ください。" _
                           , MsgBoxStyle.OkOnly, "Error")
                Else
                    MsgBox("The failure occurs when setting the updating process. " & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                           "  Check the connections of instrument and communication settings." & Chr(13) & Chr(10) & _
                           "  If this error occurs despite of correct settings and connections, " & Chr(13) & Chr(10) & _
                           "  please contact the Ixbetra office." _
                           , MsgBoxStyle.OkOnly, "Error")
                End If
            ' 35 is &H23, set by funChipErase.
            Case 35
                If gintLanguage = &H411S Then
                    MsgBox("ファームウェアの消去で異常が発生しました。" & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                           "　機器間の接続、通信設定を確認してください。" & Chr(13) & Chr(10) & _
                           "　接続や設定が正しいにも関わらず何度もこのエラーが発生する場合は" & Chr(13) & Chr(10) & _
                           "　弊社サポートまでご連絡ください。" _
                           , MsgBoxStyle.OkOnly, "Error")
                Else
                    MsgBox("The failure occurs when erasing the firmware." & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                           "  Check the connections of instrument and communication settings." & Chr(13) & Chr(10) & _
                           "  If this error occurs despite of correct settings and connections, " & Chr(13) & Chr(10) & _
                           "  please contact the Ixbetra office." _
                           , MsgBoxStyle.OkOnly, "Error")
                End If
            ' 36 is &H24, set by funWrite.
            Case 36
                If gintLanguage = &H411S Then
                    MsgBox("ファームウェアの書き込みで異常が発生しました。" & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                           "　機器間の接続、通信設定を確認してください。" & Chr(13) & Chr(10) & _
                           "　接続や設定が正しいにも関わらず何度もこのエラーが発生する場合は" & Chr(13) & Chr(10) & _
                           "　弊社サポートまでご連絡ください。" _
                           , MsgBoxStyle.OkOnly, "Error")
                Else
                    MsgBox("The failure occurs when writing the firmware." & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                           "  Check the connections of instrument and communication settings." & Chr(13) & Chr(10) & _
                           "  If this error occurs despite of correct settings and connections, " & Chr(13) & Chr(10) & _
                           "  please contact the Ixbetra office." _
                           , MsgBoxStyle.OkOnly, "Error")
                End If
            ' 37 is &H25, set by funVerify.
            Case 37
                If gintLanguage = &H411S Then
                    MsgBox("ファームウェアのベリファイで異常が発生しました。" & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                           "　機器間の接続、通信設定を確認してください。" & Chr(13) & Chr(10) & _
                           "　接続や設定が正しいにも関わらず何度もこのエラーが発生する場合は" & Chr(13) & Chr(10) & _
                           "　弊社サポートまでご連絡ください。" _
                           , MsgBoxStyle.OkOnly, "Error")
                Else
                    MsgBox("The failure occurs when verifying the firmware." & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                           "  Check the connections of instrument and communication settings." & Chr(13) & Chr(10) & _
                           "  If this error occurs despite of correct settings and connections, " & Chr(13) & Chr(10) & _
                           "  please contact the Ixbetra office." _
                           , MsgBoxStyle.OkOnly, "Error")
                End If
            Case 99
                If gintLanguage = &H411S Then
                    MsgBox("原因不明のエラーが発生しました。" & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                           "　このアプリケーションをいったん終了し以下のことを確認してください。" & Chr(13) & Chr(10) & _
                           "　　・パソコンとDMシステムが正しく接続されていますか？" & Chr(13) & Chr(10) & _
                           "　　・DMシステムは通常モードで起動していますか？" & Chr(13) & Chr(10) & _
                           "　　・通信設定は正しく設定されていますか？" & Chr(13) & Chr(10) & _
                           "　確認が済みましたら、再度アプリケーションを起動してください。" _
                           , MsgBoxStyle.OkOnly, "Error")
                Else
                    MsgBox("Unknown error occurs." & Chr(13) & Chr(10) & _
                           "  Quit this application, and confirm the following matters." & Chr(13) & Chr(10) & _
                           "    Is your computer connected with the DM system correctly?" & Chr(13) & Chr(10) & _
                           "    Is your DM system started up in normal mode?" & Chr(13) & Chr(10) & _
                           "    Is your communication setting set correctly?" & Chr(13) & Chr(10) & _
                           "  Re-start the application after checkings." _
                           , MsgBoxStyle.OkOnly, "Error")
                End If
            Case Else
        End Select

    End Sub

    '*********************************************************************************************************************************************************************************
    '*   処理１
    '*      In:なし
    '*      Out：なし
    '*      Cmp：なし
    '*********************************************************************************************************************************************************************************
    Private Sub subProcess01()

        ' Each step makes its own label bold and its neighbours regular, so moving one step
        ' forward or back updates the labels correctly.
        lblProcess01.Font = New Font(Me.Font, FontStyle.Bold)
        lblProcess02.Font = New Font(Me.Font, FontStyle.Regular)

        If gintLanguage = &H411S Then
            txtInfo.Text = "１．開始" & _
                            Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                            "　①DMシステムとパソコンをUSBケーブルで接続してください。" & Chr(13) & Chr(10) & _
                            "　②右上の「...」をクリックして更新用ファームウェアのファイルを選択してください。" & Chr(13) & Chr(10) & _
                            "　③左下の「通信設定」をクリックして通信ポートの設定を行ってください。" & Chr(13) & Chr(10) & _
                            "　④DMシステムの前面パネルにある「FW」スイッチが「-」側にあることを確認してください。" & Chr(13) & Chr(10) & _
                            "　  もし「W」側でしたら「-」側へ動かしてください。" & Chr(13) & Chr(10) & _
                            "　⑤DMシステム主電源を入れてください。" & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                            "　上記の作業が終わりましたら、「次へ」をクリックしてください。"
        Else
            txtInfo.Text = "1. Start" & _
                            Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                            "  a. Connect your computer and DM system with USB cable." & Chr(13) & Chr(10) & _
                            "  b. Click [...] on the upper right, and choose the update file " & Chr(13) & Chr(10) & _
                            "     for firmware." & Chr(13) & Chr(10) & _
                            "  c. Click [Comm Setting] on the lower left, " & Chr(13) & Chr(10) & _
                            "     and set the communication port." & Chr(13) & Chr(10) & _
                            "  d. Start your DM system in normal mode." & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                            "  Once those tasks above finished, click [Next]."
        End If

        ' Every input is enabled so the user can pick the file and the ports before step 2 locks
        ' them.
        btnFWFileSel.Enabled = True
        btnForceUpdate.Enabled = True
        btnCancel.Enabled = True
        btnNext.Enabled = True
        cmbCommPort.Enabled = True
        cmbCommBaudRate.Enabled = True
        cmbUpBaudRate.Enabled = True
        txtProcess.Text = ""
        lblStatus01.Text = "Update start"
        lblStatus02.Text = ""

    End Sub

    '*********************************************************************************************************************************************************************************
    '*   処理２
    '*      In:なし
    '*      Out：なし
    '*      Cmp：なし
    '*********************************************************************************************************************************************************************************
    Private Sub subProcess02()

        lblProcess01.Font = New Font(Me.Font, FontStyle.Regular)
        lblProcess02.Font = New Font(Me.Font, FontStyle.Bold)
        lblProcess03.Font = New Font(Me.Font, FontStyle.Regular)

        If gintLanguage = &H411S Then
            txtInfo.Text = "２．更新前パラメーターの取得" & _
                            Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                            "　DMシステムに記録されているパラメーターを取得しています。" & Chr(13) & Chr(10) & _
                            "　DMシステムの電源を切らないでしばらくお待ちください。"
        Else
            txtInfo.Text = "2. Getting the previous parameters before update" & _
                            Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                            "  Getting parameters stored in the DM system." & Chr(13) & Chr(10) & _
                            "  Do not turn off the power of your DM system." & Chr(13) & Chr(10) & _
                            "  Please wait for a while."
        End If

        ' The inputs are locked because the exchange loop below calls DoEvents, which would
        ' otherwise let clicks on Next or Cancel, or changes to the combos, run in the middle of
        ' the exchange. Focus moves to btnDummy, away from the buttons being disabled.
        btnFWFileSel.Enabled = False
        btnForceUpdate.Enabled = False
        btnCancel.Enabled = False
        btnNext.Enabled = False
        btnDummy.Focus()
        cmbCommPort.Enabled = False
        cmbCommBaudRate.Enabled = False
        cmbUpBaudRate.Enabled = False
        txtProcess.Text = ""
        lblStatus01.Text = "Prameter read"
        lblStatus02.Text = "Ready"

        ' DoEvents repaints the new texts before the blocking exchange starts.
        Application.DoEvents()

        With spComm
            Try
                ' Port name and rate come from the combos. Odd parity, 8 data bits and one stop
                ' bit are the same as the defaults set in frmMain_Load.
                .PortName = cmbCommPort.SelectedItem
                .BaudRate = cmbCommBaudRate.SelectedItem
                .Parity = IO.Ports.Parity.Odd
                .DataBits = 8
                .StopBits = IO.Ports.StopBits.One
                .ReceivedBytesThreshold = 1
                .Open()
                .DtrEnable = False
                .RtsEnable = False
            Catch
                ' A port that cannot be set or opened, such as none found by the search or a
                ' missing or busy one, ends the step with error 11 and leaves the port closed.
                gbytProcessErr = 11
                Exit Sub
            End Try
        End With

        ' With gintSendArray at 0, the next subSendProc cuts gsdSend back to one slot, so this
        ' batch replaces any frames left from an earlier run. The batch is seven frames: &H7F,
        ' then &H1, &H2, &H4, &H5 and &H6 with flag 0, then &H7F again.
        gintSendArray = 0
        tmrComm.Enabled = False
        tmrComm.Interval = gconCommInt
        ' gbytReqCode is 1 while the first six frames are built and 0 while the closing &H7F is
        ' built. subSendProc finishes each frame within the call, so the value that applies to a
        ' frame must be set before that frame's call.
        gbytReqCode = 1
        Call subSendProc(&H7FS, 1)
        Call subSendProc(&H1S, 0)
        Call subSendProc(&H2S, 0)
        Call subSendProc(&H4S, 0)
        Call subSendProc(&H5S, 0)
        Call subSendProc(&H6S, 0)
        gbytReqCode = 0
        Call subSendProc(&H7FS, 1)

        If gintLanguage = &H411S Then
            txtProcess.Text = "パラメーター取得中 ………"
        Else
            txtProcess.Text = "Now getting parameters. . ."
        End If
        ' One progress unit per frame: UBound + 1 is the queue length, which is 7 here.
        prgProcess.Maximum = UBound(gsdSend) + 1
        prgProcess.Minimum = 0
        prgProcess.Value = 0
        gintRetryCnt = 0
        gintSendCnt = 0

        ' The loop runs until every frame has been accepted or subCommProc gives up by setting
        ' gintSendCnt to 1000. DoEvents is needed on every pass because tmrComm is a WinForms
        ' timer: its Tick, the only thing that turns a lost reply into a resend, runs only while
        ' messages are processed.
        Do While gintSendCnt < UBound(gsdSend) + 1
            Call subCommProc()
            ' After the exchange is given up, gintSendCnt is 1000, which is above Maximum, so the
            ' bar is set only while the value is in range.
            If gintSendCnt < prgProcess.Maximum Then
                prgProcess.Value = gintSendCnt
            End If
            Application.DoEvents()
        Loop
        ' The bar is filled to the end even after the exchange is given up, so it does not show
        ' how far the exchange got.
        prgProcess.Value = prgProcess.Maximum

        ' Code 5 means the exchange was given up, and gbytProcessErr already holds 12 or 13 from
        ' subCommProc or subCommSend. The port is closed and the state is set back to 0, so a
        ' later run starts with a send.
        If gbytCommCode = 5 Then
            If spComm.IsOpen Then
                spComm.RtsEnable = False
                spComm.DtrEnable = False
                spComm.Close()
            End If
            gbytCommCode = 0
        End If

        ' On success the inputs are unlocked again, so the user can still change the file or the
        ' ports before moving on.
        If gbytProcessErr = 0 Then
            If gintLanguage = &H411S Then
                txtProcess.Text = "パラメーター取得完了"
            Else
                txtProcess.Text = "Getting parameters completed."
            End If

            If gintLanguage = &H411S Then
                txtInfo.Text = "２．更新前パラメーターの取得" & _
                               Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                               "　DMシステムに記録されているパラメーターを取得しています。" & Chr(13) & Chr(10) & _
                               "　DMシステムの電源を切らないでしばらくお待ちください。" & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                               "　更新前パラメーターの取得が完了しました。" & Chr(13) & Chr(10) & _
                               "　「次へ」をクリックしてください。"
            Else
                txtInfo.Text = "2. Getting the previous parameters before update" & _
                               Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                               "  Getting parameters stored in the DM system." & Chr(13) & Chr(10) & _
                               "  Do not turn off the power of your DM system." & Chr(13) & Chr(10) & _
                               "  Please wait for a while." & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                               "  Getting the parameters before update has been completed." & Chr(13) & Chr(10) & _
                               "  Click [Next]."
            End If

            btnFWFileSel.Enabled = True
            btnForceUpdate.Enabled = True
            btnCancel.Enabled = True
            btnNext.Enabled = True
            cmbCommPort.Enabled = True
            cmbCommBaudRate.Enabled = True
            cmbUpBaudRate.Enabled = True
            Application.DoEvents()

            ' The port is left open at 9600 baud with no parity for the loader link; subProcess05
            ' opens the port with these same settings only if it is closed. DTR and RTS are raised
            ' and lowered once, with DoEvents in between, before the step ends.
            With spComm
                .PortName = cmbCommPort.SelectedItem
                .BaudRate = 9600
                .Parity = IO.Ports.Parity.None
                .DataBits = 8
                .StopBits = IO.Ports.StopBits.One
                .Open()
                .DtrEnable = True
                .RtsEnable = True
                Application.DoEvents()
                .DtrEnable = False
                .RtsEnable = False
                Application.DoEvents()
            End With
        End If

    End Sub

    '*********************************************************************************************************************************************************************************
    '*   処理３
    '*      In:なし
    '*      Out：なし
    '*      Cmp：なし
    '*********************************************************************************************************************************************************************************
    Private Sub subProcess03()

        lblProcess02.Font = New Font(Me.Font, FontStyle.Regular)
        lblProcess03.Font = New Font(Me.Font, FontStyle.Bold)
        lblProcess04.Font = New Font(Me.Font, FontStyle.Regular)
        ' Without a forced update, the old version is taken from gbytFirmVer and gbytFirmRev. The
        ' combined value is split back with \ 10 and Mod 10: gbytFirmVer 12 and gbytFirmRev 5 show
        ' as Ver.1.2.5, the same layout the file header gives.
        If gblnForce = False Then
            gbytFWOldVer = gbytFirmVer
            gbytFWOldRev = gbytFirmRev
            lblFWOld.Text = "Ver." & gbytFWOldVer \ 10 & "." & gbytFWOldVer Mod 10 & "." & gbytFWOldRev
        End If

        If gintLanguage = &H411S Then
            txtInfo.Text = "３．ファームウェアのバージョン確認" & _
                            Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                            "　右上に表示されている更新前、更新後のファームウェアのバージョンを確認してください。" & Chr(13) & Chr(10) & _
                            "　更新用ファームウェアのファイルが未選択の場合は処理を続けることが出来ません。" & Chr(13) & Chr(10) & _
                            "　右上の「...」をクリックしてファイルを選択してください。" & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                            "　確認が終わりましたら「次へ」をクリックしてください。" & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                            "　更新処理を中断する場合は「中止」をクリックしてください。"
        Else
            txtInfo.Text = "3. Checking the version of firmware" & _
                            Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                            "  Check the firmware version before/after update, on the upper right." & Chr(13) & Chr(10) & _
                            "  If the update file for firmware is not selected, " & Chr(13) & Chr(10) & _
                            "  this process cannot proceed." & Chr(13) & Chr(10) & _
                            "  Click [...] on the upper right, and choose the file." & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                            "  Click [Next] after checkings." & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                            "  Click [Stop] if updating work needs to be stopped."
        End If

        txtProcess.Text = ""
        prgProcess.Value = &H0S
        btnForceUpdate.Enabled = True
        btnCancel.Enabled = True
        ' Next is available only after a file with a valid header has been chosen;
        ' btnFWFileSel_Click enables it when such a file is picked later.
        If gblnFWNewChk Then
            btnNext.Enabled = True
        Else
            btnNext.Enabled = False
        End If
        cmbCommPort.Enabled = True
        cmbCommBaudRate.Enabled = True
        cmbUpBaudRate.Enabled = True
        lblStatus01.Text = "Version check"
        lblStatus02.Text = ""

    End Sub

    '*********************************************************************************************************************************************************************************
    '*   処理４
    '*      In:なし
    '*      Out：なし
    '*      Cmp：なし
    '*********************************************************************************************************************************************************************************
    Private Sub subProcess04()

        Dim blnUpdateCheck As Boolean
        Dim intRet As Integer

        lblProcess03.Font = New Font(Me.Font, FontStyle.Regular)
        lblProcess04.Font = New Font(Me.Font, FontStyle.Bold)
        lblProcess05.Font = New Font(Me.Font, FontStyle.Regular)

        ' blnUpdateCheck starts True, so with no file shown the check passes. With a file, the
        ' combined version is compared first and the revision only when the versions are equal.
        ' New 12 rev 3 against old 12 rev 5 is older and asks the user; new 13 rev 0 against old
        ' 12 rev 9 is newer.
        blnUpdateCheck = True
        If lblFWFile.Text <> "" Then
            If gbytFWNewVer < gbytFWOldVer Then
                blnUpdateCheck = False
            ElseIf gbytFWNewVer = gbytFWOldVer Then
                If gbytFWNewRev < gbytFWOldRev Then
                    blnUpdateCheck = False
                End If
            End If
        End If

        If blnUpdateCheck Then

            If gintLanguage = &H411S Then
                txtInfo.Text = "４．ファームウェアの更新準備" & _
                                Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                                "　ファームウェアの更新を行います。" & Chr(13) & Chr(10) & _
                                "　①DMシステムの主電源を切ってください。" & Chr(13) & Chr(10) & _
                                "　②DMシステムの前面パネルにある「FW」スイッチを「W」側へ動かしてください。" & Chr(13) & Chr(10) & _
                                "　③DMシステムの主電源を入れてください。" & Chr(13) & Chr(10) & _
                                "　　システムLEDが「緑⇔赤」と交互に点滅していることを確認してから" & Chr(13) & Chr(10) & _
                                "　　「次へ」をクリックしてください。" & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                                "　注意！：「次へ」をクリックすることでファームウェアの更新が始まります。" & Chr(13) & Chr(10) & _
                                "　　　　　更新が始まると処理を中断することはできません。" & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                                "　更新処理を中断する場合は「中止」をクリックしてください。"
            Else
                txtInfo.Text = "4. Preparation for firmware update" & _
                                Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                                "  Firmware update will be started." & Chr(13) & Chr(10) & _
                                "  a. Turn off the main power of your DM system." & Chr(13) & Chr(10) & _
                                "  b. On the front panel of your DM system, change the FW switch " & Chr(13) & Chr(10) & _
                                "     to the [W] side." & Chr(13) & Chr(10) & _
                                "  c. Turn on the main power of your DM system." & Chr(13) & Chr(10) & _
                                "     Confirm system LED blinking green and red, and click [Next]." & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                                "  CAUTION! : Firmware update will be started by clicking [Next]. " & Chr(13) & Chr(10) & _
                                "             Once the firmware update is started, it can not be " & Chr(13) & Chr(10) & _
                                "             aborted during the process." & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                                "  Click [Stop] if updating work needs to be stopped."
            End If

        Else

            If gintLanguage = &H411S Then
                intRet = MsgBox("更新ファイルが古いバージョンです。" & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                                "　お持ちのファイルが古いバージョンの場合は、最新の更新用" & Chr(13) & Chr(10) & _
                                "　ファイルを入手してください。" & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                                "　ファイルを選択し直す場合は、「キャンセル」をクリックしてください。" & Chr(13) & Chr(10) & _
                                "　このまま更新を続ける場合は、「再試行」をクリックしてください。" _
                                , MsgBoxStyle.RetryCancel, "CAUTION!")
            Else
                intRet = MsgBox("Update file is an old version." & Chr(13) & Chr(10) & _
                                "  If the file you have an older version, please get the file for the latest updates." & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                                "  If you re-select thefile, click [Cancel] button." & Chr(13) & Chr(10) & _
                                "  If you will continue to update, click [Retry] button." _
                                , MsgBoxStyle.RetryCancel, "CAUTION!")
            End If

            ' Retry accepts the older file and shows the same preparation text that a newer file
            ' gets.
            If intRet = MsgBoxResult.Retry Then
                If gintLanguage = &H411S Then
                    txtInfo.Text = "４．ファームウェアの更新準備" & _
                                    Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                                    "　ファームウェアの更新を行います。" & Chr(13) & Chr(10) & _
                                    "　①DMシステムの主電源を切ってください。" & Chr(13) & Chr(10) & _
                                    "　②DMシステムの前面パネルにある「FW」スイッチを「W」側へ動かしてください。" & Chr(13) & Chr(10) & _
                                    "　③DMシステムの主電源を入れてください。" & Chr(13) & Chr(10) & _
                                    "　　システムLEDが「緑⇔赤」と交互に点滅していることを確認してから" & Chr(13) & Chr(10) & _
                                    "　　「次へ」をクリックしてください。" & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                                    "　注意！：「次へ」をクリックすることでファームウェアの更新が始まります。" & Chr(13) & Chr(10) & _
                                    "　　　　　更新が始まると処理を中断することはできません。" & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                                    "　更新処理を中断する場合は「中止」をクリックしてください。"
                Else
                    txtInfo.Text = "4. Preparation for firmware update" & _
                                    Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                                    "  Firmware update will be started." & Chr(13) & Chr(10) & _
                                    "  a. Turn off the main power of your DM system." & Chr(13) & Chr(10) & _
                                    "  b. On the front panel of your DM system, change the FW switch " & Chr(13) & Chr(10) & _
                                    "     to the [W] side." & Chr(13) & Chr(10) & _
                                    "  c. Turn on the main power of your DM system." & Chr(13) & Chr(10) & _
                                    "     Confirm system LED blinking green and red, and click [Next]." & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                                    "  CAUTION! : Firmware update will be started by clicking [Next]. " & Chr(13) & Chr(10) & _
                                    "             Once the firmware update is started, it can not be " & Chr(13) & Chr(10) & _
                                    "             aborted during the process." & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                                    "  Click [Stop] if updating work needs to be stopped."
                End If

            Else
                ' Cancel lowers the counter from 3 to 2 without running step 3. The screen stays
                ' on step 4, and the next click on Next runs this check again, after the user may
                ' have chosen another file. No error is set, so btnNext_Click does not step back a
                ' second time.
                gbytProcessCnt = gbytProcessCnt - 1
            End If
        End If

        ' The buttons are enabled on every path; from this screen, Next starts the erase and write
        ' of step 5.
        btnForceUpdate.Enabled = True
        btnCancel.Enabled = True
        btnNext.Enabled = True
        cmbCommPort.Enabled = True
        cmbCommBaudRate.Enabled = True
        cmbUpBaudRate.Enabled = True
        txtProcess.Text = ""
        lblStatus01.Text = "Firmware update"
        lblStatus02.Text = ""

    End Sub

    '*********************************************************************************************************************************************************************************
    '*   処理５
    '*      In:なし
    '*      Out：なし
    '*      Cmp：なし
    '*********************************************************************************************************************************************************************************
    Private Sub subProcess05()

        ' Any runtime error in this routine, or in a loader function it calls, jumps to
        ' Err_subProcess05. The handler records a port error and continues at the statement after
        ' the failing call in this routine.
        On Error GoTo Err_subProcess05

        lblProcess04.Font = New Font(Me.Font, FontStyle.Regular)
        lblProcess05.Font = New Font(Me.Font, FontStyle.Bold)
        lblProcess06.Font = New Font(Me.Font, FontStyle.Regular)

        If gintLanguage = &H411S Then
            txtInfo.Text = "５．ファームウェアの更新中" & _
                           Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                           "　ファームウェアを更新しています。" & Chr(13) & Chr(10) & _
                           "　※この処理は２～３分ほどかかります。" & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                           "　更新中はDMシステムの電源を切らずにしばらくお待ちください。" & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                           "　注意！：更新中にDMシステムの電源が落ちた場合は動作保証をすることができません。" & Chr(13) & Chr(10) & _
                           "　　　　　もし不慮の事故により電源が落ちた場合は弊社サポートまでご連絡ください。"
        Else
            txtInfo.Text = "5. Now updating the firmware" & _
                           Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                           "  The firmware is updating." & Chr(13) & Chr(10) & _
                           "  *This process takes 2 or 3 minutes approximately." & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                           "  Do not turn off the power of your DM system in the middle of " & Chr(13) & Chr(10) & _
                           "  updating process." & Chr(13) & Chr(10) & _
                           "  Please wait for a while." & Chr(13) & Chr(10) & _
                           "  CAUTION! : If the power of DM system shut down by any possibility, " & Chr(13) & Chr(10) & _
                           "             Ixbetra can not gurantee proper operation of the product." & Chr(13) & Chr(10) & _
                           "             If the power of DM system shut down accidentally, " & Chr(13) & Chr(10) & _
                           "             please contact the Ixbetra office."
        End If

        ' Everything is locked for the whole update, Cancel included, because the loader loops
        ' call DoEvents; only a successful run enables Next again.
        btnFWFileSel.Enabled = False
        btnForceUpdate.Enabled = False
        btnCancel.Enabled = False
        btnNext.Enabled = False
        btnDummy.Focus()
        cmbCommPort.Enabled = False
        cmbCommBaudRate.Enabled = False
        cmbUpBaudRate.Enabled = False
        txtProcess.Text = ""
        lblStatus01.Text = "Firmware update"
        lblStatus02.Text = "Ready"

        Application.DoEvents()

        ' gbytUpErrCode carries the first failure down the chain. Each later stage runs only while
        ' it is 0, so a failure skips all remaining stages, but the port is still closed below.
        gbytUpErrCode = 0
        ' The image is loaded before the port is touched, so a bad file fails without any serial
        ' traffic.
        gbytUpErrCode = funHexRead()

        ' After a successful step 2 the port is still open with these settings. It is opened here
        ' when it is closed, for example after a forced update that skipped step 2.
        If Not spComm.IsOpen Then
            With spComm
                .PortName = cmbCommPort.SelectedItem
                .BaudRate = 9600
                .Parity = IO.Ports.Parity.None
                .DataBits = 8
                .StopBits = IO.Ports.StopBits.One
                .DtrEnable = False
                .RtsEnable = False
                .Open()
            End With
        End If

        ' The order is fixed: connect, clock setting, rate switch, erase, write, final setting,
        ' then verify. funBaudrateSet changes the port's rate, so every stage after it runs at the
        ' rate chosen in cmbUpBaudRate. Each function is called only while gbytUpErrCode is 0, so
        ' each returns its own gbytErrStatus.
        If gbytUpErrCode = 0 Then
            gbytUpErrCode = funConnect()
        End If
        If gbytUpErrCode = 0 Then
            gbytUpErrCode = funFreqSet()
        End If
        If gbytUpErrCode = 0 Then
            gbytUpErrCode = funBaudrateSet()
        End If
        If gbytUpErrCode = 0 Then
            gbytUpErrCode = funChipErase()
        End If
        If gbytUpErrCode = 0 Then
            gbytUpErrCode = funWrite()
        End If
        If gbytUpErrCode = 0 Then
            gbytUpErrCode = funSecurity()
        End If
        If gbytUpErrCode = 0 Then
            gbytUpErrCode = funVerify()
        End If

        ' The port is closed after every run, whether it succeeded or failed; step 7 opens it
        ' again with the parameter settings.
        With spComm
            .RtsEnable = False
            .DtrEnable = False
            .Close()
        End With

        ' Success is judged by gbytProcessErr, which every loader failure sets together with its
        ' return code.
        If gbytProcessErr = 0 Then
            If gintLanguage = &H411S Then
                txtInfo.Text = "５．ファームウェアの更新中" & _
                               Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                               "　ファームウェアを更新しています。" & Chr(13) & Chr(10) & _
                               "　※この処理は２～３分ほどかかります。" & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                               "　更新中はDMシステムの電源を切らずにしばらくお待ちください。" & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                               "　注意！：更新中にDMシステムの電源が落ちた場合は動作保証をすることができません。" & Chr(13) & Chr(10) & _
                               "　　　　　もし不慮の事故により電源が落ちた場合は弊社サポートまでご連絡ください。" & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                               "　更新作業が終了しました。「次へ」をクリックしてください。"
            Else
                txtInfo.Text = "5. Now updating the firmware" & _
                               Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                               "  The firmware is updating." & Chr(13) & Chr(10) & _
                               "  *This process takes 2 or 3 minutes approximately." & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                               "  Do not turn off the power of your DM system in the middle of " & Chr(13) & Chr(10) & _
                               "  updating process." & Chr(13) & Chr(10) & _
                               "  Please wait for a while." & Chr(13) & Chr(10) & _
                               "  CAUTION! : If the power of DM system shut down by any possibility, " & Chr(13) & Chr(10) & _
                               "             Ixbetra can not gurantee proper operation of the product." & Chr(13) & Chr(10) & _
                               "             If the power of DM system shut down accidentally, " & Chr(13) & Chr(10) & _
                               "             please contact the Ixbetra office." & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                               "  The firmware update is completed. Click [Next]."
            End If

            ' After a completed write, the file and force buttons stay disabled; only Next and the
            ' port combos are unlocked.
            btnFWFileSel.Enabled = False
            btnForceUpdate.Enabled = False
            btnCancel.Enabled = False
            btnNext.Enabled = True
            cmbCommPort.Enabled = True
            cmbCommBaudRate.Enabled = True
            cmbUpBaudRate.Enabled = True
        End If

        Exit Sub

Err_subProcess05:
        ' UPERR_CommPort stops the rest of the chain, because every stage tests gbytUpErrCode.
        ' Error 30 makes btnNext_Click return to step 4 after the message.
        gbytUpErrCode = UPERR_CommPort
        gbytProcessErr = 30
        ' Resume Next continues after the statement that failed. With gbytUpErrCode set, the
        ' remaining stages are skipped and the port is closed.
        Resume Next

    End Sub

    '*********************************************************************************************************************************************************************************
    '*   処理６
    '*      In:なし
    '*      Out：なし
    '*      Cmp：なし
    '*********************************************************************************************************************************************************************************
    Private Sub subProcess06()

        ' Instructions only, with no serial traffic. The port was closed at the end of step 5, and
        ' step 7 opens it again.
        lblProcess05.Font = New Font(Me.Font, FontStyle.Regular)
        lblProcess06.Font = New Font(Me.Font, FontStyle.Bold)
        lblProcess07.Font = New Font(Me.Font, FontStyle.Regular)

        If gintLanguage = &H411S Then
            txtInfo.Text = "６．パラメーターの更新準備" & _
                            Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                            "　パラメーターの更新を行います。" & Chr(13) & Chr(10) & _
                            "　①DMシステムの主電源を切ってください。" & Chr(13) & Chr(10) & _
                            "　②DMシステムの前面パネルにある「FW」スイッチを「-」側へ動かしてください。" & Chr(13) & Chr(10) & _
                            "　③DMシステムの主電源を入れてください。" & Chr(13) & Chr(10) & _
                            "　　システムLEDが「緑」に点灯していることを確認してから" & Chr(13) & Chr(10) & _
                            "　　「次へ」をクリックしてください。" & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                            "　注意！：「次へ」をクリックすることでパラメーターの更新が始まります。" & Chr(13) & Chr(10) & _
                            "　　　　　ここで更新処理を中断した場合にはDMシステムの動作を保証することができません。"
        Else
            txtInfo.Text = "6. Preparation for updating parameters" & _
                            Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                            "  Updating parameters will be started." & Chr(13) & Chr(10) & _
                            "  a. Turn off the main power of your DM system." & Chr(13) & Chr(10) & _
                            "  b. On the front panel of your DM system, change the FW switch " & Chr(13) & Chr(10) & _
                            "     to the [-] side." & Chr(13) & Chr(10) & _
                            "  c. Turn on the main power of your DM system." & Chr(13) & Chr(10) & _
                            "     Confirm system LED lighted up in green, and click [Next]." & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                            "  CAUTION! : After clicking [Next], updating parameters will be started." & Chr(13) & Chr(10) & _
                            "             Ixbetra can not gurantee proper operation of the DM system " & Chr(13) & Chr(10) & _
                            "             if the updating is aborted in the middle of process."
        End If

        txtProcess.Text = ""
        prgProcess.Value = &H0S
        ' Cancel is enabled here, so the wizard can still be left before step 7 writes the
        ' parameters.
        btnFWFileSel.Enabled = False
        btnForceUpdate.Enabled = False
        btnCancel.Enabled = True
        btnNext.Enabled = True
        cmbCommPort.Enabled = True
        cmbCommBaudRate.Enabled = True
        cmbUpBaudRate.Enabled = True
        lblStatus01.Text = "Parameter update"
        lblStatus02.Text = ""

    End Sub

    '*********************************************************************************************************************************************************************************
    '*   処理７
    '*      In:なし
    '*      Out：なし
    '*      Cmp：なし
    '*********************************************************************************************************************************************************************************
    Private Sub subProcess07()

        lblProcess06.Font = New Font(Me.Font, FontStyle.Regular)
        lblProcess07.Font = New Font(Me.Font, FontStyle.Bold)
        lblProcess08.Font = New Font(Me.Font, FontStyle.Regular)

        If gintLanguage = &H411S Then
            txtInfo.Text = "７．パラメーターの更新中" & _
                            Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                            "　パラメーターを更新しています。" & Chr(13) & Chr(10) & _
                            "　更新中はDMシステムの電源を切らずにしばらくお待ちください。" & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                            "　注意！：更新中にDMシステムの電源が落ちた場合は動作保証をすることができません。" & Chr(13) & Chr(10) & _
                            "　　　　　もし不慮の事故により電源が落ちた場合は弊社サポートまでご連絡ください。"
        Else
            txtInfo.Text = "7. Now updating parameters" & _
                            Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                            "  Currently parameters are in updating process." & Chr(13) & Chr(10) & _
                            "  Do not turn off the power of your DM system when updating." & Chr(13) & Chr(10) & _
                            "  Please wait for a while." & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                            "  CAUTION! : Ixbetra can not gurantee proper operation of the DM system " & Chr(13) & Chr(10) & _
                            "             if it has been shut down in the middle of updating." & Chr(13) & Chr(10) & _
                            "             If your DM system has been accidentaly shut down " & Chr(13) & Chr(10) & _
                            "             when updating, " & Chr(13) & Chr(10) & _
                            "             Please contact the Ixbetra office."
        End If

        ' All inputs are locked because the three exchanges below call DoEvents.
        btnFWFileSel.Enabled = False
        btnForceUpdate.Enabled = False
        btnCancel.Enabled = False
        btnNext.Enabled = False
        cmbCommPort.Enabled = False
        cmbCommBaudRate.Enabled = False
        cmbUpBaudRate.Enabled = False
        btnDummy.Focus()
        txtProcess.Text = ""
        lblStatus01.Text = "Parameter update"
        lblStatus02.Text = "Ready"

        Application.DoEvents()

        ' Any open port is closed first, so the parameter settings below take effect on a fresh
        ' Open whatever state the port is in.
        If spComm.IsOpen Then
            spComm.RtsEnable = False
            spComm.DtrEnable = False
            spComm.Close()
        End If
        ' These are the same settings as in step 2: port and rate from the combos, odd parity, 8
        ' data bits and one stop bit. A port that fails to open ends the step with error 11, as in
        ' step 2.
        With spComm
            .PortName = cmbCommPort.SelectedItem
            .BaudRate = cmbCommBaudRate.SelectedItem
            .Parity = IO.Ports.Parity.Odd
            .DataBits = 8
            .StopBits = IO.Ports.StopBits.One
            .ReceivedBytesThreshold = 1
            Try
                .Open()
                .DtrEnable = False
                .RtsEnable = False
            Catch
                gbytProcessErr = 11
                Exit Sub
            End Try
        End With
        If gintLanguage = &H411S Then
            txtProcess.Text = "パラメーター初期化中 ………"
        Else
            txtProcess.Text = "Now initializing parameters. . ."
        End If

        ' First exchange: a single &H7F frame with gbytReqCode 2 and gstrAdminPass set to a fixed
        ' value, with a 1000 ms reply timeout.
        gintSendArray = 0
        tmrComm.Enabled = False
        tmrComm.Interval = 1000
        gbytReqCode = 2
        gstrAdminPass = "99999999"
        Call subSendProc(&H7FS, 1)

        ' After this single-frame batch the bar's Maximum is 1.
        prgProcess.Maximum = UBound(gsdSend) + 1
        prgProcess.Minimum = 0
        prgProcess.Value = 0
        gintRetryCnt = 0
        gintSendCnt = 0

        Do While gintSendCnt < UBound(gsdSend) + 1
            Call subCommProc()
            If gintSendCnt < prgProcess.Maximum Then
                prgProcess.Value = gintSendCnt
            End If
            Application.DoEvents()
        Loop
        prgProcess.Value = prgProcess.Maximum

        ' In this step an exchange that was given up is always reported as 12, which replaces a 13
        ' set by subCommSend.
        If gbytCommCode = 5 Then
            If spComm.IsOpen Then
                spComm.RtsEnable = False
                spComm.DtrEnable = False
                spComm.Close()
            End If
            gbytProcessErr = 12
            gbytCommCode = 0
        End If

        If gbytProcessErr = 0 Then

            ' Second exchange: a &H7C frame with flag 1 and a 3000 ms timeout. gintSendArray is
            ' not reset, so &H7C is added after the &H7F frame already in the queue, and with
            ' gintSendCnt back at 0 the &H7F frame is sent again before &H7C, both under the 3000
            ' ms timeout.
            tmrComm.Interval = 3000
            Call subSendProc(&H7CS, 1)

            prgProcess.Maximum = UBound(gsdSend) + 1
            prgProcess.Minimum = 0
            prgProcess.Value = 0
            gintRetryCnt = 0
            gintSendCnt = 0

            Do While gintSendCnt < UBound(gsdSend) + 1
                Call subCommProc()
                If gintSendCnt < prgProcess.Maximum Then
                    prgProcess.Value = gintSendCnt
                End If
                Application.DoEvents()
            Loop
            prgProcess.Value = prgProcess.Maximum

            If gbytCommCode = 5 Then
                If spComm.IsOpen Then
                    spComm.RtsEnable = False
                    spComm.DtrEnable = False
                    spComm.Close()
                End If
                gbytProcessErr = 12
                gbytCommCode = 0
            End If

        End If

        If gbytProcessErr = 0 Then

            ' A fixed pause of 16 sleeps of 200 ms, 3.2 s in all, comes before the write batch; i
            ' runs from 0 to 15, which fits Maximum 15.
            Dim i As Integer

            prgProcess.Maximum = 15
            prgProcess.Minimum = 0
            prgProcess.Value = 0
            For i = 0 To 15
                Thread.Sleep(200)
                prgProcess.Value = i
            Next i

            ' Write batch, built from slot 0 again: &H7F with gbytReqCode 2, then &H1, &H2 and,
            ' unless the update is forced, &H4, all with flag 1, and a closing &H7F with
            ' gbytReqCode 0. Of the five commands read in step 2, only &H1, &H2 and &H4 are
            ' written back.
            gintSendArray = 0
            tmrComm.Enabled = False
            tmrComm.Interval = gconCommInt
            gbytReqCode = 2
            gstrAdminPass = "99999999"
            Call subSendProc(&H7FS, 1)
            Call subSendProc(&H1S, 1)
            Call subSendProc(&H2S, 1)
            If gblnForce = False Then
                Call subSendProc(&H4S, 1)
            End If
            gbytReqCode = 0
            Call subSendProc(&H7FS, 1)

            If gintLanguage = &H411S Then
                txtProcess.Text = "パラメーター初期化完了" & Chr(13) & Chr(10) & _
                                  "パラメーター書き込み中 ………"
            Else
                txtProcess.Text = "Initializing parameters completed." & Chr(13) & Chr(10) & _
                                  "Now writing parameters. . ."
            End If

            ' Maximum is 5, or 4 under a forced update, the number of frames in the write batch.
            prgProcess.Maximum = UBound(gsdSend) + 1
            prgProcess.Minimum = 0
            prgProcess.Value = 0
            gintRetryCnt = 0
            gintSendCnt = 0

            Do While gintSendCnt < UBound(gsdSend) + 1
                Call subCommProc()
                If gintSendCnt < prgProcess.Maximum Then
                    prgProcess.Value = gintSendCnt
                End If
                Application.DoEvents()
            Loop
            prgProcess.Value = prgProcess.Maximum

            If gbytCommCode = 5 Then
                If spComm.IsOpen Then
                    spComm.RtsEnable = False
                    spComm.DtrEnable = False
                    spComm.Close()
                End If
                gbytProcessErr = 12
                gbytCommCode = 0
            End If

            ' On success Cancel and Next are enabled. After a failure every button stays disabled
            ' until btnNext_Click runs step 6 again.
            If gbytProcessErr = 0 Then
                If gintLanguage = &H411S Then
                    txtProcess.Text = "パラメーター初期化完了" & Chr(13) & Chr(10) & _
                                      "パラメーター書き込み完了"
                Else
                    txtProcess.Text = "Initializing parameters completed." & Chr(13) & Chr(10) & _
                                      "Writing parameters completed."
                End If
                If gintLanguage = &H411S Then
                    txtInfo.Text = "７．パラメーターの更新中" & _
                                    Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                                    "　パラメーターを更新しています。" & Chr(13) & Chr(10) & _
                                    "　更新中はDMシステムの電源を切らずにしばらくお待ちください。" & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                                    "　注意！：更新中にDMシステムの電源が落ちた場合は動作保証をすることができません。" & Chr(13) & Chr(10) & _
                                    "　　　　　もし不慮の事故により電源が落ちた場合は弊社サポートまでご連絡ください。" & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                                    "　パラメーターの更新が完了しました。" & Chr(13) & Chr(10) & _
                                    "　「次へ」をクリックしてください。"
                Else
                    txtInfo.Text = "7. Now updating parameters" & _
                                    Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                                    "  Currently parameters are in updating process." & Chr(13) & Chr(10) & _
                                    "  Do not turn off the power of your DM system when updating." & Chr(13) & Chr(10) & _
                                    "  Please wait for a while." & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                                    "  CAUTION! : Ixbetra can not gurantee proper operation of the DM system " & Chr(13) & Chr(10) & _
                                    "             if it has been shut down in the middle of updating." & Chr(13) & Chr(10) & _
                                    "             If your DM system has been accidentaly shut down " & Chr(13) & Chr(10) & _
                                    "             when updating, " & Chr(13) & Chr(10) & _
                                    "             Please contact the Ixbetra office." & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                                    "  Updating parameters completed. Click [Next]."
                End If

                btnFWFileSel.Enabled = False
                btnForceUpdate.Enabled = False
                btnCancel.Enabled = True
                btnNext.Enabled = True
            End If
        End If

    End Sub

    '*********************************************************************************************************************************************************************************
    '*   処理８
    '*      In:なし
    '*      Out：なし
    '*      Cmp：なし
    '*********************************************************************************************************************************************************************************
    Private Sub subProcess08()

        lblProcess07.Font = New Font(Me.Font, FontStyle.Regular)
        lblProcess08.Font = New Font(Me.Font, FontStyle.Bold)

        If gintLanguage = &H411S Then
            ' The closing text depends on gblnFWNewChk. With a valid file it asks the user to
            ' restart the device and compare versions; without one it reports the update as
            ' aborted.
            If gblnFWNewChk Then
                txtInfo.Text = "８．更新作業の終了" & _
                                Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                                "　更新作業が終了しました。" & Chr(13) & Chr(10) & _
                                "　DMシステムを再起動しファームウェアのバージョンが" & Chr(13) & Chr(10) & _
                                "　「更新後」のバージョンと同じことを確認してください。" & Chr(13) & Chr(10) & _
                                "　バージョンはDMシステムを起動した時に表示されます。" & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                                "　もしバージョンが「更新前」のバージョンのままの場合は更新が失敗しています。" & Chr(13) & Chr(10) & _
                                "　更新作業を最初からやり直してください。"
            Else
                txtInfo.Text = "８．更新作業の中止" & _
                                Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                                "　更新作業を中止しました。"
            End If
        Else
            If gblnFWNewChk Then
                txtInfo.Text = "8. Completion of updating work" & _
                                Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                                "  Updating work is completed." & Chr(13) & Chr(10) & _
                                "  Re-start your DM system." & Chr(13) & Chr(10) & _
                                "  Make sure the current firmware version is the same as of " & Chr(13) & Chr(10) & _
                                "  updated version." & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                                "  If the firmware version does not change from one before update, " & Chr(13) & Chr(10) & _
                                "  it means the update has failed." & Chr(13) & Chr(10) & _
                                "  Start over the updating work from the beginning."
            Else
                txtInfo.Text = "8. Abort updating" & _
                                Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                                "　Updating work is aborted."
            End If
        End If

        txtProcess.Text = ""
        prgProcess.Value = &H0S
        btnFWFileSel.Enabled = False
        btnForceUpdate.Enabled = False
        btnCancel.Enabled = False
        ' Next becomes End; on the next click btnNext_Click sees the counter reach 8 and closes
        ' the form.
        btnNext.Enabled = True
        If gintLanguage = &H411S Then
            btnNext.Text = "終了"
        Else
            btnNext.Text = "End"
        End If
        lblStatus01.Text = "Update end"
        lblStatus02.Text = ""

    End Sub

    '*********************************************************************************************************************************************************************************
    '*   通信関連タイマータイムアウト　（汎用）
    '*      In:なし
    '*      Out：なし
    '*      Cmp：なし
    '*********************************************************************************************************************************************************************************
    Private Sub tmrComm_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrComm.Tick

        ' One timer serves both protocols, and the current step picks which one. In steps 2 and 7,
        ' a tick while a reply is awaited (code 1) marks a timeout, code 4, which subCommProc
        ' turns into a resend or gives up. A tick after a complete reply (code 2) raises RTS again
        ' if CTS is held. In step 5 the tick goes to subFirmUpdateInt.
        Select Case gbytProcessCnt
            Case 1, 6
                If gbytCommCode = 2 Then
                    If spComm.CtsHolding Then
                        spComm.RtsEnable = True
                    End If
                End If
                If gbytCommCode = 1 Then
                    gbytCommCode = 4
                End If
            Case 4
                Call subFirmUpdateInt()
            Case Else
        End Select

    End Sub

    '*********************************************************************************************************************************************************************************
    '*   通信関連データ受信イベント　（汎用）
    '*      In:なし
    '*      Out：なし
    '*      Cmp：なし
    '*********************************************************************************************************************************************************************************
    Public Sub spComm_DataReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles spComm.DataReceived

        ' SerialPort raises DataReceived on a secondary thread, not the UI thread. The handlers
        ' called here only store bytes and change the state globals that the UI-thread loops poll.
        ' Steps 2 and 7 assemble parameter frames and step 5 takes loader replies; bytes that
        ' arrive at any other step are left unread.
        Select Case gbytProcessCnt
            Case 1, 6
                Call subParaCommRecv()
            Case 4
                Call subFirmUpdateComm()
            Case Else
        End Select

    End Sub

    Private Sub spComm_PinChanged(ByVal sender As Object, ByVal e As System.IO.Ports.SerialPinChangedEventArgs) Handles spComm.PinChanged

        ' During the parameter steps, CTS held while the port is open raises RTS, the same
        ' reaction tmrComm_Tick has when a reply is already complete.
        If gbytProcessCnt = 1 Or gbytProcessCnt = 6 Then
            If spComm.CtsHolding Then
                If spComm.IsOpen Then
                    spComm.RtsEnable = True
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Adds one parameter frame to gsdSend at slot gintSendArray and advances gintSendArray. The
    ''' frame starts as 10 bytes: five bytes of 255, the command at 5, the flag bytRW at 7 and the
    ''' checksum in the last byte. The matching cSend routine fills in the rest before the checksum
    ''' is taken.
    ''' </summary>
    Public Sub subSendProc(ByVal bytCMD As Byte, ByVal bytRW As Byte)

        Dim intCnt As Integer

        ' ReDim Preserve keeps earlier frames and grows the array to gintSendArray + 1 slots. With
        ' gintSendArray at 0 it cuts the array back to one slot, and this is how callers start a
        ' new batch.
        ReDim Preserve gsdSend(gintSendArray)
        With gsdSend(gintSendArray)

            ' The initial 10 bytes (indices 0 to 9) form a frame whose byte 8 is 0. subCommSend
            ' sends byte 8 + 10 bytes, so payload added by a cSend routine goes out only when byte
            ' 8 counts it.
            ReDim .bytData(9)
            For intCnt = 0 To 4
                .bytData(intCnt) = 255
            Next intCnt

            ' bytRW goes to byte 7: 0 for &H1 to &H6 in the read batch of step 2, and 1 for the
            ' &H7F frames and for every frame of step 7.
            .bytData(5) = bytCMD
            .bytData(7) = bytRW

            ' &H6 has no cSend routine and falls through to Case Else, so it is sent with the
            ' common bytes only.
            Select Case bytCMD
                Case &H1S
                    Call cSend.subCommSend001()
                Case &H2S
                    Call cSend.subCommSend002()
                Case &H4S
                    Call cSend.subCommSend004()
                Case &H5S
                    Call cSend.subCommSend005()
                Case &H7CS
                    Call cSend.subCommSend124()
                Case &H7FS
                    Call cSend.subCommSend127()
                Case Else
            End Select

            ' The checksum is the XOR of every byte from index 5 up to the one before the last;
            ' bytes 0 to 4 are left out. If bytes 6 and 8 stay 0, command &H7F with flag 1 gives
            ' &H7F Xor 1 = &H7E. UBound is read after the cSend call, so a frame that was resized
            ' still gets its checksum in its own last byte.
            .bytData(UBound(.bytData)) = .bytData(5)

            For intCnt = 6 To UBound(.bytData) - 1
                .bytData(UBound(.bytData)) = .bytData(UBound(.bytData)) Xor .bytData(intCnt)
            Next intCnt

        End With
        gintSendArray = gintSendArray + 1

    End Sub

    ''' <summary>
    ''' Runs one step of the parameter state machine each time the loops of steps 2 and 7 call it.
    ''' gbytCommCode: 0 sends the frame at gintSendCnt, 1 waits with tmrComm on, 2 checks a complete
    ''' reply, 3 moves on after an accepted reply, 4 resends after a timeout or bad reply, and 5
    ''' means the exchange was given up.
    ''' </summary>
    Public Sub subCommProc()

        Select Case gbytCommCode
            Case 0
                Call subCommSend()
            Case 1
                ' State 1 only keeps the timer running. The move to 2 comes from the DataReceived
                ' thread, and the move to 4 comes from tmrComm_Tick.
                tmrComm.Enabled = True
            Case 2
                Call subCommRecv()
            Case 3
                ' The reply was accepted: the next frame is sent on the following pass with a
                ' fresh retry count.
                tmrComm.Enabled = False
                gintSendCnt = gintSendCnt + 1
                gbytCommCode = 0
                gintRetryCnt = 0
            Case 4
                ' gintRetryCnt counts the sends of the current frame, the first one included, and
                ' is cleared when a reply is accepted. Once it is above 5, that is after six
                ' sends, the exchange is given up with error 12.
                If gintRetryCnt > 5 Then
                    gbytProcessErr = 12
                    gbytCommCode = 5
                Else
                    Call subCommSend()
                End If
            Case 5
                tmrComm.Enabled = False
                ' 1000 is above the length of any queue built here (at most seven frames), so the
                ' caller's loop condition fails and the loop ends.
                gintSendCnt = 1000
            Case Else
        End Select

    End Sub

    ''' <summary>
    ''' Sends the frame at gintSendCnt with an RTS/CTS handshake and sets state 1. The same routine
    ''' makes the first send and every resend.
    ''' </summary>
    Public Sub subCommSend()

        Dim bytSendSize As Byte
        Dim intCnt As Integer

        ' The timer is off while sending; subCommProc turns it on in state 1, so the reply timeout
        ' counts from after the write and the CTS wait.
        tmrComm.Enabled = False

        ' The frame length is byte 8 plus 10: a frame with byte 8 = 4 is 14 bytes long.
        bytSendSize = gsdSend(gintSendCnt).bytData(8) + 10

        If gblnDebug Then
            Dim strSendData As String

            ' An entry with code 0 is a first send; any other entry, code 4, is logged as a retry.
            If gbytCommCode = 0 Then
                strSendData = "SEND >> :"
            Else
                strSendData = "RETRY>> :"
            End If
            For intCnt = 0 To bytSendSize - 1
                strSendData = strSendData & " " & cFunc.funByteToHexStr(gsdSend(gintSendCnt).bytData(intCnt))
            Next intCnt
            frmDebug.subTextUpdate(strSendData)

        End If

        ' gbytRecvPos 0 makes subParaCommRecv start a new reply buffer with the next bytes. State
        ' 1 is set before the write, so a fast reply's state 2 is not overwritten afterwards.
        gbytRecvPos = 0
        gintRetryCnt = gintRetryCnt + 1
        gbytCommCode = 1

        ' subCommRecv may have closed the port after an earlier reply, so the port is opened again
        ' here with both lines low.
        If Not spComm.IsOpen Then
            spComm.Open()
            spComm.DtrEnable = False
            spComm.RtsEnable = False
        End If

        ' RTS is raised, and after 10 ms CTS is polled; the frame is written only once CTS is
        ' held. If CTS is still low after 102 DoEvents passes, the exchange is given up with error
        ' 13 and nothing is written. The wait is a count of passes, so its real length depends on
        ' how busy the message loop is.
        spComm.RtsEnable = True
        Thread.Sleep(10)
        Dim bytWait As Byte = 0
        Do While Not spComm.CtsHolding
            Application.DoEvents()
            If bytWait > 100 Then
                gbytProcessErr = 13
                gbytCommCode = 5
                Exit Do
            End If
            bytWait += 1
        Loop
        ' After a CTS timeout nothing is written, and state 5 stays in place for subCommProc.
        If gbytCommCode <> 5 Then
            spComm.Write(gsdSend(gintSendCnt).bytData, 0, bytSendSize)
        End If

    End Sub

    ''' <summary>
    ''' Checks a complete parameter reply (state 2) and chooses between acceptance (3) and a resend
    ''' (4).
    ''' </summary>
    Public Sub subCommRecv()

        Dim intCnt As Integer
        Dim strRecvData As String

        tmrComm.Enabled = False

        ' RTS is lowered as soon as a reply is handled, which ends the handshake raised in
        ' subCommSend.
        spComm.RtsEnable = False
        ' A reply is accepted only when funSumCheck passes and byte 6 is 0. Any other reply is
        ' treated like a timeout: state 4 resends the frame, and the send counts toward the limit
        ' of six.
        If cFunc.funSumCheck(gbytRecvData) Then
            If gbytRecvData(6) = 0 Then
                gbytCommCode = 3
                ' Byte 5 of the reply is the command it answers, and the matching cRecv routine is
                ' called. A reply to a command without a routine is still accepted.
                Select Case gbytRecvData(5)
                    Case &H1S
                        Call cRecv.subCommRecv001()
                    Case &H2S
                        Call cRecv.subCommRecv002()
                    Case &H4S
                        Call cRecv.subCommRecv004()
                    Case &H5S
                        Call cRecv.subCommRecv005()
                    Case &H7CS
                        Call cRecv.subCommRecv124()
                    Case &H7FS
                        Call cRecv.subCommRecv127()
                    Case Else
                End Select
                ' When gblnConnect is False after the handler, the port is closed; subCommSend
                ' opens it again for the next frame.
                If Not gblnConnect Then
                    If spComm.IsOpen Then
                        spComm.RtsEnable = False
                        spComm.DtrEnable = False
                        Application.DoEvents()
                        spComm.Close()
                    End If
                End If
            Else
                gbytCommCode = 4
            End If
        Else
            gbytCommCode = 4
        End If

        ' The debug log shows every byte of the reply buffer, whether the reply was accepted or
        ' not.
        If gblnDebug = True Then
            strRecvData = "RECV << :"
            For intCnt = 0 To UBound(gbytRecvData)
                strRecvData = strRecvData & " " & cFunc.funByteToHexStr(gbytRecvData(intCnt))
            Next
            frmDebug.subTextUpdate(strRecvData)
        End If

    End Sub

    ''' <summary>
    ''' Runs on the DataReceived thread in steps 2 and 7 and collects reply bytes in gbytRecvData
    ''' across events, because threshold 1 can deliver one frame in several pieces.
    ''' </summary>
    Public Sub subParaCommRecv()

        Dim j As Integer
        Dim bytLastPos As Byte
        Dim intRecvSize As Integer
        Dim bytBuffer() As Byte

        ' Everything that is waiting is read in one call; BytesToRead can exceed the threshold of
        ' 1.
        intRecvSize = spComm.BytesToRead
        ReDim bytBuffer(intRecvSize)
        spComm.Read(bytBuffer, 0, intRecvSize)

        ' gbytRecvPos 0 means a new reply, so the buffer is sized to this chunk. Later chunks grow
        ' it with Preserve, so the array length equals gbytRecvPos after the copy.
        If gbytRecvPos = 0 Then
            ReDim gbytRecvData(intRecvSize - 1)
        Else
            ReDim Preserve gbytRecvData(UBound(gbytRecvData) + intRecvSize)
        End If

        For j = 0 To intRecvSize - 1
            gbytRecvData(gbytRecvPos) = bytBuffer(j)
            gbytRecvPos = gbytRecvPos + 1
        Next j

        ' Byte 8 sets the frame length and is known once 9 bytes are in. The last index is byte 8
        ' + 9: with byte 8 = 4 the frame ends at index 13 and is complete at 14 bytes, the same
        ' byte 8 + 10 rule that subCommSend uses.
        If gbytRecvPos > 8 Then
            bytLastPos = gbytRecvData(8) + 9
            If gbytRecvPos > bytLastPos Then
                gbytCommCode = 2
                ' Completion sets state 2, and any bytes after the frame are discarded, so the
                ' next reply starts from an empty input buffer.
                spComm.DiscardInBuffer()
            End If
        End If

    End Sub

    Private Sub spComm_ErrorReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialErrorReceivedEventArgs) Handles spComm.ErrorReceived
        ' A serial error is logged, and only in debug mode is it turned into state 4, which
        ' resends the current frame.
        If gblnDebug = True Then
            frmDebug.subTextUpdate("RERR << :")
            gbytCommCode = 4
        End If
    End Sub

    ''' <summary>
    ''' Loads the image from the chosen file into gbytBinData as BLOCK_MAX blocks of 256 bytes,
    ''' after the 48-byte header, and fills with 255 past the end of the file. It returns 0, or
    ''' UPERR_File with error 22 when the file holds more data than the blocks can take.
    ''' </summary>
    Private Function funHexRead() As Byte

        Dim bytData(255) As Byte
        Dim stmBinFile As System.IO.FileStream
        Dim intJ As Integer

        If gintLanguage = &H411S Then
            txtProcess.Text = "バイナリ・データ作成開始"
        Else
            txtProcess.Text = "Now creating binary data. . ."
        End If
        Application.DoEvents()

        funHexRead = 0
        intJ = 0
        Dim lngBinDataSize As Long = 48

        prgProcess.Maximum = BLOCK_MAX
        prgProcess.Minimum = 0

        lblStatus02.Text = "HEX READ"
        Application.DoEvents()

        ' The file is opened again through the dialog, whose FileName btnFWFileSel_Click set to
        ' the full path.
        stmBinFile = ofdOpenFiler.OpenFile
        glngBinSize = stmBinFile.Length
        ' Reading the 48 header bytes first moves the stream to the start of the image.
        stmBinFile.Read(bytData, 0, 48)

        For intJ = 0 To BLOCK_MAX - 1
            prgProcess.Value = intJ

            If gintLanguage = &H411S Then
                txtProcess.Text = "バイナリ・データ読み込み中　：" & intJ & " Block"
            Else
                txtProcess.Text = "Now reading BIN file : " & intJ & " Block"
            End If

            ' Read may return fewer than 256 bytes near the end of the file. The stale tail of
            ' bytData is never used, because the copy below stops at the file length by counting
            ' bytes, not by the Read result.
            stmBinFile.Read(bytData, 0, 256)

            ' lngBinDataSize counts the file bytes taken so far, starting at 48 to cover the
            ' header. Once it reaches glngBinSize, the remaining slots are filled with 255.
            ' Example: a file of 48 + 1000 bytes fills blocks 0 to 2 completely and block 3
            ' partly, and blocks 4 to 511 hold only 255.
            For i As Long = 0 To 255
                If lngBinDataSize < glngBinSize Then
                    gbytBinData(intJ, i) = bytData(i)
                    lngBinDataSize = lngBinDataSize + 1
                Else
                    gbytBinData(intJ, i) = 255
                End If
                ' DoEvents runs once per byte, so the screen stays responsive while all BLOCK_MAX
                ' × 256 slots are filled.
                Application.DoEvents()
            Next
        Next

        stmBinFile.Close()

        ' After the For loop intJ equals BLOCK_MAX, so the bar and the text show the full count.
        prgProcess.Value = intJ
        If gintLanguage = &H411S Then
            txtProcess.Text = "バイナリ・データ読み込み中　：" & intJ & " Block"
        Else
            txtProcess.Text = "Now reading BIN file : " & intJ & " Block"
        End If
        ' Data left over means the file is longer than 48 + BLOCK_MAX × 256 bytes. The file is
        ' rejected with error 22, and because gbytUpErrCode becomes nonzero, no stage writes any
        ' of it.
        If lngBinDataSize < glngBinSize Then
            funHexRead = UPERR_File
            gbytProcessErr = 22
        End If

        If gintLanguage = &H411S Then
            txtProcess.Text = "バイナリ・データ作成完了"
        Else
            txtProcess.Text = "Creating binary data completed."
        End If
        Application.DoEvents()

        ' gstrProcessStr holds the progress log so far; each later stage appends its own line to
        ' it and saves the result back after success.
        gstrProcessStr = txtProcess.Text

    End Function

    ''' <summary>
    ''' Opens the loader link: waits for DSR to drop, raises DTR and RTS, sends two zero bytes, then
    ''' sends the Reset command until it is acknowledged. Returns 0 on success, UPERR_Connect when
    ''' DSR stays high, or the gbytErrStatus left by any other failure.
    ''' </summary>
    Private Function funConnect() As Byte

        Dim bytSync(0) As Byte
        Dim intI As Integer
        Dim bytCheck As Byte

        If gintLanguage = &H411S Then
            txtProcess.Text = gstrProcessStr & Chr(13) & Chr(10) & "接続開始"
        Else
            txtProcess.Text = gstrProcessStr & Chr(13) & Chr(10) & "Connection started"
        End If
        Application.DoEvents()

        funConnect = 0
        gbytErrStatus = 0
        gbytRetryCount = 0
        intI = 0

        ' A high DSR is waited out for up to 102 DoEvents passes. If it is still high after that,
        ' the connection fails with error 31 before anything is sent.
        Do While spComm.DsrHolding
            Application.DoEvents()
            If intI > 100 Then
                gbytProcessErr = 31
                funConnect = UPERR_Connect
                Exit Function
            End If
            intI = intI + 1
        Loop

        ' Fixed delays: DTR is raised, RTS 2 ms later, then 150 ms pass before the first zero byte
        ' and 7 ms after each one. Thread.Sleep blocks the UI thread during these gaps.
        Thread.Sleep(1)
        spComm.DtrEnable = True
        Thread.Sleep(2)
        spComm.RtsEnable = True

        bytSync(0) = 0
        Thread.Sleep(150)
        spComm.Write(bytSync, 0, 1)
        Thread.Sleep(7)
        spComm.Write(bytSync, 0, 1)
        Thread.Sleep(7)

        ' Five-byte Reset frame; the reply buffer is sized for a five-byte status reply.
        ReDim gbytSendData(4)
        ReDim gbytRecvData(4)

        gbytSendData(0) = SOH
        gbytSendData(1) = LEN_Reset
        gbytSendData(2) = COM_Reset
        ' Command frame layout: byte 0 is SOH and byte 1 is the payload length, with the payload
        ' from byte 2, the checksum at index byte 1 + 2 and ETX after it. Here the length is 1,
        ' so the checksum goes to index 3 and the frame is 5 bytes.
        gbytSendData(gbytSendData(1) + 2) = cFunc.funUpSumCheck(gbytSendData)
        gbytSendData(gbytSendData(1) + 3) = ETX
        gbytCommStatus = COMM_SEND

        tmrComm.Interval = 3000
        ' DataReceived now fires once STS_FRAME_LEN bytes are waiting, so subFirmUpdateComm gets a
        ' whole status reply in one event.
        spComm.ReceivedBytesThreshold = STS_FRAME_LEN

        ' COMM_NONE is success and COMM_ERR is failure; COMM_STOP also ends the loop. COMM_WAIT
        ' waits for the reply, and COMM_RECV means subFirmUpdateComm has stored one. A timeout
        ' moves COMM_WAIT to COMM_ERR in subFirmUpdateInt.
        Do Until (gbytCommStatus = COMM_NONE) Or (gbytCommStatus = COMM_ERR) Or (gbytCommStatus = COMM_STOP)
            Select Case gbytCommStatus
                Case COMM_SEND
                    lblStatus02.Text = "RESET SEND"
                    gbytSendKind = COMM_KIND_COM
                    ' The timer starts after the write. If no reply arrives within 3000 ms,
                    ' subFirmUpdateInt ends the loop with COMM_ERR and error 33.
                    spComm.Write(gbytSendData, 0, 5)
                    gbytCommStatus = COMM_WAIT
                    tmrComm.Enabled = True
                Case COMM_RECV
                    tmrComm.Enabled = False

                    lblStatus02.Text = "RESET RECV"

                    bytCheck = cFunc.funUpSumCheck(gbytRecvData)
                    ' The reply's checksum is at index reply byte 1 + 2, and byte 2 = RES_ACK
                    ' means accepted.
                    If bytCheck = gbytRecvData(gbytRecvData(1) + 2) Then

                        If gbytRecvData(2) = RES_ACK Then
                            gbytCommStatus = COMM_NONE
                        Else

                            ' Up to 16 retries after the first send, 17 sends in all. After that
                            ' the step fails with UPERR_SendRetryOver (&H20), shown by
                            ' subProcessError as error 32.
                            If gbytRetryCount < 16 Then
                                gbytCommStatus = COMM_SEND
                                gbytRetryCount = gbytRetryCount + 1
                            Else
                                gbytErrStatus = UPERR_SendRetryOver
                                gbytCommStatus = COMM_ERR
                                gbytProcessErr = &H20S
                            End If
                        End If

                    Else
                        If gbytRetryCount < 16 Then
                            gbytRetryCount = gbytRetryCount + 1
                            gbytCommStatus = COMM_SEND
                        Else
                            gbytErrStatus = UPERR_SendRetryOver
                            gbytCommStatus = COMM_ERR
                            gbytProcessErr = &H20S
                        End If

                    End If

            End Select

            ' DoEvents is what lets tmrComm's Tick run during the loop; without it a missing reply
            ' would never end the wait. Replies set COMM_RECV from the port's own thread.
            Application.DoEvents()

        Loop

        If gbytErrStatus = 0 Then

            If gintLanguage = &H411S Then
                txtProcess.Text = gstrProcessStr & Chr(13) & Chr(10) & "接続完了"
            Else
                txtProcess.Text = gstrProcessStr & Chr(13) & Chr(10) & "Connection completed"
            End If
            Application.DoEvents()
            gstrProcessStr = txtProcess.Text

        End If

        ' subProcess05 calls this only while gbytUpErrCode is 0, so the result is gbytErrStatus;
        ' the same holds for every later stage.
        If gbytUpErrCode = 0 Then
            funConnect = gbytErrStatus
        Else
            funConnect = gbytUpErrCode
        End If

    End Function

    ''' <summary>
    ''' Sends one 9-byte command: length 5, checksum at index 7, the value 3 at index 8. There is no
    ''' retry: a bad reply or checksum ends the step with &amp;H22, shown as error 34, and a bad
    ''' checksum sets UPERR_CheckSum.
    ''' </summary>
    Private Function funFreqSet() As Byte

        If gintLanguage = &H411S Then
            txtProcess.Text = gstrProcessStr & Chr(13) & Chr(10) & "クロック設定開始"
        Else
            txtProcess.Text = gstrProcessStr & Chr(13) & Chr(10) & "Clock setting started"
        End If
        Application.DoEvents()

        funFreqSet = 0
        gbytErrStatus = 0
        gbytRetryCount = 0

        ' Nine-byte frame: SOH, length, command, four fixed values at 3 to 6, then the checksum
        ' and ETX.
        ReDim gbytSendData(8)
        ReDim gbytRecvData(4)

        gbytSendData(0) = SOH
        gbytSendData(1) = LEN_OscillatingFrequencySet
        gbytSendData(2) = COM_OscillatingFrequencySet
        gbytSendData(3) = 4
        gbytSendData(4) = 9
        gbytSendData(5) = 1
        gbytSendData(6) = 4

        gbytSendData(gbytSendData(1) + 2) = cFunc.funUpSumCheck(gbytSendData)
        gbytSendData(gbytSendData(1) + 3) = ETX

        gbytCommStatus = COMM_SEND

        tmrComm.Interval = 3000
        spComm.ReceivedBytesThreshold = STS_FRAME_LEN

        Do Until (gbytCommStatus = COMM_NONE) Or (gbytCommStatus = COMM_ERR) Or (gbytCommStatus = COMM_STOP)

            Select Case gbytCommStatus

                Case COMM_SEND
                    lblStatus02.Text = "OFS SEND"
                    gbytSendKind = COMM_KIND_COM
                    ' Each write in the loader loops comes after a 1 ms pause.
                    Thread.Sleep(1)
                    spComm.Write(gbytSendData, 0, 9)
                    gbytCommStatus = COMM_WAIT
                    tmrComm.Enabled = True
                Case COMM_RECV

                    Dim bytCheck As Byte

                    lblStatus02.Text = "OFS RECV"

                    bytCheck = cFunc.funUpSumCheck(gbytRecvData)
                    If bytCheck = gbytRecvData(gbytRecvData(1) + 2) Then
                        If gbytRecvData(2) = RES_ACK Then
                            gbytCommStatus = COMM_NONE
                        Else
                            ' A rejection returns the device's own status byte as the error, while
                            ' a corrupt reply returns UPERR_CheckSum.
                            gbytErrStatus = gbytRecvData(2)
                            gbytCommStatus = COMM_ERR
                            gbytProcessErr = &H22S
                        End If
                    Else
                        gbytErrStatus = UPERR_CheckSum
                        gbytCommStatus = COMM_ERR
                        gbytProcessErr = &H22S
                    End If

            End Select

            Application.DoEvents()

        Loop

        If gbytErrStatus = 0 Then

            If gintLanguage = &H411S Then
                txtProcess.Text = gstrProcessStr & Chr(13) & Chr(10) & "クロック設定完了"
            Else
                txtProcess.Text = gstrProcessStr & Chr(13) & Chr(10) & "Clock setting completed"
            End If
            Application.DoEvents()
            gstrProcessStr = txtProcess.Text

        End If

        If gbytUpErrCode = 0 Then
            funFreqSet = gbytErrStatus
        Else
            funFreqSet = gbytUpErrCode
        End If

    End Function

    ''' <summary>
    ''' Switches the loader link to the rate chosen in cmbUpBaudRate. It sends the rate command at
    ''' the current rate, waits 1.5 s, changes spComm.BaudRate, then repeats the Reset command at
    ''' the new rate until it is acknowledged, with the same 16-retry limit as funConnect.
    ''' </summary>
    Private Function funBaudrateSet() As Byte

        If gintLanguage = &H411S Then
            txtProcess.Text = gstrProcessStr & Chr(13) & Chr(10) & "書き込みボーレート設定開始"
        Else
            txtProcess.Text = gstrProcessStr & Chr(13) & Chr(10) & "Baud rate setting started"
        End If
        Application.DoEvents()

        ' The error status and the retry count are not reset here. They are 0 on entry, because
        ' funFreqSet clears both, never raises the count, and returns 0 only when gbytErrStatus
        ' stayed 0.
        ReDim gbytSendData(5)
        ReDim gbytRecvData(4)

        gbytSendData(0) = SOH
        gbytSendData(1) = LEN_BaudRateSet
        gbytSendData(2) = COM_BaudRateSet
        ' The device is sent the combo index plus BAUD_9600, so the item order in cmbUpBaudRate is
        ' part of the exchange. Selecting 38400 (index 3) sends BAUD_38400, and inserting or
        ' reordering items changes the value sent for every later entry.
        gbytSendData(3) = cmbUpBaudRate.SelectedIndex + BAUD_9600
        gbytSendData(gbytSendData(1) + 2) = cFunc.funUpSumCheck(gbytSendData)
        gbytSendData(gbytSendData(1) + 3) = ETX
        gbytCommStatus = COMM_SEND
        gbytSendKind = COMM_KIND_COM

        spComm.ReceivedBytesThreshold = STS_FRAME_LEN
        Thread.Sleep(1)
        ' The rate command is written once, with no reply loop.
        spComm.Write(gbytSendData, 0, 6)

        ' Any reply to the rate command that arrives during the 1.5 s pause is dropped: the buffer
        ' is reallocated and the state set to COMM_SEND below before anything reads it. Only the
        ' Reset reply at the new rate decides success.
        gbytCommStatus = COMM_WAIT
        Thread.Sleep(1500)
        ' The combo text is converted to an integer rate, so every item in cmbUpBaudRate must be a
        ' plain number.
        spComm.BaudRate = cmbUpBaudRate.Text

        ReDim gbytSendData(4)
        ReDim gbytRecvData(4)

        gbytSendData(0) = SOH
        gbytSendData(1) = LEN_Reset
        gbytSendData(2) = COM_Reset
        gbytSendData(gbytSendData(1) + 2) = cFunc.funUpSumCheck(gbytSendData)
        gbytSendData(gbytSendData(1) + 3) = ETX
        gbytCommStatus = COMM_SEND

        tmrComm.Interval = 3000
        spComm.ReceivedBytesThreshold = STS_FRAME_LEN

        Do Until (gbytCommStatus = COMM_NONE) Or (gbytCommStatus = COMM_ERR) Or (gbytCommStatus = COMM_STOP)
            Select Case gbytCommStatus
                Case COMM_SEND
                    lblStatus02.Text = "BAUDRATE SEND"
                    gbytSendKind = COMM_KIND_COM
                    Thread.Sleep(1)
                    spComm.Write(gbytSendData, 0, 5)
                    gbytCommStatus = COMM_WAIT
                    tmrComm.Enabled = True
                Case COMM_RECV
                    Dim bytCheck As Byte

                    lblStatus02.Text = "BAUDRATE RECV"

                    bytCheck = cFunc.funUpSumCheck(gbytRecvData)
                    If bytCheck = gbytRecvData(gbytRecvData(1) + 2) Then
                        If gbytRecvData(2) = RES_ACK Then
                            gbytCommStatus = COMM_NONE
                        Else
                            If gbytRetryCount < 16 Then                             'RETRY処理
                                gbytCommStatus = COMM_SEND
                                gbytRetryCount = gbytRetryCount + 1                 'リトライカウントのインクリメント
                            Else
                                gbytErrStatus = UPERR_SendRetryOver
                                gbytCommStatus = COMM_ERR
                                gbytProcessErr = &H20S
                            End If
                        End If
                    Else
                        If gbytRetryCount < 16 Then                             'RETRY処理
                            gbytCommStatus = COMM_SEND
                            gbytRetryCount = gbytRetryCount + 1                 'リトライカウントのインクリメント
                        Else
                            gbytErrStatus = UPERR_SendRetryOver
                            gbytCommStatus = COMM_ERR
                            gbytProcessErr = &H20S
                        End If
                    End If
            End Select

            Application.DoEvents()

        Loop

        If gbytErrStatus = 0 Then

            If gintLanguage = &H411S Then
                txtProcess.Text = gstrProcessStr & Chr(13) & Chr(10) & "書き込みボーレート設定完了"
            Else
                txtProcess.Text = gstrProcessStr & Chr(13) & Chr(10) & "Baud rate setting completed"
            End If
            Application.DoEvents()

            gstrProcessStr = txtProcess.Text

        End If

        If gbytUpErrCode = 0 Then
            funBaudrateSet = gbytErrStatus
        Else
            funBaudrateSet = gbytUpErrCode
        End If

    End Function

    ''' <summary>
    ''' Sends the erase command once and waits for its status reply. A rejection or a bad checksum
    ''' fails with error 35 (&amp;H23); there is no retry.
    ''' </summary>
    Private Function funChipErase() As Byte

        If gintLanguage = &H411S Then
            txtProcess.Text = gstrProcessStr & Chr(13) & Chr(10) & "旧ファームウェア消去開始"
        Else
            txtProcess.Text = gstrProcessStr & Chr(13) & Chr(10) & "Erasing the old firmware started"
        End If
        Application.DoEvents()

        funChipErase = 0
        gbytErrStatus = 0
        gbytRetryCount = 0

        ReDim gbytSendData(4)
        ReDim gbytRecvData(4)

        gbytSendData(0) = SOH
        gbytSendData(1) = LEN_ChipErase
        gbytSendData(2) = COM_ChipErase
        gbytSendData(gbytSendData(1) + 2) = cFunc.funUpSumCheck(gbytSendData)
        gbytSendData(gbytSendData(1) + 3) = ETX
        gbytCommStatus = COMM_SEND

        ' &HFFFF gives the erase 65535 ms, about 65 s, to reply, far longer than the 3000 ms of
        ' the other commands.
        tmrComm.Interval = &HFFFF
        spComm.ReceivedBytesThreshold = STS_FRAME_LEN

        Do Until (gbytCommStatus = COMM_NONE) Or (gbytCommStatus = COMM_ERR) Or (gbytCommStatus = COMM_STOP)

            Select Case gbytCommStatus
                Case COMM_SEND
                    lblStatus02.Text = "CHIP ERASE SEND"
                    gbytSendKind = COMM_KIND_COM
                    Thread.Sleep(1)
                    spComm.Write(gbytSendData, 0, 5)
                    gbytCommStatus = COMM_WAIT
                    tmrComm.Enabled = True
                Case COMM_RECV
                    tmrComm.Enabled = False

                    Dim bytCheck As Byte

                    lblStatus02.Text = "CHIP ERASE RECV"

                    bytCheck = cFunc.funUpSumCheck(gbytRecvData)
                    If bytCheck = gbytRecvData(gbytRecvData(1) + 2) Then
                        If gbytRecvData(2) = RES_ACK Then
                            gbytCommStatus = COMM_NONE
                        Else
                            ' As in funFreqSet, a rejection returns the device's status byte and a
                            ' corrupt reply returns UPERR_CheckSum.
                            gbytErrStatus = gbytRecvData(2)
                            gbytCommStatus = COMM_ERR
                            gbytProcessErr = &H23S
                        End If
                    Else
                        gbytErrStatus = UPERR_CheckSum
                        gbytCommStatus = COMM_ERR
                        gbytProcessErr = &H23S
                    End If
            End Select

            Application.DoEvents()

        Loop

        If gbytErrStatus = 0 Then

            If gintLanguage = &H411S Then
                txtProcess.Text = gstrProcessStr & Chr(13) & Chr(10) & "旧ファームウェア消去完了"
            Else
                txtProcess.Text = gstrProcessStr & Chr(13) & Chr(10) & "Erasing the old firmware completed"
            End If
            Application.DoEvents()
            gstrProcessStr = txtProcess.Text

        End If

        If gbytUpErrCode = 0 Then
            funChipErase = gbytErrStatus
        Else
            funChipErase = gbytUpErrCode
        End If

    End Function

    ''' <summary>
    ''' Writes the image: one write command, then 512 data frames of 256 bytes, each acknowledged
    ''' before the next is sent. A failed write command or data frame sets &amp;H24, shown as error
    ''' 36.
    ''' </summary>
    Private Function funWrite() As Byte

        If gintLanguage = &H411S Then
            txtProcess.Text = gstrProcessStr & Chr(13) & Chr(10) & "新ファームウェア書き込み開始"
        Else
            txtProcess.Text = gstrProcessStr & Chr(13) & Chr(10) & "Writing new firmware started"
        End If
        Application.DoEvents()

        ' The write command is 11 bytes with fixed values at 3 to 8. gbytErrStatus is not reset
        ' and is 0 from the successful erase.
        ReDim gbytSendData(10)
        ReDim gbytRecvData(4)

        gbytSendData(0) = SOH
        gbytSendData(1) = LEN_Programming
        gbytSendData(2) = COM_Programming
        gbytSendData(3) = 0
        gbytSendData(4) = 0
        gbytSendData(5) = 0
        gbytSendData(6) = 1
        gbytSendData(7) = 255
        gbytSendData(8) = 255
        gbytSendData(gbytSendData(1) + 2) = cFunc.funUpSumCheck(gbytSendData)
        gbytSendData(gbytSendData(1) + 3) = ETX
        gbytCommStatus = COMM_SEND

        tmrComm.Interval = 3000
        spComm.ReceivedBytesThreshold = STS_FRAME_LEN

        Do Until (gbytCommStatus = COMM_NONE) Or (gbytCommStatus = COMM_ERR)

            Select Case gbytCommStatus

                Case COMM_SEND
                    lblStatus02.Text = "WRITE CMD SEND"
                    gbytSendKind = COMM_KIND_COM
                    Thread.Sleep(1)
                    spComm.Write(gbytSendData, 0, 11)
                    gbytCommStatus = COMM_WAIT
                    tmrComm.Enabled = True
                Case COMM_RECV

                    Dim bytCheck As Byte

                    lblStatus02.Text = "WRITE CMD RECV"
                    bytCheck = cFunc.funUpSumCheck(gbytRecvData)
                    If bytCheck = gbytRecvData(gbytRecvData(1) + 2) Then
                        If gbytRecvData(2) = RES_ACK Then
                            gbytCommStatus = COMM_NONE
                        Else
                            gbytErrStatus = gbytRecvData(2)
                            gbytCommStatus = COMM_ERR
                            gbytProcessErr = &H24S
                        End If
                    Else
                        gbytErrStatus = UPERR_CheckSum
                        gbytCommStatus = COMM_ERR
                        gbytProcessErr = &H24S
                    End If

            End Select

            Application.DoEvents()

        Loop

        ' The data blocks follow only if the command was acknowledged. A timeout or a rejection
        ' leaves COMM_ERR, and the block loop is skipped.
        If gbytCommStatus = COMM_NONE Then

            Dim intK As Integer
            Dim intL As Integer

            Do While gbytCommStatus = COMM_NONE

                ' intK is a new local Integer, so it starts at 0, and it is the block index into
                ' gbytBinData. prgProcess.Maximum is still BLOCK_MAX from funHexRead, so the bar
                ' fills as blocks go out.
                prgProcess.Value = intK

                If gintLanguage = &H411S Then
                    txtProcess.Text = gstrProcessStr & Chr(13) & Chr(10) & "新ファームウェア書き込み中 " & intK & " Block"
                Else
                    txtProcess.Text = gstrProcessStr & Chr(13) & Chr(10) & "Now writing new firmware " & intK & " Block"
                End If

                ' The 260-byte frame is rebuilt for every block, and the reply buffer is six
                ' bytes.
                ReDim gbytSendData(259)
                ReDim gbytRecvData(5)
                gbytSendData(0) = STX
                gbytSendData(1) = LEN_Data

                ' Block intK of the image fills bytes 2 to 257.
                For intL = 0 To 255
                    gbytSendData(2 + intL) = gbytBinData(intK, intL)
                Next

                ' Data frame layout: byte 0 is STX and byte 1 is LEN_Data (0), with image bytes at
                ' 2 to 257, the checksum from funUpSumCheckD at 258 and the trailer at 259, 260
                ' bytes in all. The trailer is ETX on the last block and ETB on every other block.
                gbytSendData(258) = cFunc.funUpSumCheckD(gbytSendData)
                If intK = BLOCK_MAX - 1 Then
                    gbytSendData(259) = ETX
                Else
                    gbytSendData(259) = ETB
                End If

                gbytCommStatus = COMM_SEND
                ' Each block has 318 ms for its 6-byte reply, and bytes 2 and 3 must both be
                ' RES_ACK.
                tmrComm.Interval = 318
                spComm.ReceivedBytesThreshold = DAT_FRAME_LEN

                Do Until (gbytCommStatus = COMM_NONE) Or (gbytCommStatus = COMM_ERR) Or (gbytCommStatus = COMM_STOP)

                    Select Case gbytCommStatus

                        Case COMM_SEND
                            lblStatus02.Text = "WRITE DATA SEND"
                            gbytSendKind = COMM_KIND_DATA
                            Thread.Sleep(1)
                            spComm.Write(gbytSendData, 0, 260)
                            gbytCommStatus = COMM_WAIT
                            tmrComm.Enabled = True
                        Case COMM_RECV

                            Dim bytCheck As Byte

                            ' The timer stops as soon as a reply is handled; it is started again
                            ' only for the extra reply after the last block.
                            tmrComm.Enabled = False
                            lblStatus02.Text = "WRITE DATA RECV"
                            bytCheck = cFunc.funUpSumCheck(gbytRecvData)
                            If bytCheck = gbytRecvData(gbytRecvData(1) + 2) Then
                                If gbytRecvData(2) = RES_ACK Then
                                    ' The receive threshold tells apart the two replies to the
                                    ' last block. It is DAT_FRAME_LEN while waiting for the data
                                    ' reply and STS_FRAME_LEN for the extra reply that follows it.
                                    If spComm.ReceivedBytesThreshold = DAT_FRAME_LEN Then
                                        If gbytRecvData(3) = RES_ACK Then
                                            If intK = BLOCK_MAX - 1 Then
                                                ' After the data reply to the last block, one more
                                                ' 5-byte reply is expected. The buffer and threshold
                                                ' are resized for it, and it gets &H440 = 1088 ms.
                                                ' When it arrives with byte 2 = RES_ACK, the
                                                ' threshold is already STS_FRAME_LEN, so the Else
                                                ' branch below ends the block with COMM_NONE.
                                                ReDim gbytRecvData(4)
                                                spComm.ReceivedBytesThreshold = STS_FRAME_LEN
                                                tmrComm.Interval = &H440S
                                                tmrComm.Enabled = True
                                                gbytCommStatus = COMM_WAIT

                                            Else
                                                ' Each block before the last is done after one
                                                ' reply.
                                                gbytCommStatus = COMM_NONE
                                            End If
                                        Else
                                            gbytErrStatus = gbytRecvData(2)
                                            gbytCommStatus = COMM_ERR
                                            gbytProcessErr = &H24S
                                        End If
                                    Else
                                        gbytCommStatus = COMM_NONE
                                    End If
                                Else
                                    gbytErrStatus = gbytRecvData(2)
                                    gbytCommStatus = COMM_ERR
                                    gbytProcessErr = &H24S
                                End If
                            Else
                                gbytErrStatus = UPERR_CheckSum
                                gbytCommStatus = COMM_ERR
                                gbytProcessErr = &H24S
                            End If
                    End Select
                    Application.DoEvents()
                Loop
                ' A failed block leaves COMM_ERR, which ends the outer loop with gbytErrStatus
                ' set; a single block is never retried.
                If gbytCommStatus = COMM_NONE Then
                    intK = intK + 1
                    ' BLOCK_MAX blocks match those loaded by funHexRead. COMM_END ends the outer
                    ' loop with gbytErrStatus still 0.
                    If intK = BLOCK_MAX Then
                        gbytCommStatus = COMM_END
                    End If
                End If
            Loop
        End If

        If gbytErrStatus = 0 Then

            If gintLanguage = &H411S Then
                txtProcess.Text = gstrProcessStr & Chr(13) & Chr(10) & "新ファームウェア書き込み完了"
            Else
                txtProcess.Text = gstrProcessStr & Chr(13) & Chr(10) & "Writing new firmware completed"
            End If
            Application.DoEvents()
            gstrProcessStr = txtProcess.Text

        End If

        If gbytUpErrCode = 0 Then
            funWrite = gbytErrStatus
        Else
            funWrite = gbytUpErrCode
        End If

    End Function

    ''' <summary>
    ''' Runs the verify: a verify command, then the BLOCK_MAX image blocks in the same framing as
    ''' funWrite, each answered by a six-byte reply whose bytes 2 and 3 must both be RES_ACK. Any
    ''' failure is error 37 (&amp;H25), and there are no retries.
    ''' </summary>
    Private Function funVerify() As Byte

        If gintLanguage = &H411S Then
            txtProcess.Text = gstrProcessStr & Chr(13) & Chr(10) & "ベリファイ開始"
        Else
            txtProcess.Text = gstrProcessStr & Chr(13) & Chr(10) & "Verifying started"
        End If
        Application.DoEvents()

        ReDim gbytSendData(10)
        ReDim gbytRecvData(4)

        gbytSendData(0) = SOH
        gbytSendData(1) = LEN_Verify
        gbytSendData(2) = COM_Verify
        gbytSendData(3) = 0
        gbytSendData(4) = 0
        gbytSendData(5) = 0
        gbytSendData(6) = 1
        gbytSendData(7) = 255
        gbytSendData(8) = 255
        gbytSendData(gbytSendData(1) + 2) = cFunc.funUpSumCheck(gbytSendData)
        gbytSendData(gbytSendData(1) + 3) = ETX
        gbytCommStatus = COMM_SEND

        tmrComm.Interval = 3000
        spComm.ReceivedBytesThreshold = STS_FRAME_LEN

        Do Until (gbytCommStatus = COMM_NONE) Or (gbytCommStatus = COMM_ERR) Or (gbytCommStatus = COMM_STOP)
            Select Case gbytCommStatus
                Case COMM_SEND
                    lblStatus02.Text = "VERIFY CMD SEND"
                    gbytSendKind = COMM_KIND_COM
                    Thread.Sleep(1)
                    spComm.Write(gbytSendData, 0, 11)
                    gbytCommStatus = COMM_WAIT
                    tmrComm.Enabled = True
                Case COMM_RECV

                    Dim bytCheck As Byte

                    tmrComm.Enabled = False
                    lblStatus02.Text = "VERIFY CMD RECV"
                    bytCheck = cFunc.funUpSumCheck(gbytRecvData)
                    If bytCheck = gbytRecvData(gbytRecvData(1) + 2) Then
                        If gbytRecvData(2) = RES_ACK Then
                            gbytCommStatus = COMM_NONE
                        Else
                            gbytErrStatus = gbytRecvData(2)
                            gbytCommStatus = COMM_ERR
                            gbytProcessErr = &H25S
                        End If
                    Else
                        gbytErrStatus = UPERR_CheckSum
                        gbytCommStatus = COMM_ERR
                        gbytProcessErr = &H25S
                    End If
            End Select
            Application.DoEvents()
        Loop

        If gbytCommStatus = COMM_NONE Then

            Dim intK As Integer
            Dim intL As Integer

            ' The block frames are built exactly as in funWrite, trailer and checksum included.
            intK = 0
            Do While gbytCommStatus = COMM_NONE

                prgProcess.Value = intK

                If gintLanguage = &H411S Then
                    txtProcess.Text = gstrProcessStr & Chr(13) & Chr(10) & "ベリファイ中 " & intK & " Block"
                Else
                    txtProcess.Text = gstrProcessStr & Chr(13) & Chr(10) & "Now verifying " & intK & " Block"
                End If

                ReDim gbytSendData(259)
                ReDim gbytRecvData(5)
                gbytSendData(0) = STX
                gbytSendData(1) = LEN_Data

                For intL = 0 To 255
                    gbytSendData(2 + intL) = gbytBinData(intK, intL)
                Next intL

                gbytSendData(258) = cFunc.funUpSumCheckD(gbytSendData)
                If intK = BLOCK_MAX - 1 Then
                    gbytSendData(259) = ETX
                Else
                    gbytSendData(259) = ETB
                End If

                gbytCommStatus = COMM_SEND
                ' Each verify block has 100 ms for its reply, against 318 ms for a write block. A
                ' late reply fails the whole verify through subFirmUpdateInt, with error 33.
                tmrComm.Interval = 100
                spComm.ReceivedBytesThreshold = DAT_FRAME_LEN
                Do Until (gbytCommStatus = COMM_NONE) Or (gbytCommStatus = COMM_ERR) Or (gbytCommStatus = COMM_STOP)

                    Select Case gbytCommStatus

                        Case COMM_SEND
                            lblStatus02.Text = "VERIFY DATA SEND"
                            gbytSendKind = COMM_KIND_DATA
                            Thread.Sleep(1)
                            spComm.Write(gbytSendData, 0, 260)
                            gbytCommStatus = COMM_WAIT
                            tmrComm.Enabled = True
                        Case COMM_RECV

                            Dim bytCheck As Byte

                            tmrComm.Enabled = False
                            lblStatus02.Text = "VERIFY DATA RECV"
                            bytCheck = cFunc.funUpSumCheck(gbytRecvData)
                            If bytCheck = gbytRecvData(gbytRecvData(1) + 2) Then
                                If gbytRecvData(2) = RES_ACK Then
                                    If gbytRecvData(3) = RES_ACK Then
                                        gbytCommStatus = COMM_NONE
                                    Else
                                        gbytErrStatus = gbytRecvData(2)
                                        gbytCommStatus = COMM_ERR
                                        gbytProcessErr = &H25S
                                    End If
                                Else
                                    gbytErrStatus = gbytRecvData(2)
                                    gbytCommStatus = COMM_ERR
                                    gbytProcessErr = &H25S
                                End If
                            Else
                                gbytErrStatus = UPERR_CheckSum
                                gbytCommStatus = COMM_ERR
                                gbytProcessErr = &H25S
                            End If
                    End Select
                    Application.DoEvents()
                Loop

                If gbytCommStatus = COMM_NONE Then
                    intK = intK + 1
                    If intK = BLOCK_MAX Then
                        gbytCommStatus = COMM_END
                    End If
                End If

            Loop

            ' The loop leaves COMM_END or COMM_ERR; the status is set back to COMM_NONE, and the
            ' result comes from gbytErrStatus.
            gbytCommStatus = COMM_NONE

        End If

        If gbytErrStatus = 0 Then
            If gintLanguage = &H411S Then
                txtProcess.Text = gstrProcessStr & Chr(13) & Chr(10) & "ベリファイ完了"
            Else
                txtProcess.Text = gstrProcessStr & Chr(13) & Chr(10) & "Verifying completed"
            End If
            Application.DoEvents()
            gstrProcessStr = txtProcess.Text
        End If

        If gbytUpErrCode = 0 Then
            funVerify = gbytErrStatus
        Else
            funVerify = gbytUpErrCode
        End If

    End Function

    ''' <summary>
    ''' Final setting, run before the verify: a command frame with two zero bytes, then a six-byte
    ''' data frame that draws two replies. Any failure is error 34 (&amp;H22), with no retry.
    ''' </summary>
    Private Function funSecurity() As Byte

        If gintLanguage = &H411S Then
            txtProcess.Text = gstrProcessStr & Chr(13) & Chr(10) & "最終設定開始"
        Else
            txtProcess.Text = gstrProcessStr & Chr(13) & Chr(10) & "Final setting started"
        End If
        Application.DoEvents()

        ' The command frame is written as 7 bytes, with zeros at 3 and 4.
        ReDim gbytSendData(6)
        ReDim gbytRecvData(4)

        gbytSendData(0) = SOH
        gbytSendData(1) = LEN_SecuritySet
        gbytSendData(2) = COM_SecuritySet
        gbytSendData(3) = 0
        gbytSendData(4) = 0
        gbytSendData(gbytSendData(1) + 2) = cFunc.funUpSumCheck(gbytSendData)
        gbytSendData(gbytSendData(1) + 3) = ETX
        gbytCommStatus = COMM_SEND

        tmrComm.Interval = 3000
        spComm.ReceivedBytesThreshold = STS_FRAME_LEN

        Do Until (gbytCommStatus = COMM_NONE) Or (gbytCommStatus = COMM_ERR) Or (gbytCommStatus = COMM_STOP)
            Select Case gbytCommStatus
                Case COMM_SEND
                    lblStatus02.Text = "SECURITY SET btn SEND"
                    gbytSendKind = COMM_KIND_COM
                    Thread.Sleep(1)
                    spComm.Write(gbytSendData, 0, 7)
                    gbytCommStatus = COMM_WAIT
                    tmrComm.Enabled = True
                Case COMM_RECV

                    Dim bytCheck As Byte

                    tmrComm.Enabled = False

                    lblStatus02.Text = "SECURITY SET btn RECV"
                    bytCheck = cFunc.funUpSumCheck(gbytRecvData)
                    If bytCheck = gbytRecvData(gbytRecvData(1) + 2) Then
                        If gbytRecvData(2) = RES_ACK Then
                            gbytCommStatus = COMM_NONE
                        Else
                            gbytErrStatus = gbytRecvData(2)
                            gbytCommStatus = COMM_ERR
                            gbytProcessErr = &H22S
                        End If
                    Else
                        gbytErrStatus = UPERR_CheckSum
                        gbytCommStatus = COMM_ERR
                        gbytProcessErr = &H22S
                    End If
            End Select

            Application.DoEvents()
        Loop

        ReDim gbytSendData(5)
        ReDim gbytRecvData(4)

        ' Data frame: STX, length 2, &HF7 and 0, the checksum at index 4 (2 + 2) and ETX at 5, six
        ' bytes in all.
        gbytSendData(0) = STX
        gbytSendData(1) = 2
        gbytSendData(2) = &HF7S
        gbytSendData(3) = 0
        gbytSendData(gbytSendData(1) + 2) = cFunc.funUpSumCheck(gbytSendData)
        gbytSendData(gbytSendData(1) + 3) = ETX

        Dim intFirst As Integer = 0
        ' The data frame goes out only once the command was accepted.
        If gbytCommStatus = COMM_NONE Then
            gbytCommStatus = COMM_SEND
        End If
        ' 4162 ms for the first reply. After that reply is acknowledged, the timer restarts with
        ' &H1061 = 4193 ms for the second.
        tmrComm.Interval = 4162
        spComm.ReceivedBytesThreshold = STS_FRAME_LEN
        ' If the command failed, gbytCommStatus is still COMM_ERR, this loop ends at once, and the
        ' gbytErrStatus from the command is returned.
        Do Until (gbytCommStatus = COMM_NONE) Or (gbytCommStatus = COMM_ERR) Or (gbytCommStatus = COMM_STOP)
            Select Case gbytCommStatus
                Case COMM_SEND
                    lblStatus02.Text = "SECURITY SET DATA SEND"
                    gbytSendKind = COMM_KIND_DATA
                    Thread.Sleep(1)
                    spComm.Write(gbytSendData, 0, 6)
                    gbytCommStatus = COMM_WAIT
                    tmrComm.Enabled = True
                Case COMM_RECV

                    Dim bytCheck As Byte

                    tmrComm.Enabled = False

                    ' intFirst tells the two replies apart: 0 for the first, which only restarts
                    ' the wait, and 1 for the second, which finishes the stage.
                    If intFirst = 0 Then
                        intFirst = 1
                        lblStatus02.Text = "SECURITY SET DATA RECV1"
                        bytCheck = cFunc.funUpSumCheck(gbytRecvData)
                        If bytCheck = gbytRecvData(gbytRecvData(1) + 2) Then
                            If gbytRecvData(2) = RES_ACK Then
                                tmrComm.Enabled = False
                                tmrComm.Interval = &H1061S
                                tmrComm.Enabled = True
                                gbytCommStatus = COMM_WAIT
                            Else
                                gbytErrStatus = gbytRecvData(2)
                                gbytCommStatus = COMM_ERR
                                gbytProcessErr = &H22S
                            End If
                        Else
                            gbytErrStatus = UPERR_CheckSum
                            gbytCommStatus = COMM_ERR
                            gbytProcessErr = &H22S
                        End If
                    Else
                        lblStatus02.Text = "SECURITY SET DATA RECV2"
                        bytCheck = cFunc.funUpSumCheck(gbytRecvData)
                        If bytCheck = gbytRecvData(gbytRecvData(1) + 2) Then
                            If gbytRecvData(2) = RES_ACK Then
                                gbytCommStatus = COMM_NONE
                            Else
                                gbytErrStatus = gbytRecvData(2)
                                gbytCommStatus = COMM_ERR
                                gbytProcessErr = &H22S
                            End If
                        Else
                            gbytErrStatus = UPERR_CheckSum
                            gbytCommStatus = COMM_ERR
                            gbytProcessErr = &H22S
                        End If
                    End If
            End Select

            Application.DoEvents()
        Loop

        If gbytErrStatus = 0 Then

            If gintLanguage = &H411S Then
                txtProcess.Text = gstrProcessStr & Chr(13) & Chr(10) & "最終設定完了"
            Else
                txtProcess.Text = gstrProcessStr & Chr(13) & Chr(10) & "Final setting completed"
            End If
            Application.DoEvents()
            gstrProcessStr = txtProcess.Text
        End If

        If gbytUpErrCode = 0 Then
            funSecurity = gbytErrStatus
        Else
            funSecurity = gbytUpErrCode
        End If

    End Function

    ''' <summary>
    ''' Shows a message for the loader status in gbytUpErrCode, in the form's language. UPERR_NONE
    ''' shows nothing, and a value not listed gets the unknown-error text. It reports the raw loader
    ''' code, whereas subProcessError shows the step-level gbytProcessErr.
    ''' </summary>
    Private Sub subErrDisp()

        If gintLanguage = &H411S Then
            Select Case gbytUpErrCode
                Case UPERR_NONE
                Case UPERR_File
                    MsgBox("BINファイルが開けません。", MsgBoxStyle.OkOnly, "Error")
                Case UPERR_SendTimeOut
                    MsgBox("送信タイムアウトしました。", MsgBoxStyle.OkOnly, "Error")
                Case UPERR_SendRetryOver
                    MsgBox("送信リトライ回数が16回を超えました。", MsgBoxStyle.OkOnly, "Error")
                Case UPERR_RecvTimeOut
                    MsgBox("受信タイムアウトしました。", MsgBoxStyle.OkOnly, "Error")
                Case UPERR_RecvRetryOver
                    MsgBox("受信リトライ回数が16回を超えました。", MsgBoxStyle.OkOnly, "Error")
                Case UPERR_CheckSum
                    MsgBox("チェック・サム値が異常です。", MsgBoxStyle.OkOnly, "Error")
                Case UPERR_NACK
                    MsgBox("正しいACK返答がありません。", MsgBoxStyle.OkOnly, "Error")
                Case UPERR_Parameter
                    MsgBox("パラメータが異常です。", MsgBoxStyle.OkOnly, "Error")
                Case UPERR_Protect
                    MsgBox("書込み禁止です。", MsgBoxStyle.OkOnly, "Error")
                Case UPERR_FLMD
                    MsgBox("書き込みエラー（FLMD）が発生しました。", MsgBoxStyle.OkOnly, "Error")
                Case UPERR_MRG10
                    MsgBox("消去エラー（MRG10）が発生しました。", MsgBoxStyle.OkOnly, "Error")
                Case UPERR_MRG11
                    MsgBox("内部書き込みエラー（MRG11）が発生しました。", MsgBoxStyle.OkOnly, "Error")
                Case UPERR_Verify
                    MsgBox("ベリファイで異常が見つかりました。", MsgBoxStyle.OkOnly, "Error")
                Case UPERR_DataFrame
                    MsgBox("データ・フレームに異常がありました。", MsgBoxStyle.OkOnly, "Error")
                Case UPERR_CommPort
                    MsgBox("通信ポート・エラーです。", MsgBoxStyle.OkOnly, "Error")
                Case UPERR_Connect
                    MsgBox("システムの電源投入を確認できませんでした", MsgBoxStyle.OkOnly, "Error")
                Case UPERR_Stop
                    MsgBox("書き込みを中止しました。", MsgBoxStyle.OkOnly, "Error")
                Case Else
                    MsgBox("不明なエラーが発生しました。", MsgBoxStyle.OkOnly, "Error")
            End Select

        Else

            ' The English branch has the same cases in the same order as the Japanese branch, so a
            ' new code must be added to both.
            Select Case gbytUpErrCode
                Case UPERR_NONE
                Case UPERR_File
                    MsgBox("BIN file can not be opened.", MsgBoxStyle.OkOnly, "Error")
                Case UPERR_SendTimeOut
                    MsgBox("Sending ended: Send timeout.", MsgBoxStyle.OkOnly, "Error")
                Case UPERR_SendRetryOver
                    MsgBox("The number of Send Retry counts over 16 times.", MsgBoxStyle.OkOnly, "Error")
                Case UPERR_RecvTimeOut
                    MsgBox("Receiving ended: Receive timeout.", MsgBoxStyle.OkOnly, "Error")
                Case UPERR_RecvRetryOver
                    MsgBox("The number of Receive Retry counts over 16 times.", MsgBoxStyle.OkOnly, "Error")
                Case UPERR_CheckSum
                    MsgBox("Checksum value failure found.", MsgBoxStyle.OkOnly, "Error")
                Case UPERR_NACK
                    MsgBox("The correct ACK reply can not be found.", MsgBoxStyle.OkOnly, "Error")
                Case UPERR_Parameter
                    MsgBox("Parameter failure found.", MsgBoxStyle.OkOnly, "Error")
                Case UPERR_Protect
                    MsgBox("Writing is inhibited.", MsgBoxStyle.OkOnly, "Error")
                Case UPERR_FLMD
                    MsgBox("Writing error <FLMD> occurs.", MsgBoxStyle.OkOnly, "Error")
                Case UPERR_MRG10
                    MsgBox("Erasing error <MRG10> occurs.", MsgBoxStyle.OkOnly, "Error")
                Case UPERR_MRG11
                    MsgBox("Internal writing error <MRG11> occurs.", MsgBoxStyle.OkOnly, "Error")
                Case UPERR_Verify
                    MsgBox("The verifying failure has been found.", MsgBoxStyle.OkOnly, "Error")
                Case UPERR_DataFrame
                    MsgBox("Data frame failure has been found.", MsgBoxStyle.OkOnly, "Error")
                Case UPERR_CommPort
                    MsgBox("The communication port error occurs.", MsgBoxStyle.OkOnly, "Error")
                Case UPERR_Connect
                    MsgBox("The system power-on can not be detected.", MsgBoxStyle.OkOnly, "Error")
                Case UPERR_Stop
                    MsgBox("Writing has been stopped.", MsgBoxStyle.OkOnly, "Error")
                Case Else
                    MsgBox("The unknown error occurs.", MsgBoxStyle.OkOnly, "Error")
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Runs on the DataReceived thread during step 5. It takes the reply into gbytRecvData, drops
    ''' any further bytes and sets COMM_RECV for the waiting loop.
    ''' </summary>
    Private Sub subFirmUpdateComm()

        ' The timer is stopped before the status changes, so the wait for this reply ends here.
        tmrComm.Enabled = False
        ' The number of bytes read comes from the buffer size that the waiting stage set with
        ' ReDim, so each stage's ReDim decides how much of the reply is taken.
        spComm.Read(gbytRecvData, 0, UBound(gbytRecvData))
        ' Bytes beyond that count are discarded, so the next reply starts from an empty input
        ' buffer.
        spComm.DiscardInBuffer()
        gbytCommStatus = COMM_RECV

    End Sub

    ''' <summary>
    ''' Reply timeout during step 5. COMM_WAIT becomes COMM_ERR, with gbytErrStatus
    ''' UPERR_SendTimeOut (31) and error 33. COMM_INT is set back to COMM_SEND so the frame is sent
    ''' again, and all other statuses ignore the tick.
    ''' </summary>
    Private Sub subFirmUpdateInt()

        Select Case gbytCommStatus
            ' In COMM_NONE the stage is finished, so a leftover tick only turns the timer off.
            Case COMM_NONE
                tmrComm.Enabled = False
            Case COMM_SEND, COMM_RECV, COMM_END
            Case COMM_WAIT
                tmrComm.Enabled = False
                gbytCommStatus = COMM_ERR
                gbytErrStatus = UPERR_SendTimeOut
                gbytProcessErr = 33
            Case COMM_INT
                tmrComm.Enabled = False
                gbytCommStatus = COMM_SEND
        Case Else
        End Select

    End Sub


End Class
