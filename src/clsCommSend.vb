' Builds the payload of the outgoing frame gsdSend(gintSendArray) for each command number, using
' the same globals that clsCommRecv fills. When byte 7 is 1, a handler sets the length byte 8,
' resizes bytData to an upper bound of length + 9 and writes the data from index 9. Otherwise it
' sets the length to 0. The selected frame must already hold indexes 0 to 8.
Option Explicit On

Public Class clsCommSend

    Public Sub subCommSend001()
        Dim lngCount As Long

        With gsdSend(gintSendArray)
            If .bytData(7) = 1 Then
                .bytData(8) = 8
                ' An upper bound of length + 9 gives data indexes 9 to length + 8 plus one slot
                ' after them. For 8 bytes, the data uses indexes 9 to 16 and the slot is 17, which
                ' is where funSumCheck reads its check byte.
                ReDim Preserve .bytData(.bytData(8) + 9)

                For lngCount = 0 To 7
                    .bytData(9 + lngCount) = gbytModel(lngCount)
                Next
            Else
                .bytData(8) = 0
            End If

        End With
    End Sub

    Public Sub subCommSend002()
        Dim lngCount As Long

        With gsdSend(gintSendArray)
            If .bytData(7) = 1 Then
                .bytData(8) = 6
                ReDim Preserve .bytData(.bytData(8) + 9)

                For lngCount = 0 To 5
                    .bytData(9 + lngCount) = gbytSerial(lngCount)
                Next
            Else
                .bytData(8) = 0
            End If

        End With
    End Sub

    Public Sub subCommSend004()
        With gsdSend(gintSendArray)
            If .bytData(7) = 1 Then
                .bytData(8) = 2
                ReDim Preserve .bytData(.bytData(8) + 9)
                .bytData(9) = gbytHardVer
                ' Only one hardware version byte exists, so the second payload byte is padded with
                ' zero.
                .bytData(10) = 0
            Else
                .bytData(8) = 0
            End If
        End With
    End Sub

    Public Sub subCommSend005()
        With gsdSend(gintSendArray)
            If .bytData(7) = 1 Then
                .bytData(8) = 2
                ReDim Preserve .bytData(.bytData(8) + 9)
                .bytData(9) = gbytFirmVer
                .bytData(10) = gbytFirmRev
            Else
                .bytData(8) = 0
            End If
        End With
    End Sub

    Public Sub subCommSend124()
        With gsdSend(gintSendArray)
            If .bytData(7) = 1 Then
                ' When byte 7 is not 1, the length byte keeps the value the caller set.
                .bytData(8) = 0
            End If
        End With
    End Sub

    Public Sub subCommSend127()
        Dim intCount As Integer
        Dim strWork As String

        With gsdSend(gintSendArray)
            If .bytData(7) = 1 Then
                .bytData(8) = 7
                ReDim Preserve .bytData(.bytData(8) + 9)
                .bytData(9) = gbytReqCode

                strWork = "000000"
                ' Only request code 2 sends the admin password; any other code sends six ASCII
                ' zeros. A password that is not six characters long sets the length to its
                ' character count plus one. For example, four characters give length 5 and an
                ' upper bound of 14, with the characters at indexes 10 to 13.
                If gbytReqCode = 2 Then
                    strWork = gstrAdminPass
                    If Len(strWork) <> 6 Then
                        .bytData(8) = Len(gstrAdminPass) + 1
                        ReDim Preserve .bytData(.bytData(8) + 9)
                    End If
                End If

                For intCount = 1 To Len(strWork)
                    .bytData(9 + intCount) = Asc(Mid(strWork, intCount, 1))
                Next
            Else
                .bytData(8) = 0
            End If

        End With
    End Sub

End Class
