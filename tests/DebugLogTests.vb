''' <summary>
''' The communication log (frmDebug) and the refused write command of step 5.
''' </summary>
Public Class DebugLogTests

    <Fact>
    Public Sub TheLogShowsEachFrameOfStepTwoAndClearEmptiesIt()
        Using form = Start()
            Assert.DoesNotContain(Application.OpenForms.Cast(Of Form)(), Function(window) TypeOf window Is frmDebug)
            ' The log is on as a start with /debug leaves it, in the default instance the code
            ' writes to.
            Dim log = Global.DM_FW_UP.My.MyProject.Forms.frmDebug
            gblnDebug = True
            log.Show()
            ClickNext(form)
            Dim frames = Function(direction As String) log.txtComm.Lines.Where(Function(line) line.Contains(direction)).Reverse().
                Select(Function(line) line.Split({direction}, StringSplitOptions.None)(1).Split(" "c)(5))
            Assert.Equal({"7F", "01", "02", "04", "05", "06", "7F"}, frames("SEND >> : "))
            Assert.Equal({"7F", "01", "02", "04", "05", "06", "7F"}, frames("RECV << : "))
            Assert.Contains("RECV << : FF FF FF FF FF 01 00 00 08 44 4D 41 2D 31 35 31 31", log.txtComm.Text)
            Assert.Contains("RECV << : FF FF FF FF FF 02 00 00 06 31 32 33 34 35 20", log.txtComm.Text)
            ' A line from the port's own thread, as a receive error writes it, touches the box only
            ' on the window's thread.
            Control.CheckForIllegalCrossThreadCalls = True
            Try
                Dim fromPort = Threading.Tasks.Task.Run(Sub() log.subTextUpdate("RERR << :"))
                Do Until fromPort.IsCompleted
                    Application.DoEvents()
                Loop
                fromPort.Wait()
            Finally
                Control.CheckForIllegalCrossThreadCalls = False
            End Try
            Assert.Contains("RERR << :", log.txtComm.Lines(0))
            log.btnClear.PerformClick()
            Assert.Equal("", log.txtComm.Text)
            log.btnClose.PerformClick()
        End Using
    End Sub

    <Fact>
    Public Sub ARefusedWriteCommandEndsStepFiveWithError36()
        Using form = StartUpdate()
            ClickNext(form, 3)
            DMSystem.Device.WriteProtected = True
            Using dialogs As New Dialogs(Dialogs.Click(DialogResult.OK))
                form.btnNext.PerformClick()
                Assert.StartsWith("The failure occurs when writing the firmware.", dialogs.Said.Single())
            End Using
            Assert.Equal(3, gbytProcessCnt)
            Assert.DoesNotContain("The firmware update is completed.", form.txtInfo.Text)
        End Using
    End Sub

End Class
