' Keeps a newest-first, timestamped log of communication text that any thread can append to.
Option Explicit On

Public Class frmDebug

    ' Row count
    Private mintRow As Integer

    Delegate Sub subTextUpdateDelegate(ByVal strText As String)

    Private Sub frmDebug_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call txtComm.Clear()
        mintRow = 0
    End Sub

    Public Sub subTextUpdate(ByVal strText As String)
        If Me.InvokeRequired Then
            ' Re-runs this call on the UI thread, which owns txtComm.
            Call Me.Invoke(New subTextUpdateDelegate(AddressOf subTextUpdate), New Object() {strText})
        Else
            ' Clears the box once more than 100 lines have been added, so it holds at most 101
            ' entries before starting over.
            If mintRow > &H64 Then
                Call txtComm.Clear()
                mintRow = 0
            End If

            ' Prepends each entry so that the newest one appears at the top.
            txtComm.Text = DateTime.Now & " " & strText & vbCrLf & txtComm.Text
            mintRow += 1

            Call txtComm.Refresh()
        End If
    End Sub


    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        Call txtComm.Clear()
        mintRow = 0
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Call Me.Close()
        Call Me.Dispose()
    End Sub

End Class
