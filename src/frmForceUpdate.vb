' Collects a model number and a five-digit serial from the user and stores them as fixed-width
' byte arrays for a forced update. Load sets captions and fonts by language, fixes the window
' size, fills the model list and presets the serial. Set validates the serial, writes gbytModel
' and gbytSerial, sets gblnForce and closes the form. Cancel closes without touching the globals.
Option Explicit On

Public Class frmForceUpdate

    ''' <summary>
    ''' gintLanguage 1041 is the Windows language ID for Japanese; any other value selects English.
    ''' Only controls directly in Me.Controls are restyled, so controls inside containers keep their
    ''' designer font.
    ''' </summary>
    Private Sub frmForceUpdate_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ctlCont As Control

        ' Select laguage
        If gintLanguage = 1041 Then
            ' Select Font
            For Each ctlCont In Me.Controls
                ' Labels, text boxes, buttons and combo boxes all get the same 9-point font; other
                ' control types keep theirs.
                If TypeOf ctlCont Is Label Then
                    ctlCont.Font = New Font("ＭＳ ゴシック", 9)
                End If
                If TypeOf ctlCont Is TextBox Then
                    ctlCont.Font = New Font("ＭＳ ゴシック", 9)
                End If
                If TypeOf ctlCont Is Button Then
                    ctlCont.Font = New Font("ＭＳ ゴシック", 9)
                End If
                If TypeOf ctlCont Is ComboBox Then
                    ctlCont.Font = New Font("ＭＳ ゴシック", 9)
                End If
            Next

            ' Set controls (Japanese)
            Me.lblModelTitle.Text = "製品型番 ："
            Me.txtModelInfo.Text = "更新を行う製品の型番を" & vbCrLf & "選択してください。"
            Me.lblSerialTitle.Text = "制御部製造番号："
            Me.txtSerialInfo.Text = "更新を行う制御部の「6EMC～」" & vbCrLf & "から始まる番号の下5桁を入力" & vbCrLf & _
                                    "してください。" & vbCrLf & "制御部製造番号は制御部の後面" & vbCrLf & "に貼付されているシールをご覧" & vbCrLf & "ください。"
            Me.btnCancel.Text = "中止"
            Me.btnSet.Text = "設定"
        Else
            ' Select Font
            For Each ctlCont In Me.Controls
                If TypeOf ctlCont Is Label Then
                    ctlCont.Font = New Font("Courier New", 9)
                End If
                If TypeOf ctlCont Is TextBox Then
                    ctlCont.Font = New Font("Courier New", 9)
                End If
                If TypeOf ctlCont Is Button Then
                    ctlCont.Font = New Font("Courier New", 9)
                End If
                If TypeOf ctlCont Is ComboBox Then
                    ctlCont.Font = New Font("Courier New", 9)
                End If
            Next

            ' Set controls (English)
            Me.lblModelTitle.Text = "Product Model number :"
            Me.txtModelInfo.Text = "Select the Model number for your updating product."
            Me.lblSerialTitle.Text = "Control unit serial number :"
            Me.txtSerialInfo.Text = "Enter the control unit serial number (5 digits) of your updating product." & vbCrLf & _
                                    "The control unit serial number (the last five digits of the number of the 6EMC～)" & _
                                    "  can be checked on the product label that is attached on the product."
            Me.btnCancel.Text = "Cancel"
            Me.btnSet.Text = "Set"
        End If

        ' Fix forms size
        Me.MaximumSize = Me.Size
        ' Setting the minimum and maximum size to the current size stops the user from resizing
        ' the form.
        Me.MinimumSize = Me.Size

        ' Set Model number
        With Me.cmbModel
            ' BeginUpdate and EndUpdate hold off redrawing while the list fills. Selecting index 0
            ' afterwards means a model is chosen from the start.
            .BeginUpdate()
            .Items.Add("DMA-1511")
            .Items.Add("DMA-1510")
            .Items.Add("DMA-1551")
            .Items.Add("DMA-1550")
            .Items.Add("MO-82")
            .Items.Add("MO-952")
            .Items.Add("MO-972")
            .Items.Add("MO-972A")
            .Items.Add("PC-5DM")
            .EndUpdate()
            .SelectedIndex = 0
        End With

        ' Set serial number
        Me.txtSerial.Text = "00000"
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Close form
        Call Me.Close()
    End Sub

    ''' <summary>
    ''' Nothing is stored unless the serial passes both checks. Each failure shows a message and
    ''' leaves the form open.
    ''' </summary>
    Private Sub btnSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSet.Click
        Dim intCount As Integer

        ' The designer caps txtSerial at 5 characters. This check still rejects shorter entries
        ' and any character but the digits 0 to 9.
        If IsNumeric(Me.txtSerial.Text) = True And Not Me.txtSerial.Text Like "*[!0-9]*" Then
            ' Digits-only text that is not five characters long reaches the Else branch.
            If Len(Me.txtSerial.Text) = 5 Then
                ' Set model number
                For intCount = 0 To 7
                    ' Copies the model name as ASCII codes into 8 bytes and pads the rest with
                    ' spaces (&H20). Longer names are cut to their first 8 characters. For
                    ' example, a 6-character name fills bytes 0 to 5, and spaces fill bytes 6 and
                    ' 7.
                    If intCount < Len(cmbModel.SelectedItem) Then
                        gbytModel(intCount) = Asc(Mid(Me.cmbModel.SelectedItem, intCount + 1, 1))
                    Else
                        gbytModel(intCount) = &H20
                    End If
                Next

                ' Set serial code
                For intCount = 0 To 4
                    ' The five digits fill bytes 0 to 4 and byte 5 is a space, which gives the
                    ' 6-byte serial that subCommSend002 sends.
                    gbytSerial(intCount) = Asc(Mid(Me.txtSerial.Text, intCount + 1, 1))
                Next
                gbytSerial(5) = &H20

                ' Set force update flag
                gblnForce = True

                ' Close form
                Call Me.Close()
            Else
                Call MsgBox("制御部製造番号の桁数が正しくありません。" & vbCrLf & "正しい番号を入力してから再度「設定」ボタンをクリックしてください。")
            End If
        Else
            Call MsgBox("制御部製造番号に数字以外の文字が入力されいます。" & vbCrLf & "正しい番号を入力してから再度「設定」ボタンをクリックしてください。")
        End If

    End Sub

End Class
