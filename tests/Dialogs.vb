''' <summary>
''' Answers the modal windows the program opens while a test runs, as a user would: a timer on the
''' test's thread (a clock posting to it) hands each new modal window to the next answer in line,
''' and records what the window said (a message box's text, else the window's title). A window
''' with no answer left is cancelled.
''' </summary>
Friend Class Dialogs
    Implements IDisposable

    Public ReadOnly Said As New List(Of String)
    Private ReadOnly mobjTestThread As New WindowsFormsSynchronizationContext
    Private ReadOnly mtmrCheck As Threading.Timer
    Private ReadOnly mAnswers As New Queue(Of Action(Of Form))
    Private ReadOnly mAnswered As New List(Of Form)
    Private mblnDisposed As Boolean

    Public Sub New(ByVal ParamArray answers() As Action(Of Form))
        For Each answer In answers
            mAnswers.Enqueue(answer)
        Next
        mtmrCheck = New Threading.Timer(Sub() mobjTestThread.Post(AddressOf Check, Nothing), Nothing, 100, 100)
    End Sub

    Public Shared Function Click(ByVal result As DialogResult) As Action(Of Form)
        Return Sub(window) window.DialogResult = result
    End Function

    ''' <summary>
    ''' Types the path into the file dialog's file name box and clicks Open.
    ''' </summary>
    Public Shared Function ChooseFile(ByVal path As String) As Action(Of Form)
        Return Sub(window)
                   window.Controls.OfType(Of ComboBox)().First(Function(box) box.DropDownStyle = ComboBoxStyle.DropDown).Text = path
                   window.Controls.OfType(Of Button)().First(Function(button) button.Text = "Open").PerformClick()
               End Sub
    End Function

    Private Sub Check(ByVal state As Object)
        If mblnDisposed Then
            Return
        End If
        For Each window As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If window.Modal AndAlso window.Visible AndAlso Not mAnswered.Contains(window) Then
                mAnswered.Add(window)
                Dim text = window.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                Said.Add(If(text Is Nothing, window.Text, CStr(text.GetValue(window))))
                If mAnswers.Count = 0 Then
                    window.DialogResult = DialogResult.Cancel
                Else
                    mAnswers.Dequeue()(window)
                End If
                Return
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' A check already posted to the test's thread must not answer the next test's windows.
        Using stopped As New Threading.ManualResetEvent(False)
            mtmrCheck.Dispose(stopped)
            stopped.WaitOne()
        End Using
        mblnDisposed = True
        ' Disposed here, not by Mono's finalizer, which fails on a form whose owner's fonts are
        ' already finalized.
        For Each window In mAnswered
            window.Dispose()
        Next
    End Sub

End Class
