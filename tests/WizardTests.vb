''' <summary>
''' The wizard's steps 2 to 8 and the forced update, run against the DM system stand-in.
''' </summary>
Public Class WizardTests

    <Fact>
    Public Sub ReadingTheParametersShowsTheDevicesVersion()
        Using form = Start()
            ' The byte 21 shows up in the label as the digits 2.1 and the byte 4 as .4, so the
            ' expected text is Ver.2.1.4.
            DMSystem.Device.Parameters(5) = New Byte() {21, 4}
            ClickNext(form)
            Assert.Equal("Getting parameters completed.", form.txtProcess.Text)
            ClickNext(form)
            Assert.Equal("Ver.2.1.4", form.lblFWOld.Text)
        End Using
    End Sub

    <Fact>
    Public Sub WithNoPortFoundReadingTheParametersEndsWithError11()
        ' Pointing the variable at COM17 leaves the port list empty, so step two has no port to
        ' open.
        Environment.SetEnvironmentVariable("DMSTUB_PORT", "COM17")
        Try
            Using form = Start(), dialogs As New Dialogs(Dialogs.Click(DialogResult.OK))
                Assert.Empty(form.cmbCommPort.Items)
                form.btnNext.PerformClick()
                Assert.StartsWith("Unable to initiate the communication.", dialogs.Said.Single())
                ' The counter stays at 0, which shows the failed read did not move the wizard
                ' forward.
                Assert.Equal(0, gbytProcessCnt)
            End Using
        Finally
            ' The variable is cleared in Finally so that later tests get a port again, even if an
            ' assertion above fails.
            Environment.SetEnvironmentVariable("DMSTUB_PORT", Nothing)
        End Try
    End Sub

    <Fact>
    Public Sub AnOlderFileAsksBeforeTheUpdate()
        Using form = Start()
            ChooseFile(form, FirmwareFile(1, 2, 2))
            ClickNext(form, 2)
            ' The dialogs are answered in order: the first warning gets Cancel and the second gets
            ' Retry.
            Using dialogs As New Dialogs(Dialogs.Click(DialogResult.Cancel), Dialogs.Click(DialogResult.Retry))
                form.btnNext.PerformClick()
                Assert.StartsWith("Update file is an old version.", dialogs.Said(0))
                ' Cancel keeps the wizard on the same step, so the counter is still 2.
                Assert.Equal(2, gbytProcessCnt)
                form.btnNext.PerformClick()
                Assert.Equal(2, dialogs.Said.Count)
                ' Retry moves the counter to 3, and the info text for "4." belongs to that counter
                ' value.
                Assert.Equal(3, gbytProcessCnt)
                Assert.StartsWith("4. Preparation for firmware update", form.txtInfo.Text)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub TheFirmwareUpdateWritesTheFileToTheFlash()
        Using form = StartUpdate(70000)
            ClickNext(form, 4)
            Assert.EndsWith("Verifying completed", form.txtProcess.Text)
            Assert.EndsWith("The firmware update is completed. Click [Next].", form.txtInfo.Text)
            ' The first 48 bytes of the file are skipped and the rest fills the flash from address
            ' 0. With a 70000-byte image, the remaining 131072 - 70000 = 61072 bytes keep the
            ' erased value &HFF.
            Dim bytExpected = IO.File.ReadAllBytes(gstrBinFileName).Skip(48).Concat(Enumerable.Repeat(CByte(&HFF), 131072 - 70000))
            Assert.Equal(bytExpected, DMSystem.Device.Flash)
        End Using
    End Sub

    <Fact>
    Public Sub AnOversizedFileStopsStepFiveBeforeTheDeviceIsContacted()
        ' A size of 131073 is one byte more than the 131072-byte flash, so step five must reject
        ' the file.
        Using form = StartUpdate(131073)
            ClickNext(form, 3)
            ' This zero marks the flash, so the later check can prove that nothing was erased or
            ' written.
            DMSystem.Device.Flash(0) = 0
            Using dialogs As New Dialogs(Dialogs.Click(DialogResult.OK))
                form.btnNext.PerformClick()
                ' Only the text before the first carriage return of each message is compared, and
                ' there must be exactly one message.
                Assert.Equal({"The updating file is not correct."}, dialogs.Said.Select(Function(text) text.Split(ChrW(13))(0)))
            End Using
            Assert.Equal(3, gbytProcessCnt)
            Assert.Equal(0, DMSystem.Device.Flash(0))
        End Using
    End Sub

    <Fact>
    Public Sub TheParameterUpdateWritesBackWhatStepTwoRead()
        Using form = StartUpdate()
            ' The values must keep their exact byte lengths: eight bytes for the model, six for
            ' the serial, and two for the fourth parameter.
            Dim bytBefore = {Text.Encoding.ASCII.GetBytes("DMA-1550"), Text.Encoding.ASCII.GetBytes("54321 "), New Byte() {3, 0}}
            DMSystem.Device.Parameters(1) = bytBefore(0)
            DMSystem.Device.Parameters(2) = bytBefore(1)
            DMSystem.Device.Parameters(4) = bytBefore(2)
            ClickNext(form, 6)
            Assert.EndsWith("Writing parameters completed.", form.txtProcess.Text)
            Assert.Equal(bytBefore, {DMSystem.Device.Parameters(1), DMSystem.Device.Parameters(2), DMSystem.Device.Parameters(4)})
        End Using
    End Sub

    <Fact>
    Public Sub TheForcedUpdateWritesTheChosenModelAndSerial()
        Using form = StartUpdate()
            ' The first dialog is the forced-update window. A four-digit serial is tried first and
            ' rejected, then a model and a five-digit serial are set.
            Dim setUp As Action(Of Form) = Sub(window)
                                               Dim dialog = DirectCast(window, frmForceUpdate)
                                               dialog.txtSerial.Text = "1234"
                                               dialog.btnSet.PerformClick()
                                               dialog.cmbModel.SelectedItem = "MO-82"
                                               dialog.txtSerial.Text = "54321"
                                               dialog.btnSet.PerformClick()
                                           End Sub
            Using dialogs As New Dialogs(setUp, Dialogs.Click(DialogResult.OK))
                form.btnForceUpdate.PerformClick()
                ' The second text collected is the warning about the wrong digit count for the
                ' rejected serial.
                Assert.StartsWith("制御部製造番号の桁数が正しくありません。", dialogs.Said(1))
            End Using
            Assert.Equal(2, gbytProcessCnt)
            ' A forced update starts at counter 2 without reading the device, so the old firmware
            ' version shows as Unkonwn.
            Assert.Equal("Unkonwn", form.lblFWOld.Text)
            ClickNext(form, 4)
            Assert.EndsWith("Writing parameters completed.", form.txtProcess.Text)
            ' The model is padded with spaces to eight bytes and the serial to six before they are
            ' written.
            Assert.Equal("MO-82   ", Text.Encoding.ASCII.GetString(DMSystem.Device.Parameters(1)))
            Assert.Equal("54321 ", Text.Encoding.ASCII.GetString(DMSystem.Device.Parameters(2)))
        End Using
    End Sub

    <Fact>
    Public Sub EndClosesTheWindowAfterStepEight()
        Using form = StartUpdate()
            ' Seven clicks from the start reach the last step, where the Next button is relabelled
            ' End.
            ClickNext(form, 7)
            Assert.StartsWith("8. Completion of updating work", form.txtInfo.Text)
            Assert.Equal("End", form.btnNext.Text)
            ClickNext(form)
            Assert.True(form.IsDisposed)
        End Using
    End Sub

    <Fact>
    Public Sub ADeviceWithAnotherAdminPasswordRefusesTheWriteBack()
        Using form = StartUpdate()
            ' The device now holds a different admin password, so the write-back at step six
            ' cannot get through.
            DMSystem.Device.AdminPassword = "12345678"
            ClickNext(form, 5)
            Using dialogs As New Dialogs(Dialogs.Click(DialogResult.OK))
                form.btnNext.PerformClick()
                Assert.StartsWith("Excessive retries occur when communicating.", dialogs.Said.Single())
            End Using
            ' The counter stays at 5 and the model keeps its starting value DMA-1511, which shows
            ' that no parameters were written.
            Assert.Equal(5, gbytProcessCnt)
            Assert.Equal("DMA-1511", Text.Encoding.ASCII.GetString(DMSystem.Device.Parameters(1)))
        End Using
    End Sub

    <Fact>
    Public Sub SpoiledChecksAreAnsweredAsTheToolExpects()
        Using form = StartUpdate()
            ' A parameter frame that fails its check gets no answer, and the tool sends it again.
            DMSystem.Device.NoisyCommand = 1
            ClickNext(form)
            Assert.Equal("Getting parameters completed.", form.txtProcess.Text)
            Assert.Equal("DMA-1511", Text.Encoding.ASCII.GetString(gbytModel))
            ' A flash command whose checksum does not fit is answered RES_ERR_CheckSum, and the
            ' erase fails.
            ClickNext(form, 2)
            ' Only the chip-erase command is spoiled, so the earlier steps run as normal.
            DMSystem.Device.NoisyCommand = COM_ChipErase
            Using dialogs As New Dialogs(Dialogs.Click(DialogResult.OK))
                form.btnNext.PerformClick()
                Assert.StartsWith("The failure occurs when erasing the firmware.", dialogs.Said.Single())
            End Using
            ' The failed erase leaves the wizard on counter 3.
            Assert.Equal(3, gbytProcessCnt)
        End Using
    End Sub

End Class
