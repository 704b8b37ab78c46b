' Copies received frame payloads from the shared gbytRecvData buffer into globals, with one
' handler per command number. Each handler checks the length byte at index 8 against the size it
' expects and reads the payload from index 9 on. A frame with any other length leaves the globals
' unchanged.
Option Explicit On

Public Class clsCommRecv

    Public Sub subCommRecv001()
        Dim intCount As Integer

        If gbytRecvData(8) = 8 Then
            For intCount = 0 To 7
                gbytModel(intCount) = gbytRecvData(9 + intCount)
            Next
        End If
    End Sub

    Public Sub subCommRecv002()
        Dim intCount As Integer

        If gbytRecvData(8) = 6 Then
            For intCount = 0 To 5
                gbytSerial(intCount) = gbytRecvData(9 + intCount)
            Next
        End If
    End Sub

    Public Sub subCommRecv004()
        If gbytRecvData(8) = 2 Then
            gbytHardVer = gbytRecvData(9)
        End If
    End Sub

    Public Sub subCommRecv005()
        If gbytRecvData(8) = 2 Then
            gbytFirmVer = gbytRecvData(9)
            gbytFirmRev = gbytRecvData(10)
        End If
    End Sub

    Public Sub subCommRecv124()
        Call Application.DoEvents()
    End Sub

    Public Sub subCommRecv127()
        ' Only byte 9 is read, so lengths 7 and 1 are both accepted. A byte 9 outside 0 to 2
        ' leaves the connection and admin state as they were.
        If gbytRecvData(8) = 7 Or gbytRecvData(8) = 1 Then
            Select Case gbytRecvData(9)
                Case 0
                    gblnConnect = False
                    gbytAdmin = gconUSER
                Case 1
                    gblnConnect = True
                    gbytAdmin = gconUSER
                Case 2
                    gblnConnect = True
                    gbytAdmin = gconADMIN
            End Select
        End If
    End Sub

End Class
