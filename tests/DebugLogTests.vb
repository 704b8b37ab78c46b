''' <summary>
''' The communication log (frmDebug).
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
            log.btnClear.PerformClick()
            Assert.Equal("", log.txtComm.Text)
            log.btnClose.PerformClick()
        End Using
    End Sub

End Class
