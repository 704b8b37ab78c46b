''' <summary>
''' Checks the main window right after start: its default English texts, its Japanese texts under a
''' Japanese locale, Cancel disposing it, and choosing an update file with and without the marker.
''' Each test opens frmMain through Start, which sets LC_ALL and attaches a fresh device. File tests
''' answer the file dialog through Dialogs, whose timer answers each modal window in turn.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub StartsAtStepOneInEnglish()
        Using form = Start()
            Assert.Equal("1. Start", form.lblProcess01.Text)
            Assert.Equal("8. Quit", form.lblProcess08.Text)
            Assert.Equal("Comm port :", form.lblCommPortTitle.Text)
            Assert.Equal("Next ->", form.btnNext.Text)
            Assert.Equal("Cancel", form.btnCancel.Text)
            Assert.Equal(New Object() {"COM1"}, form.cmbCommPort.Items.Cast(Of Object)().ToArray())
            Assert.Equal("307200", form.cmbCommBaudRate.Text)
            Assert.Equal("38400", form.cmbUpBaudRate.Text)
            Assert.StartsWith("1. Start", form.txtInfo.Text)
        End Using
    End Sub

    <Fact>
    Public Sub StartsInJapaneseUnderAJapaneseLocale()
        Using form = Start("ja_JP.UTF-8")
            Assert.Equal("１．開始", form.lblProcess01.Text)
            Assert.Equal("ポート番号：", form.lblCommPortTitle.Text)
            Assert.Equal("次へ ＞", form.btnNext.Text)
            Assert.Equal("中止", form.btnCancel.Text)
            Assert.StartsWith("１．開始", form.txtInfo.Text)
        End Using
    End Sub

    <Fact>
    Public Sub CancelClosesTheWindow()
        ' No Using here, because Cancel is expected to dispose the form itself.
        Dim form = Start()
        form.btnCancel.PerformClick()
        Assert.True(form.IsDisposed)
    End Sub

    <Fact>
    Public Sub ChoosingAFileWithTheMarkerShowsItsVersion()
        ' The version bytes 1, 2 and 3 go to bytes 33, 35 and 37 of the header, which reads as
        ' "Ver.1.2.3".
        Dim strFile = FirmwareFile(1, 2, 3)
        Using form = Start(), dialogs As New Dialogs(Dialogs.ChooseFile(strFile))
            form.btnFWFileSel.PerformClick()
            Assert.Equal("Ver.1.2.3", form.lblFWNew.Text)
            Assert.Equal(IO.Path.GetFileName(strFile), form.lblFWFile.Text)
            Assert.True(gblnFWNewChk)
        End Using
    End Sub

    <Fact>
    Public Sub AFileWithoutTheMarkerIsDroppedWithError22()
        ' The first answer types the path and clicks Open, and the second clicks OK on the error
        ' box, so Said(1) holds that box's text.
        Using form = Start(), dialogs As New Dialogs(Dialogs.ChooseFile(FirmwareFile(1, 2, 3, marker:="SOME OTHER FILE")), Dialogs.Click(DialogResult.OK))
            form.btnFWFileSel.PerformClick()
            Assert.StartsWith("The updating file is not correct.", dialogs.Said(1))
            Assert.Equal("", form.lblFWFile.Text)
            Assert.Equal("", gstrBinFileName)
            Assert.False(gblnFWNewChk)
        End Using
    End Sub

End Class
