''' <summary>
''' Starts the program's main window the way the program does, and makes the files a user would
''' choose.
''' </summary>
Friend Module Program

    Public Const Marker As String = "DM-SYSTEM FIRMWARE K.VELNEVEX VER"

    ''' <summary>
    ''' Opens frmMain in the language of the given locale, as a start under that locale does.
    ''' </summary>
    Public Function Start(Optional ByVal locale As String = "en_US.UTF-8") As frmMain
        Environment.SetEnvironmentVariable("LC_ALL", locale)
        DMSystem.Device = New DMSystem()
        Dim form As New frmMain
        form.Show()
        Return form
    End Function

    ''' <summary>
    ''' Opens frmMain with a version 1.3.0 update file of bodySize image bytes chosen, and the
    ''' fastest update baud rate, so that step 5 is short.
    ''' </summary>
    Public Function StartUpdate(Optional ByVal bodySize As Integer = 1000) As frmMain
        Dim form = Start()
        form.cmbUpBaudRate.Text = "153600"
        ChooseFile(form, FirmwareFile(1, 3, 0, bodySize))
        Return form
    End Function

    ''' <summary>
    ''' Chooses the update file with "...", answering the file dialog.
    ''' </summary>
    Public Sub ChooseFile(ByVal form As frmMain, ByVal path As String)
        Using dialogs As New Dialogs(Dialogs.ChooseFile(path))
            form.btnFWFileSel.PerformClick()
        End Using
    End Sub

    ''' <summary>
    ''' Clicks Next the given number of times. A window that opens meanwhile is cancelled and fails
    ''' the test.
    ''' </summary>
    Public Sub ClickNext(ByVal form As frmMain, Optional ByVal times As Integer = 1)
        Using dialogs As New Dialogs()
            For i = 1 To times
                form.btnNext.PerformClick()
            Next
            Assert.Empty(dialogs.Said)
        End Using
    End Sub

    ''' <summary>
    ''' Writes an update file: the 48-byte header with the marker and the version bytes at 33, 35
    ''' and 37, then bodySize bytes of image.
    ''' </summary>
    Public Function FirmwareFile(ByVal major As Byte, ByVal middle As Byte, ByVal revision As Byte,
                                 Optional ByVal bodySize As Integer = 1000, Optional ByVal marker As String = Program.Marker) As String
        Dim bytFile(47 + bodySize) As Byte
        Text.Encoding.ASCII.GetBytes(marker).CopyTo(bytFile, 0)
        bytFile(33) = major
        bytFile(35) = middle
        bytFile(37) = revision
        For i = 48 To bytFile.Length - 1
            bytFile(i) = CByte((i * 7) Mod 251)
        Next
        Dim strPath = IO.Path.Combine(IO.Path.GetTempPath(), "dmfwup-" & Guid.NewGuid().ToString("N") & ".bin")
        IO.File.WriteAllBytes(strPath, bytFile)
        Return strPath
    End Function

End Module
