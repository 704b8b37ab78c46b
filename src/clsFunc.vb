' Checks and computes frame checksums and formats bytes as two-digit hex.
Option Explicit On

Public Class clsFunc

    Public Declare Function GetSystemDefaultLangID Lib "Kernel32" () As Integer

    Public Function funSumCheck(ByVal bytRecv() As Byte) As Boolean
        Dim bytSumCheck As Byte
        Dim lngCount As Long

        ' XORs bytes 5 to 8 and then the payload bytes. After the loops, lngCount points just past
        ' the payload. For example, length 2 checks against index 11, and length 0 checks against
        ' index 9.
        bytSumCheck = bytRecv(5)
        For lngCount = 6 To 8
            bytSumCheck = bytSumCheck Xor bytRecv(lngCount)
        Next

        If bytRecv(8) <> 0 Then
            For lngCount = 9 To (9 + bytRecv(8) - 1)
                bytSumCheck = bytSumCheck Xor bytRecv(lngCount)
            Next
        End If

        If bytSumCheck = bytRecv(lngCount) Then
            funSumCheck = True
        Else
            funSumCheck = False
        End If
    End Function

    Public Function funByteToHexStr(ByVal bytData As Byte) As String
        If bytData > 15 Then
            funByteToHexStr = Hex(bytData)
        Else
            ' Hex returns a single digit below 16, so this pads it; 10 becomes 0A.
            funByteToHexStr = "0" & Hex(bytData)
        End If
    End Function

    Public Function funUpSumCheck(ByVal bytCommData() As Byte) As Byte
        Dim bytWork1, bytWork2 As Byte
        Dim intSumCheck As Integer
        Dim intCount As Integer

        ' Subtracts bytes 1 to bytCommData(1) + 1 from &H7FFF and returns the low byte plus one.
        ' For example, bytes 2, &H10 and &H20 give &H7FCD, so the low byte is &HCD and the result
        ' is &HCE. A low byte of &HFF wraps to 0 so that Byte does not overflow.
        intSumCheck = &H7FFF
        For intCount = 1 To bytCommData(1) + 1
            intSumCheck = intSumCheck - bytCommData(intCount)
        Next intCount

        bytWork1 = CByte(intSumCheck And &HFF)

        If bytWork1 = &HFF Then
            bytWork2 = &H0
        Else
            bytWork2 = bytWork1 + &H1
        End If

        funUpSumCheck = bytWork2
    End Function

    Public Function funUpSumCheckD(ByVal bytCommData() As Byte) As Byte
        Dim bytWork1, bytWork2 As Byte
        Dim intSumCheck As Integer
        Dim intCount As Integer

        intSumCheck = &H7FFF
        ' The range is fixed at 257 bytes, so the array needs an upper bound of at least 257.
        For intCount = 1 To 257
            intSumCheck = intSumCheck - bytCommData(intCount)
        Next intCount

        bytWork1 = CByte(intSumCheck And &HFF)

        If bytWork1 = &HFF Then
            bytWork2 = &H0
        Else
            bytWork2 = bytWork1 + &H1
        End If

        funUpSumCheckD = bytWork2
    End Function

End Class
