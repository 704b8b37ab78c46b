''' <summary>
''' Supplies, as Public string constants in a Module, the captions, step instructions, progress
''' lines and error messages of a wizard for a USB-connected unit. The wizard reads the unit's
''' parameters, rewrites its firmware, then initializes and writes the parameters, and every text
''' exists in a Japanese (_JPN) and an English (_ENG) form. The Japanese block comes first, and the
''' English block repeats it stem for stem in the same order, so every _JPN name has an _ENG twin
''' that differs only in its suffix. Multi-line texts are joined with &amp; and vbCrLf, which is
''' itself a constant, so each whole expression stays a compile-time constant that is reachable
''' unqualified anywhere in the project and is compiled into every place that reads it. The module
''' keeps no state and chooses no language itself.
''' </summary>
Module basDispTable
    ''' <summary>
    ''' Heading and labels for the eight numbered steps. Their numbers match the PROCINFO0N
    ''' instruction texts below; for example, gconSTR_PROCESS_4_JPN and gconSTR_PROCINFO04_1_JPN
    ''' both open with step 4. The digits and the period are full-width characters, so comparing or
    ''' parsing these labels against ASCII text such as "4." finds no match.
    ''' </summary>
    Public Const gconSTR_PROCESS_JPN As String = "処理状況"
    Public Const gconSTR_PROCESS_1_JPN As String = "１．開始"
    Public Const gconSTR_PROCESS_2_JPN As String = "２．更新前パラメーター取得"
    Public Const gconSTR_PROCESS_3_JPN As String = "３．バージョン確認"
    Public Const gconSTR_PROCESS_4_JPN As String = "４．ファームウェア更新準備"
    Public Const gconSTR_PROCESS_5_JPN As String = "５．ファームウェア更新"
    Public Const gconSTR_PROCESS_6_JPN As String = "６．パラメーター更新準備"
    Public Const gconSTR_PROCESS_7_JPN As String = "７．パラメーター更新"
    ''' <summary>
    ''' Step 8 has one label but two instruction texts: gconSTR_PROCINFO08_1_JPN for a finished
    ''' update and gconSTR_PROCINFO08_2_JPN for an aborted one. The label therefore stays the same
    ''' on both endings.
    ''' </summary>
    Public Const gconSTR_PROCESS_8_JPN As String = "８．終了"
    ''' <summary>
    ''' Captions for the firmware information area. The file-name caption ends in a full-width
    ''' colon, so a path concatenated straight after it reads as caption：path with no extra space.
    ''' The before and after captions are quoted by gconSTR_PROCINFO08_1_JPN, which tells the user
    ''' to compare versions with 「更新後」, so renaming them means editing that text too.
    ''' </summary>
    Public Const gconSTR_FWINFO_JPN As String = "ファームウェア情報"
    Public Const gconSTR_FWINFO_FILENAME_JPN As String = "更新用ファイル："
    Public Const gconSTR_FWINFO_OLD_JPN As String = "更新前"
    Public Const gconSTR_FWINFO_NEW_JPN As String = "更新後"
    ''' <summary>
    ''' Button captions. The Japanese step texts refer to these buttons by quoting their words in 「」
    ''' brackets, for example 「次へ」 and 「中止」 in gconSTR_PROCINFO03_1_JPN. A caption change therefore
    ''' leaves those instructions naming a button that no longer carries that word unless they are
    ''' edited as well. 次へ ＞ uses a full-width space and a full-width greater-than sign.
    ''' </summary>
    Public Const gconSTR_CMD_CONFIG_JPN As String = "通信設定"
    Public Const gconSTR_CMD_FORCE_JPN As String = "強制更新"
    Public Const gconSTR_CMD_CANCEL_JPN As String = "中止"
    Public Const gconSTR_CMD_NEXT_JPN As String = "次へ ＞"
    ''' <summary>
    ''' One-line category names: communication, communication setting, update file, update process,
    ''' and unknown. They are far shorter than the multi-line bodies that start at
    ''' gconSTR_ERR_COMM_PORT_JPN, which suits them to a title or caption rather than a message
    ''' area.
    ''' </summary>
    Public Const gconSTR_ERR_COMM_JPN As String = "通信エラー"
    Public Const gconSTR_ERR_COMMSET_JPN As String = "通信設定エラー"
    Public Const gconSTR_ERR_UPFILE_JPN As String = "更新用ファイル・エラー"
    Public Const gconSTR_ERR_UPPROC_JPN As String = "更新処理エラー"
    Public Const gconSTR_ERR_UNDEFINE_JPN As String = "不明なエラー"
    ''' <summary>
    ''' The message bodies share one layout: a headline, then vbCrLf &amp; vbCrLf for an empty line,
    ''' then advice lines. Each advice line starts with a full-width space as its indent and ends in
    ''' vbCrLf, except the last. This body goes straight to the contact-support line and has no
    ''' unplug-and-replug step, unlike the retry, timeout, response and setting bodies that follow.
    ''' </summary>
    Public Const gconSTR_ERR_COMM_PORT_JPN As String = "通信が開始できません。" & vbCrLf & vbCrLf & _
                                                       "　機器間の接続、通信設定を確認してください。" & vbCrLf & _
                                                       "　接続や設定が正しいにも関わらず何度もこのエラーが発生する場合は" & vbCrLf & _
                                                       "　弊社サポートまでご連絡ください。"
    ''' <summary>
    ''' From here through gconSTR_ERR_COMM_SETTING_JPN, the bodies repeat the same four advice lines
    ''' word for word, including the step to unplug the USB cable, wait and reinsert it. Only the
    ''' headline names the failure: retries, timeout, bad content or bad setting. The advice is
    ''' written out in each constant rather than shared, so a wording change must be made in every
    ''' copy.
    ''' </summary>
    Public Const gconSTR_ERR_COMM_RETRY_JPN As String = "通信で過剰なリトライが発生しました。" & vbCrLf & vbCrLf & _
                                                        "　機器間の接続、通信設定を確認してください。" & vbCrLf & _
                                                        "　接続や設定が正しいにも関わらず何度もこのエラーが発生する場合は" & vbCrLf & _
                                                        "　一度USBケーブルを抜いてしばらく待った後に再挿入してください。" & vbCrLf & _
                                                        "　改善されない場合は弊社サポートまでご連絡ください。"
    Public Const gconSTR_ERR_COMM_TIMEOUT_JPN As String = "通信でタイムアウトが発生しました。" & vbCrLf & vbCrLf & _
                                                          "　機器間の接続、通信設定を確認してください。" & vbCrLf & _
                                                          "　接続や設定が正しいにも関わらず何度もこのエラーが発生する場合は" & vbCrLf & _
                                                          "　一度USBケーブルを抜いてしばらく待った後に再挿入してください。" & vbCrLf & _
                                                          "　改善されない場合は弊社サポートまでご連絡ください。"
    Public Const gconSTR_ERR_COMM_RES_JPN As String = "通信内容にエラーが発生しました。" & vbCrLf & vbCrLf & _
                                                      "　機器間の接続、通信設定を確認してください。" & vbCrLf & _
                                                      "　接続や設定が正しいにも関わらず何度もこのエラーが発生する場合は" & vbCrLf & _
                                                      "　一度USBケーブルを抜いてしばらく待った後に再挿入してください。" & vbCrLf & _
                                                      "　改善されない場合は弊社サポートまでご連絡ください。"
    Public Const gconSTR_ERR_COMM_SETTING_JPN As String = "通信設定が正しくありません。" & vbCrLf & vbCrLf & _
                                                       "　機器間の接続、通信設定を確認してください。" & vbCrLf & _
                                                       "　接続や設定が正しいにも関わらず何度もこのエラーが発生する場合は" & vbCrLf & _
                                                       "　一度USBケーブルを抜いてしばらく待った後に再挿入してください。" & vbCrLf & _
                                                       "　改善されない場合は弊社サポートまでご連絡ください。"
    ''' <summary>
    ''' Three update-file messages for three causes: the file name is rejected, the contents are
    ''' rejected, or the file cannot be opened. All three ask the user to pick the file again. Only
    ''' gconSTR_ERR_UP_BINARY_JPN adds that a correct-looking file may be damaged and should be
    ''' obtained again.
    ''' </summary>
    Public Const gconSTR_ERR_UP_FILENAME_JPN As String = "更新用ファイルの名前が正しくありません。" & vbCrLf & vbCrLf & _
                                                         "　更新用ファイルを選択しなおしてください。"
    Public Const gconSTR_ERR_UP_BINARY_JPN As String = "更新ファイルが正しくありません。" & vbCrLf & vbCrLf & _
                                                         "　更新用ファイルを選択しなおしてください。" & vbCrLf & _
                                                         "　正しいファイルを選択しているにかかわらずエラーが発生する場合" & vbCrLf & _
                                                         "　更新用ファイルが壊れている可能性があります。" & vbCrLf & _
                                                         "　その場合は更新用ファイルを入手しなおしてください。"
    Public Const gconSTR_ERR_UP_OPEN_JPN As String = "更新用ファイルが開けません。" & vbCrLf & vbCrLf & _
                                                         "　更新用ファイルを選択しなおしてください。"
    ''' <summary>
    ''' Its headline is the same as gconSTR_ERR_COMM_PORT_JPN, but its advice adds the
    ''' unplug-and-replug step, so two messages that start alike end differently. Choose between
    ''' them by constant name, not by the first line.
    ''' </summary>
    Public Const gconSTR_ERR_UP_PORT_JPN As String = "通信が開始できません。" & vbCrLf & vbCrLf & _
                                                       "　機器間の接続、通信設定を確認してください。" & vbCrLf & _
                                                       "　接続や設定が正しいにも関わらず何度もこのエラーが発生する場合は" & vbCrLf & _
                                                       "　一度USBケーブルを抜いてしばらく待った後に再挿入してください。" & vbCrLf & _
                                                       "　改善されない場合は弊社サポートまでご連絡ください。"
    ''' <summary>
    ''' Connection, retry and timeout failures during the update share the five-line advice that
    ''' includes the unplug-and-replug step. After the headline, they match the communication bodies
    ''' above line for line.
    ''' </summary>
    Public Const gconSTR_ERR_UP_CONNECT_JPN As String = "更新の接続が確立できません。" & vbCrLf & vbCrLf & _
                                                       "　機器間の接続、通信設定を確認してください。" & vbCrLf & _
                                                       "　接続や設定が正しいにも関わらず何度もこのエラーが発生する場合は" & vbCrLf & _
                                                       "　一度USBケーブルを抜いてしばらく待った後に再挿入してください。" & vbCrLf & _
                                                       "　改善されない場合は弊社サポートまでご連絡ください。"
    Public Const gconSTR_ERR_UP_RETRY_JPN As String = "更新処理で過剰なリトライが発生しました。" & vbCrLf & vbCrLf & _
                                                      "　機器間の接続、通信設定を確認してください。" & vbCrLf & _
                                                      "　接続や設定が正しいにも関わらず何度もこのエラーが発生する場合は" & vbCrLf & _
                                                      "　一度USBケーブルを抜いてしばらく待った後に再挿入してください。" & vbCrLf & _
                                                      "　改善されない場合は弊社サポートまでご連絡ください。"
    Public Const gconSTR_ERR_UP_TIMEOUT_JPN As String = "更新処理でタイムアウトが発生しました。" & vbCrLf & vbCrLf & _
                                                        "　機器間の接続、通信設定を確認してください。" & vbCrLf & _
                                                        "　接続や設定が正しいにも関わらず何度もこのエラーが発生する場合は" & vbCrLf & _
                                                        "　一度USBケーブルを抜いてしばらく待った後に再挿入してください。" & vbCrLf & _
                                                        "　改善されない場合は弊社サポートまでご連絡ください。"
    ''' <summary>
    ''' The setting, erase, write and verify bodies drop the unplug-and-replug step and end with the
    ''' contact-support line. Erase, write and verify name the same phases as the progress lines
    ''' gconSTR_PROCPROCCE_*, gconSTR_PROCPROCWR_* and gconSTR_PROCPROCVF_*.
    ''' </summary>
    Public Const gconSTR_ERR_UP_SETTING_JPN As String = "更新処理の設定で異常が発生しました。" & vbCrLf & vbCrLf & _
                                                       "　機器間の接続、通信設定を確認してください。" & vbCrLf & _
                                                       "　接続や設定が正しいにも関わらず何度もこのエラーが発生する場合は" & vbCrLf & _
                                                       "　弊社サポートまでご連絡ください。"
    Public Const gconSTR_ERR_UP_ERASE_JPN As String = "ファームウェアの消去で異常が発生しました。" & vbCrLf & vbCrLf & _
                                                       "　機器間の接続、通信設定を確認してください。" & vbCrLf & _
                                                       "　接続や設定が正しいにも関わらず何度もこのエラーが発生する場合は" & vbCrLf & _
                                                       "　弊社サポートまでご連絡ください。"
    Public Const gconSTR_ERR_UP_WRITE_JPN As String = "ファームウェアの書き込みで異常が発生しました。" & vbCrLf & vbCrLf & _
                                                       "　機器間の接続、通信設定を確認してください。" & vbCrLf & _
                                                       "　接続や設定が正しいにも関わらず何度もこのエラーが発生する場合は" & vbCrLf & _
                                                       "　弊社サポートまでご連絡ください。"
    Public Const gconSTR_ERR_UP_VERIFY_JPN As String = "ファームウェアのベリファイで異常が発生しました。" & vbCrLf & vbCrLf & _
                                                       "　機器間の接続、通信設定を確認してください。" & vbCrLf & _
                                                       "　接続や設定が正しいにも関わらず何度もこのエラーが発生する場合は" & vbCrLf & _
                                                       "　弊社サポートまでご連絡ください。"
    ''' <summary>
    ''' Unlike the other bodies, this one asks the user to quit the application, check three points,
    ''' and start it again. The three points are listed with ・ under a doubled full-width indent.
    ''' Its headline is followed by an empty line; the English twin uses a single vbCrLf there, so
    ''' the two render with different spacing.
    ''' </summary>
    Public Const gconSTR_ERR_UNKNOWN_JPN As String = "原因不明のエラーが発生しました。" & vbCrLf & vbCrLf & _
                                                     "　このアプリケーションをいったん終了し以下のことを確認してください。" & vbCrLf & _
                                                     "　　・パソコンとDMシステムが正しく接続されていますか？" & vbCrLf & _
                                                     "　　・DMシステムは通常モードで起動していますか？" & vbCrLf & _
                                                     "　　・通信設定は正しく設定されていますか？" & vbCrLf & _
                                                     "　確認が済みましたら、再度アプリケーションを起動してください。"
    ''' <summary>
    ''' A question rather than an error. It tells the user that 「キャンセル」 goes back to choose another
    ''' file and that 「再試行」 continues the update with this one. Whatever shows it has to offer
    ''' exactly those two choices, and treating Retry as a stop would do the opposite of what the
    ''' text promises.
    ''' </summary>
    Public Const gconSTR_INFO_FW_OLD_JPN As String = "更新ファイルが古いバージョンです。" & vbCrLf & vbCrLf & _
                                                     "　お持ちのファイルが古いバージョンの場合は、最新の更新用" & vbCrLf & _
                                                     "　ファイルを入手してください。" & vbCrLf & vbCrLf & _
                                                     "　ファイルを選択し直す場合は、「キャンセル」をクリックしてください。" & vbCrLf & _
                                                     "　このまま更新を続ける場合は、「再試行」をクリックしてください。"
    ''' <summary>
    ''' Step 1 instructions, numbered ① to ⑤: connect by USB, pick the file with the 「...」 button at
    ''' upper right, set the port with 「通信設定」 at lower left, make sure the FW switch is on the 「-」
    ''' side, and power the unit on. The English twin has four steps, a to d, and leaves out the
    ''' switch check, so the two texts do not have the same line count.
    ''' </summary>
    Public Const gconSTR_PROCINFO01_1_JPN As String = "１．開始" & vbCrLf & vbCrLf & _
                                                      "　①DMシステムとパソコンをUSBケーブルで接続してください。" & vbCrLf & _
                                                      "　②右上の「...」をクリックして更新用ファームウェアのファイルを選択してください。" & vbCrLf & _
                                                      "　③左下の「通信設定」をクリックして通信ポートの設定を行ってください。" & vbCrLf & _
                                                      "　④DMシステムの前面パネルにある「FW」スイッチが「-」側にあることを確認してください。" & vbCrLf & _
                                                      "　  もし「W」側でしたら「-」側へ動かしてください。" & vbCrLf & _
                                                      "　⑤DMシステム主電源を入れてください。" & vbCrLf & vbCrLf & _
                                                      "　上記の作業が終わりましたら、「次へ」をクリックしてください。"
    ''' <summary>
    ''' gconSTR_PROCINFO02_2_JPN is this text plus a completion notice and a prompt to press 「次へ」.
    ''' So _1 fits while parameters are being read, and _2 fits once reading is done. The shared
    ''' lines are typed out twice rather than built from _1, so a change to one must be copied to
    ''' the other.
    ''' </summary>
    Public Const gconSTR_PROCINFO02_1_JPN As String = "２．更新前パラメーターの取得" & vbCrLf & vbCrLf & _
                                                      "　DMシステムに記録されているパラメーターを取得しています。" & vbCrLf & _
                                                      "　DMシステムの電源を切らないでしばらくお待ちください。"
    Public Const gconSTR_PROCINFO02_2_JPN As String = "２．更新前パラメーターの取得" & vbCrLf & vbCrLf & _
                                                      "　DMシステムに記録されているパラメーターを取得しています。" & vbCrLf & _
                                                      "　DMシステムの電源を切らないでしばらくお待ちください。" & vbCrLf & vbCrLf & _
                                                      "　更新前パラメーターの取得が完了しました。" & vbCrLf & _
                                                      "　「次へ」をクリックしてください。"
    ''' <summary>
    ''' Short status lines for step 2. The ongoing form ends with a run of dots; the finished form
    ''' has none. Each is a single line, unlike the step texts, and the English twins follow the
    ''' same pairing.
    ''' </summary>
    Public Const gconSTR_PROCPROC02_1_JPN As String = "パラメーター取得中 ………"
    Public Const gconSTR_PROCPROC02_2_JPN As String = "パラメーター取得完了"
    ''' <summary>
    ''' Step 3 tells the user to compare the before and after versions shown at upper right. It
    ''' states that the process cannot go on until an update file has been chosen. It is also the
    ''' first step text that names 「中止」 as the way out.
    ''' </summary>
    Public Const gconSTR_PROCINFO03_1_JPN As String = "３．ファームウェアのバージョン確認" & vbCrLf & vbCrLf & _
                                                      "　右上に表示されている更新前、更新後のファームウェアのバージョンを確認してください。" & vbCrLf & _
                                                      "　更新用ファームウェアのファイルが未選択の場合は処理を続けることが出来ません。" & vbCrLf & _
                                                      "　右上の「...」をクリックしてファイルを選択してください。" & vbCrLf & vbCrLf & _
                                                      "　確認が終わりましたら「次へ」をクリックしてください。" & vbCrLf & vbCrLf & _
                                                      "　更新処理を中断する場合は「中止」をクリックしてください。"
    ''' <summary>
    ''' Step 4 has the user power off, move the FW switch from 「-」 to 「W」, power on, and check that
    ''' the system LED blinks alternately green and red. Its warning says that pressing 「次へ」 starts
    ''' the firmware update and that the update cannot be stopped after that. This is the last text
    ''' offering 「中止」 before that phase.
    ''' </summary>
    Public Const gconSTR_PROCINFO04_1_JPN As String = "４．ファームウェアの更新準備" & vbCrLf & vbCrLf & _
                                                      "　ファームウェアの更新を行います。" & vbCrLf & _
                                                      "　①DMシステムの主電源を切ってください。" & vbCrLf & _
                                                      "　②DMシステムの前面パネルにある「FW」スイッチを「W」側へ動かしてください。" & vbCrLf & _
                                                      "　③DMシステムの主電源を入れてください。" & vbCrLf & _
                                                      "　　システムLEDが「緑⇔赤」と交互に点滅していることを確認してから" & vbCrLf & _
                                                      "　　「次へ」をクリックしてください。" & vbCrLf & vbCrLf & _
                                                      "　注意！：「次へ」をクリックすることでファームウェアの更新が始まります。" & vbCrLf & _
                                                      "　　　　　更新が始まると処理を中断することはできません。" & vbCrLf & vbCrLf & _
                                                      "　更新処理を中断する場合は「中止」をクリックしてください。"
    ''' <summary>
    ''' Step 5 says the firmware write takes two to three minutes and names no way to cancel.
    ''' gconSTR_PROCINFO05_2_JPN repeats every line and appends a closing sentence asking for 「次へ」,
    ''' so wording edits have to be made in both.
    ''' </summary>
    Public Const gconSTR_PROCINFO05_1_JPN As String = "５．ファームウェアの更新中" & vbCrLf & vbCrLf & _
                                                      "　ファームウェアを更新しています。" & vbCrLf & _
                                                      "　※この処理は２～３分ほどかかります。" & vbCrLf & vbCrLf & _
                                                      "　更新中はDMシステムの電源を切らずにしばらくお待ちください。" & vbCrLf & vbCrLf & _
                                                      "　注意！：更新中にDMシステムの電源が落ちた場合は動作保証をすることができません。" & vbCrLf & _
                                                      "　　　　　もし不慮の事故により電源が落ちた場合は弊社サポートまでご連絡ください。"
    ''' <summary>
    ''' Finished form of step 5: all lines of gconSTR_PROCINFO05_1_JPN repeated, then an empty line
    ''' and a sentence saying the update is done and asking for 「次へ」.
    ''' </summary>
    Public Const gconSTR_PROCINFO05_2_JPN As String = "５．ファームウェアの更新中" & vbCrLf & vbCrLf & _
                                                      "　ファームウェアを更新しています。" & vbCrLf & _
                                                      "　※この処理は２～３分ほどかかります。" & vbCrLf & vbCrLf & _
                                                      "　更新中はDMシステムの電源を切らずにしばらくお待ちください。" & vbCrLf & vbCrLf & _
                                                      "　注意！：更新中にDMシステムの電源が落ちた場合は動作保証をすることができません。" & vbCrLf & _
                                                      "　　　　　もし不慮の事故により電源が落ちた場合は弊社サポートまでご連絡ください。" & vbCrLf & vbCrLf & _
                                                      "　更新作業が終了しました。「次へ」をクリックしてください。"
    ''' <summary>
    ''' Step 6 reverses step 4: power off, move the switch back from 「W」 to 「-」, power on, and wait
    ''' for the LED to glow steady green instead of blinking. Its warning says that stopping here
    ''' leaves the unit's operation unassured. Unlike steps 3 and 4, it offers no 「中止」 line.
    ''' </summary>
    Public Const gconSTR_PROCINFO06_1_JPN As String = "６．パラメーターの更新準備" & vbCrLf & vbCrLf & _
                                                      "　パラメーターの更新を行います。" & vbCrLf & _
                                                      "　①DMシステムの主電源を切ってください。" & vbCrLf & _
                                                      "　②DMシステムの前面パネルにある「FW」スイッチを「-」側へ動かしてください。" & vbCrLf & _
                                                      "　③DMシステムの主電源を入れてください。" & vbCrLf & _
                                                      "　　システムLEDが「緑」に点灯していることを確認してから" & vbCrLf & _
                                                      "　　「次へ」をクリックしてください。" & vbCrLf & vbCrLf & _
                                                      "　注意！：「次へ」をクリックすることでパラメーターの更新が始まります。" & vbCrLf & _
                                                      "　　　　　ここで更新処理を中断した場合にはDMシステムの動作を保証することができません。"
    ''' <summary>
    ''' Step 7 in its running form. gconSTR_PROCINFO07_2_JPN adds only the completion lines,
    ''' following the same pattern as steps 2 and 5: _1 while running, _2 when finished.
    ''' </summary>
    Public Const gconSTR_PROCINFO07_1_JPN As String = "７．パラメーターの更新中" & vbCrLf & vbCrLf & _
                                                      "　パラメーターを更新しています。" & vbCrLf & _
                                                      "　更新中はDMシステムの電源を切らずにしばらくお待ちください。" & vbCrLf & vbCrLf & _
                                                      "　注意！：更新中にDMシステムの電源が落ちた場合は動作保証をすることができません。" & vbCrLf & _
                                                      "　　　　　もし不慮の事故により電源が落ちた場合は弊社サポートまでご連絡ください。"
    Public Const gconSTR_PROCINFO07_2_JPN As String = "７．パラメーターの更新中" & vbCrLf & vbCrLf & _
                                                      "　パラメーターを更新しています。" & vbCrLf & _
                                                      "　更新中はDMシステムの電源を切らずにしばらくお待ちください。" & vbCrLf & vbCrLf & _
                                                      "　注意！：更新中にDMシステムの電源が落ちた場合は動作保証をすることができません。" & vbCrLf & _
                                                      "　　　　　もし不慮の事故により電源が落ちた場合は弊社サポートまでご連絡ください。" & vbCrLf & vbCrLf & _
                                                      "　パラメーターの更新が完了しました。" & vbCrLf & _
                                                      "　「次へ」をクリックしてください。"
    ''' <summary>
    ''' The status lines for step 7 are cumulative. _2 repeats that initialization is done before
    ''' saying writing is under way, and _3 reports both as done. Showing only the newest string
    ''' therefore still shows the whole history, and _2 and _3 each need room for two lines because
    ''' of the embedded vbCrLf.
    ''' </summary>
    Public Const gconSTR_PROCPROC07_1_JPN As String = "パラメーター初期化中 ………"
    ''' <summary>
    ''' The embedded vbCrLf puts the finished initialization on the first line and the ongoing write
    ''' on the second. gconSTR_PROCPROC07_3_JPN keeps the same first line, so only the second line
    ''' changes between the two.
    ''' </summary>
    Public Const gconSTR_PROCPROC07_2_JPN As String = "パラメーター初期化完了" & vbCrLf & "パラメーター書き込み中 ………"
    Public Const gconSTR_PROCPROC07_3_JPN As String = "パラメーター初期化完了" & vbCrLf & "パラメーター書き込み完了"
    ''' <summary>
    ''' The normal ending asks the user to restart the unit and check that the version shown at
    ''' start-up equals the 「更新後」 one. A version still equal to 「更新前」 means the update failed and
    ''' must be redone from the start. Those two words are the captions gconSTR_FWINFO_NEW_JPN and
    ''' gconSTR_FWINFO_OLD_JPN, so the texts depend on each other.
    ''' </summary>
    Public Const gconSTR_PROCINFO08_1_JPN As String = "８．更新作業の終了" & vbCrLf & vbCrLf & _
                                                      "　更新作業が終了しました。" & vbCrLf & _
                                                      "　DMシステムを再起動しファームウェアのバージョンが" & vbCrLf & _
                                                      "　「更新後」のバージョンと同じことを確認してください。" & vbCrLf & _
                                                      "　バージョンはDMシステムを起動した時に表示されます。" & vbCrLf & vbCrLf & _
                                                      "　もしバージョンが「更新前」のバージョンのままの場合は更新が失敗しています。" & vbCrLf & _
                                                      "　更新作業を最初からやり直してください。"
    ''' <summary>
    ''' Aborted ending for step 8: a headline and one sentence, with no recovery steps.
    ''' </summary>
    Public Const gconSTR_PROCINFO08_2_JPN As String = "８．更新作業の中止" & vbCrLf & vbCrLf & _
                                                      "　更新作業を中止しました。"
    ''' <summary>
    ''' Progress lines for building binary data from the update file: start, reading, done. The
    ''' reading form ends with a full-width colon, so text concatenated after it follows the colon
    ''' directly, with no further separator.
    ''' </summary>
    Public Const gconSTR_PROCPROCHR_1_JPN As String = "バイナリ・データ作成開始"
    Public Const gconSTR_PROCPROCHR_2_JPN As String = "バイナリ・データ読み込み中　："
    Public Const gconSTR_PROCPROCHR_3_JPN As String = "バイナリ・データ作成完了"
    ''' <summary>
    ''' Start and finish pairs for each update phase, declared in this order: connect, clock
    ''' setting, baud rate, erase old firmware, write new firmware, verify, final setting. Each _1
    ''' names the start, and the last member of each group names completion.
    ''' </summary>
    Public Const gconSTR_PROCPROCCN_1_JPN As String = "接続開始"
    Public Const gconSTR_PROCPROCCN_2_JPN As String = "接続完了"
    Public Const gconSTR_PROCPROCFS_1_JPN As String = "クロック設定開始"
    Public Const gconSTR_PROCPROCFS_2_JPN As String = "クロック設定完了"
    Public Const gconSTR_PROCPROCBS_1_JPN As String = "書き込みボーレート設定開始"
    Public Const gconSTR_PROCPROCBS_2_JPN As String = "書き込みボーレート設定完了"
    Public Const gconSTR_PROCPROCCE_1_JPN As String = "旧ファームウェア消去開始"
    Public Const gconSTR_PROCPROCCE_2_JPN As String = "旧ファームウェア消去完了"
    Public Const gconSTR_PROCPROCWR_1_JPN As String = "新ファームウェア書き込み開始"
    ''' <summary>
    ''' The in-progress form ends with a half-width space, which separates anything concatenated
    ''' after it from the final 中. The verify form gconSTR_PROCPROCVF_2_JPN ends the same way.
    ''' </summary>
    Public Const gconSTR_PROCPROCWR_2_JPN As String = "新ファームウェア書き込み中 "
    Public Const gconSTR_PROCPROCWR_3_JPN As String = "新ファームウェア書き込み完了"
    ''' <summary>
    ''' Verify has start, ongoing and done forms, like the write phase. gconSTR_ERR_UP_VERIFY_JPN
    ''' and gconSTR_UPERR_VERIFY_JPN are the failure texts with matching wording.
    ''' </summary>
    Public Const gconSTR_PROCPROCVF_1_JPN As String = "ベリファイ開始"
    Public Const gconSTR_PROCPROCVF_2_JPN As String = "ベリファイ中 "
    Public Const gconSTR_PROCPROCVF_3_JPN As String = "ベリファイ完了"
    ''' <summary>
    ''' Final setting has only start and done forms, and none of the gconSTR_ERR_UP_* bodies names
    ''' this phase.
    ''' </summary>
    Public Const gconSTR_PROCPROCSE_1_JPN As String = "最終設定開始"
    Public Const gconSTR_PROCPROCSE_2_JPN As String = "最終設定完了"
    ''' <summary>
    ''' One-line update error texts, each naming a single cause, such as a file that cannot be
    ''' opened, a send or receive timeout, a checksum mismatch or a missing ACK reply. They carry no
    ''' advice, unlike the multi-line gconSTR_ERR_UP_* bodies.
    ''' </summary>
    Public Const gconSTR_UPERR_FILE_JPN As String = "BINファイルが開けません。"
    Public Const gconSTR_UPERR_SENDTIMEOUT_JPN As String = "送信タイムアウトしました。"
    ''' <summary>
    ''' The retry limit 16 is written into the text itself, here and in
    ''' gconSTR_UPERR_RECVRETRYOVER_JPN. Nothing in this module ties the text to a numeric value, so
    ''' a change in the limit needs these strings and their English twins edited by hand.
    ''' </summary>
    Public Const gconSTR_UPERR_SENDRETRYOVER_JPN As String = "送信リトライ回数が16回を超えました。"
    Public Const gconSTR_UPERR_RECVTIMEOUT_JPN As String = "受信タイムアウトしました。"
    Public Const gconSTR_UPERR_RECVRETRYOVER_JPN As String = "受信リトライ回数が16回を超えました。"
    Public Const gconSTR_UPERR_CHECKSUM_JPN As String = "チェック・サム値が異常です。"
    Public Const gconSTR_UPERR_NACK_JPN As String = "正しいACK返答がありません。"
    Public Const gconSTR_UPERR_PARAMETER_JPN As String = "パラメータが異常です。"
    Public Const gconSTR_UPERR_PROTECT_JPN As String = "書込み禁止です。"
    ''' <summary>
    ''' The tags FLMD, MRG10 and MRG11 are kept inside the text as they stand. The Japanese texts
    ''' wrap them in full-width parentheses, and the English twins use angle brackets.
    ''' </summary>
    Public Const gconSTR_UPERR_FLMD_JPN As String = "書き込みエラー（FLMD）が発生しました。"
    Public Const gconSTR_UPERR_MRG10_JPN As String = "消去エラー（MRG10）が発生しました。"
    Public Const gconSTR_UPERR_MRG11_JPN As String = "内部書き込みエラー（MRG11）が発生しました。"
    Public Const gconSTR_UPERR_VERIFY_JPN As String = "ベリファイで異常が見つかりました。"
    Public Const gconSTR_UPERR_DATAFRAME_JPN As String = "データ・フレームに異常がありました。"
    Public Const gconSTR_UPERR_COMMPORT_JPN As String = "通信ポート・エラーです。"
    ''' <summary>
    ''' Unlike its neighbours, this text reports that the system's power-on could not be confirmed,
    ''' rather than a protocol failure. This matches the step texts that ask the user to switch the
    ''' unit on before pressing 「次へ」.
    ''' </summary>
    Public Const gconSTR_UPERR_CONNECT_JPN As String = "システムの電源投入を確認できませんでした"
    ''' <summary>
    ''' STOP reports a write that was stopped. UNKNOWN covers any cause not named by the other texts
    ''' in this group.
    ''' </summary>
    Public Const gconSTR_UPERR_STOP_JPN As String = "書き込みを中止しました。"
    Public Const gconSTR_UPERR_UNKNOWN_JPN As String = "不明なエラーが発生しました。"
    ''' <summary>
    ''' Captions and hints for a model and serial-number form. Names ending in T are short captions
    ''' closed by a colon; names ending in S are hints. The Japanese hints are broken by vbCrLf into
    ''' short lines, which fixes where each line breaks rather than leaving wrapping to the control
    ''' that shows them.
    ''' </summary>
    Public Const gconSTR_FU_MODELT_JPN As String = "製品型番 ："
    Public Const gconSTR_FU_MODELS_JPN As String = "更新を行う製品の型番を" & vbCrLf & "選択してください。"
    Public Const gconSTR_FU_SERIALT_JPN As String = "制御部製造番号："
    ''' <summary>
    ''' The serial hint asks for the last five digits of a number on the sticker at the rear of the
    ''' control unit. The five-digit rule appears only as text here. The two error texts below cover
    ''' the two ways the entry can be wrong: a wrong digit count or a non-digit character.
    ''' </summary>
    Public Const gconSTR_FU_SERIALS_JPN As String = "更新を行う制御部の「6EMC～」" & vbCrLf & _
                                                    "から始まる番号の下5桁を入力" & vbCrLf & _
                                                    "してください。" & vbCrLf & _
                                                    "制御部製造番号は制御部の後面" & vbCrLf & _
                                                    "に貼付されているシールをご覧" & vbCrLf & _
                                                    "ください。"
    ''' <summary>
    ''' Captions for the form's buttons. gconSTR_FU_ERR01_JPN and gconSTR_FU_ERR02_JPN tell the user
    ''' to press 「設定」 again, quoting gconSTR_FU_CMD_SET_JPN, so both must follow any change to that
    ''' caption. The cancel caption equals gconSTR_CMD_CANCEL_JPN but is a separate constant, so the
    ''' two can change independently.
    ''' </summary>
    Public Const gconSTR_FU_CMD_CANCEL_JPN As String = "中止"
    Public Const gconSTR_FU_CMD_SET_JPN As String = "設定"

    ''' <summary>
    ''' Serial-number errors: ERR01 for a digit count other than the five the hint asks for, and
    ''' ERR02 for any character that is not a digit. Each ends by asking the user to correct the
    ''' entry and press the set button again.
    ''' </summary>
    Public Const gconSTR_FU_ERR01_JPN As String = "制御部製造番号の桁数が正しくありません。" & vbCrLf & _
                                                  "正しい番号を入力してから再度「設定」ボタンをクリックしてください。"
    Public Const gconSTR_FU_ERR02_JPN As String = "制御部製造番号に数字以外の文字が入力されいます。" & vbCrLf & _
                                                  "正しい番号を入力してから再度「設定」ボタンをクリックしてください。"
    ''' <summary>
    ''' Labels for the port settings: the port number and two distinct baud rates, one for normal
    ''' communication and one for the update.
    ''' </summary>
    Public Const gconSTR_PC_PORT_JPN As String = "ポート番号："
    Public Const gconSTR_PC_COMMBRT_JPN As String = "通信用ボーレート："
    Public Const gconSTR_PC_UPBRT_JPN As String = "更新用ボーレート："
    ''' <summary>
    ''' The English block starts here and repeats the Japanese stems in the same order. Indents
    ''' mostly use two ASCII spaces where the Japanese uses a full-width space, button names are
    ''' quoted in square brackets instead of 「」, and step numbers use ASCII digits.
    ''' </summary>
    Public Const gconSTR_PROCESS_ENG As String = "Processing status"
    Public Const gconSTR_PROCESS_1_ENG As String = "1. Start"
    Public Const gconSTR_PROCESS_2_ENG As String = "2. Getting parameters"
    Public Const gconSTR_PROCESS_3_ENG As String = "3. Checking the version"
    Public Const gconSTR_PROCESS_4_ENG As String = "4. Preparing firmware update"
    Public Const gconSTR_PROCESS_5_ENG As String = "5. Firmware update"
    Public Const gconSTR_PROCESS_6_ENG As String = "6. Preparing parameter update"
    Public Const gconSTR_PROCESS_7_ENG As String = "7. Parameter update"
    Public Const gconSTR_PROCESS_8_ENG As String = "8. Quit"
    Public Const gconSTR_FWINFO_ENG As String = "Firmware information"
    Public Const gconSTR_FWINFO_FILENAME_ENG As String = "Updating file :"
    Public Const gconSTR_FWINFO_OLD_ENG As String = "Before update"
    Public Const gconSTR_FWINFO_NEW_ENG As String = "After update"
    Public Const gconSTR_CMD_CONFIG_ENG As String = "Comm settings"
    Public Const gconSTR_CMD_FORCE_ENG As String = "Forced  update"
    Public Const gconSTR_CMD_CANCEL_ENG As String = "Cancel"
    Public Const gconSTR_CMD_NEXT_ENG As String = "Next ->"
    Public Const gconSTR_ERR_COMM_ENG As String = "Communication error"
    Public Const gconSTR_ERR_COMMSET_ENG As String = "Communication setting error"
    Public Const gconSTR_ERR_UPFILE_ENG As String = "The updating file error"
    Public Const gconSTR_ERR_UPPROC_ENG As String = "The updating process error"
    Public Const gconSTR_ERR_UNDEFINE_ENG As String = "Unknown error"
    ''' <summary>
    ''' Placing vbCrLf on its own continuation line does not change the value. The &amp; and _ join
    ''' the pieces into a single constant with the same layout as the other bodies, including an
    ''' empty line after the headline.
    ''' </summary>
    Public Const gconSTR_ERR_COMM_PORT_ENG As String = "Unable to initiate the communication." & _
                                                       vbCrLf & vbCrLf & _
                                                       "  Check the connections of instrument and communication settings." & vbCrLf & _
                                                       "  If this error occurs despite of correct settings and connections, " & vbCrLf & _
                                                       "  please contact the Ixbetra office."
    Public Const gconSTR_ERR_COMM_RETRY_ENG As String = "Excessive retries occur when communicating." & vbCrLf & vbCrLf & _
                                                        "  Check the connections of instrument and communication settings." & vbCrLf & _
                                                        "  If this error occurs despite of correct settings and connections, " & vbCrLf & _
                                                        "　remove the USB cable and re-connect it after a while. " & vbCrLf & _
                                                        "  If the error can not be remedied by any solution, " & vbCrLf & _
                                                        "  please contact the Ixbetra office."
    Public Const gconSTR_ERR_COMM_TIMEOUT_ENG As String = "Time out occurs when communicating." & vbCrLf & vbCrLf & _
                                                          "  Check the connections of instrument and communication settings." & vbCrLf & _
                                                          "  If this error occurs despite of correct settings and connections, " & vbCrLf & _
                                                          "　remove the USB cable and re-connect it after a while. " & vbCrLf & _
                                                          "  If the error can not be remedied by any solution, " & vbCrLf & _
                                                          "  please contact the Ixbetra office."
    Public Const gconSTR_ERR_COMM_RES_ENG As String = "Error occurs in communication." & vbCrLf & vbCrLf & _
                                                      "  Check the connections of instrument and communication settings." & vbCrLf & _
                                                      "  If this error occurs despite of correct settings and connections, " & vbCrLf & _
                                                      "　remove the USB cable and re-connect it after a while. " & vbCrLf & _
                                                      "  If the error can not be remedied by any solution, " & vbCrLf & _
                                                      "  please contact the Ixbetra office."
    Public Const gconSTR_ERR_COMM_SETTING_ENG As String = "Incorrect communication setting." & vbCrLf & vbCrLf & _
                                                       "  Check the connections of instrument and communication settings." & vbCrLf & _
                                                       "  If this error occurs despite of correct settings and connections, " & vbCrLf & _
                                                       "　remove the USB cable and re-connect it after a while. " & vbCrLf & _
                                                       "  If the error can not be remedied by any solution, " & vbCrLf & _
                                                       "  please contact the Ixbetra office."
    ''' <summary>
    ''' The English file errors keep the Japanese split into name, contents and open failures, with
    ''' the same advice to select the file again.
    ''' </summary>
    Public Const gconSTR_ERR_UP_FILENAME_ENG As String = "The filename of updating file is not correct." & vbCrLf & vbCrLf & _
                                                         "  Select the updating file again."
    Public Const gconSTR_ERR_UP_BINARY_ENG As String = "The updating file is not correct." & vbCrLf & vbCrLf & _
                                                         "  Select the updating file again." & vbCrLf & _
                                                         "  If an error occurs despite of selecting the correct file, " & vbCrLf & _
                                                         "  there is a problem in the updating file possibly." & vbCrLf & _
                                                         "　Get the updating file again."
    Public Const gconSTR_ERR_UP_OPEN_ENG As String = "The updating file can not be opened." & vbCrLf & vbCrLf & _
                                                     "  Select the updating file again."
    ''' <summary>
    ''' Same headline as gconSTR_ERR_COMM_PORT_ENG but with the unplug-and-replug advice added, as
    ''' in the Japanese pair.
    ''' </summary>
    Public Const gconSTR_ERR_UP_PORT_ENG As String = "Unable to initiate the communication." & vbCrLf & vbCrLf & _
                                                       "  Check the connections of instrument and communication settings." & vbCrLf & _
                                                       "  If this error occurs despite of correct settings and connections, " & vbCrLf & _
                                                       "  remove the USB cable and re-connect it after a while. " & vbCrLf & _
                                                       "　If the error can not be remedied by any solution, " & vbCrLf & _
                                                       "  please contact the Ixbetra office."
    Public Const gconSTR_ERR_UP_CONNECT_ENG As String = "The connection for updating can not be established." & vbCrLf & vbCrLf & _
                                                       "  Check the connections of instrument and communication settings." & vbCrLf & _
                                                       "  If this error occurs despite of correct settings and connections, " & vbCrLf & _
                                                       "  remove the USB cable and re-connect it after a while. " & vbCrLf & _
                                                       "　If the error can not be remedied by any solution, " & vbCrLf & _
                                                       "  please contact the Ixbetra office."
    Public Const gconSTR_ERR_UP_RETRY_ENG As String = "Excessive retry occurs when updating process." & vbCrLf & vbCrLf & _
                                                      "  Check the connections of instrument and communication settings." & vbCrLf & _
                                                      "  If this error occurs despite of correct settings and connections, " & vbCrLf & _
                                                      "  remove the USB cable and re-connect it after a while. " & vbCrLf & _
                                                      "　If the error can not be remedied by any solution, " & vbCrLf & _
                                                      "  please contact the Ixbetra office."
    Public Const gconSTR_ERR_UP_TIMEOUT_ENG As String = "Timeout occurs when updating process." & vbCrLf & vbCrLf & _
                                                        "  Check the connections of instrument and communication settings." & vbCrLf & _
                                                        "  If this error occurs despite of correct settings and connections, " & vbCrLf & _
                                                        "  remove the USB cable and re-connect it after a while. " & vbCrLf & _
                                                        "　If the error can not be remedied by any solution, " & vbCrLf & _
                                                        "  please contact the Ixbetra office."
    ''' <summary>
    ''' The English setting, erase, write and verify bodies end with the support line and have no
    ''' unplug step, matching the Japanese group.
    ''' </summary>
    Public Const gconSTR_ERR_UP_SETTING_ENG As String = "The failure occurs when setting the updating process. " & vbCrLf & vbCrLf & _
                                                       "  Check the connections of instrument and communication settings." & vbCrLf & _
                                                       "  If this error occurs despite of correct settings and connections, " & vbCrLf & _
                                                       "  please contact the Ixbetra office."
    Public Const gconSTR_ERR_UP_ERASE_ENG As String = "The failure occurs when erasing the firmware." & vbCrLf & vbCrLf & _
                                                       "  Check the connections of instrument and communication settings." & vbCrLf & _
                                                       "  If this error occurs despite of correct settings and connections, " & vbCrLf & _
                                                       "  please contact the Ixbetra office."
    Public Const gconSTR_ERR_UP_WRITE_ENG As String = "The failure occurs when writing the firmware." & vbCrLf & vbCrLf & _
                                                       "  Check the connections of instrument and communication settings." & vbCrLf & _
                                                       "  If this error occurs despite of correct settings and connections, " & vbCrLf & _
                                                       "  please contact the Ixbetra office."
    Public Const gconSTR_ERR_UP_VERIFY_ENG As String = "The failure occurs when verifying the firmware." & vbCrLf & vbCrLf & _
                                                       "  Check the connections of instrument and communication settings." & vbCrLf & _
                                                       "  If this error occurs despite of correct settings and connections, " & vbCrLf & _
                                                       "  please contact the Ixbetra office."
    ''' <summary>
    ''' No empty line follows the headline here, unlike gconSTR_ERR_UNKNOWN_JPN. The three checks
    ''' are plain indented questions without the ・ marks.
    ''' </summary>
    Public Const gconSTR_ERR_UNKNOWN_ENG As String = "Unknown error occurs." & vbCrLf & _
                                                     "  Quit this application, and confirm the following matters." & vbCrLf & _
                                                     "    Is your computer connected with the DM system correctly?" & vbCrLf & _
                                                     "    Is your DM system started up in normal mode?" & vbCrLf & _
                                                     "    Is your communication setting set correctly?" & vbCrLf & _
                                                     "  Re-start the application after checkings."
    ''' <summary>
    ''' Same choice as the Japanese twin: [Cancel] goes back to choose another file, and [Retry]
    ''' continues with the old-version file. The headline is followed by a single vbCrLf, not an
    ''' empty line.
    ''' </summary>
    Public Const gconSTR_INFO_FW_OLD_ENG As String = "Update file is an old version." & vbCrLf & _
                                                     "  If the file you have an older version, please get the file for the latest updates." & _
                                                     vbCrLf & vbCrLf & _
                                                     "  If you re-select thefile, click [Cancel] button." & vbCrLf & _
                                                     "  If you will continue to update, click [Retry] button."
    ''' <summary>
    ''' Four steps, a to d, one fewer than the Japanese twin. There is no FW switch check, and the
    ''' last step asks for start-up in normal mode instead of only switching power on. Long steps
    ''' wrap onto indented second lines with vbCrLf to keep each line short.
    ''' </summary>
    Public Const gconSTR_PROCINFO01_1_ENG As String = "1. Start" & vbCrLf & vbCrLf & _
                                                      "  a. Connect your computer and DM system with USB cable." & vbCrLf & _
                                                      "  b. Click [...] on the upper right, and choose the update file " & vbCrLf & _
                                                      "     for firmware." & vbCrLf & _
                                                      "  c. Click [Comm Setting] on the lower left, " & vbCrLf & _
                                                      "     and set the communication port." & vbCrLf & _
                                                      "  d. Start your DM system in normal mode." & vbCrLf & vbCrLf & _
                                                      "  Once those tasks above finished, click [Next]."

    ''' <summary>
    ''' Same pairing as the Japanese step 2 text, _1 while running and _2 when finished; _2 repeats
    ''' all four lines of _1 literally before the completion lines.
    ''' </summary>
    Public Const gconSTR_PROCINFO02_1_ENG As String = "2. Getting the previous parameters before update" & vbCrLf & vbCrLf & _
                                                      "  Getting parameters stored in the DM system." & vbCrLf & _
                                                      "  Do not turn off the power of your DM system." & vbCrLf & _
                                                      "  Please wait for a while."
    Public Const gconSTR_PROCINFO02_2_ENG As String = "2. Getting the previous parameters before update" & vbCrLf & vbCrLf & _
                                                      "  Getting parameters stored in the DM system." & vbCrLf & _
                                                      "  Do not turn off the power of your DM system." & vbCrLf & _
                                                      "  Please wait for a while." & vbCrLf & vbCrLf & _
                                                      "  Getting the parameters before update has been completed." & vbCrLf & _
                                                      "  Click [Next]."
    Public Const gconSTR_PROCPROC02_1_ENG As String = "Now getting parameters. . ."
    Public Const gconSTR_PROCPROC02_2_ENG As String = "Getting parameters completed."

    Public Const gconSTR_PROCINFO03_1_ENG As String = "3. Checking the version of firmware" & vbCrLf & vbCrLf & _
                                                      "  Check the firmware version before/after update, on the upper right." & vbCrLf & _
                                                      "  If the update file for firmware is not selected, " & vbCrLf & _
                                                      "  this process cannot proceed." & vbCrLf & _
                                                      "  Click [...] on the upper right, and choose the file." & vbCrLf & vbCrLf & _
                                                      "  Click [Next] after checkings." & vbCrLf & vbCrLf & _
                                                      "  Click [Stop] if updating work needs to be stopped."
    ''' <summary>
    ''' Here [Next] starts the firmware update, and [Stop] is named as the way out before it begins.
    ''' The switch goes to [W], and the LED should blink green and red, as in the Japanese twin.
    ''' </summary>
    Public Const gconSTR_PROCINFO04_1_ENG As String = "4. Preparation for firmware update" & vbCrLf & vbCrLf & _
                                                      "  Firmware update will be started." & vbCrLf & _
                                                      "  a. Turn off the main power of your DM system." & vbCrLf & _
                                                      "  b. On the front panel of your DM system, change the FW switch " & vbCrLf & _
                                                      "     to the [W] side." & vbCrLf & _
                                                      "  c. Turn on the main power of your DM system." & vbCrLf & _
                                                      "     Confirm system LED blinking green and red, and click [Next]." & vbCrLf & vbCrLf & _
                                                      "  CAUTION! : Firmware update will be started by clicking [Next]. " & vbCrLf & _
                                                      "             Once the firmware update is started, it can not be " & vbCrLf & _
                                                      "             aborted during the process." & vbCrLf & vbCrLf & _
                                                      "  Click [Stop] if updating work needs to be stopped."

    ''' <summary>
    ''' Step 5 in English. gconSTR_PROCINFO05_2_ENG repeats it in full and adds the completion
    ''' sentence, so edits go into both.
    ''' </summary>
    Public Const gconSTR_PROCINFO05_1_ENG As String = "5. Now updating the firmware" & vbCrLf & vbCrLf & _
                                                      "  The firmware is updating." & vbCrLf & _
                                                      "  *This process takes 2 or 3 minutes approximately." & vbCrLf & vbCrLf & _
                                                      "  Do not turn off the power of your DM system in the middle of " & vbCrLf & _
                                                      "  updating process." & vbCrLf & _
                                                      "  Please wait for a while." & vbCrLf & _
                                                      "  CAUTION! : If the power of DM system shut down by any possibility, " & vbCrLf & _
                                                      "             Ixbetra can not gurantee proper operation of the product." & vbCrLf & _
                                                      "             If the power of DM system shut down accidentally, " & vbCrLf & _
                                                      "             please contact the Ixbetra office."
    Public Const gconSTR_PROCINFO05_2_ENG As String = "5. Now updating the firmware" & vbCrLf & vbCrLf & _
                                                      "  The firmware is updating." & vbCrLf & _
                                                      "  *This process takes 2 or 3 minutes approximately." & vbCrLf & vbCrLf & _
                                                      "  Do not turn off the power of your DM system in the middle of " & vbCrLf & _
                                                      "  updating process." & vbCrLf & _
                                                      "  Please wait for a while." & vbCrLf & _
                                                      "  CAUTION! : If the power of DM system shut down by any possibility, " & vbCrLf & _
                                                      "             Ixbetra can not gurantee proper operation of the product." & vbCrLf & _
                                                      "             If the power of DM system shut down accidentally, " & vbCrLf & _
                                                      "             please contact the Ixbetra office." & vbCrLf & vbCrLf & _
                                                      "  The firmware update is completed. Click [Next]."

    ''' <summary>
    ''' Step 6 in English: switch back to [-], check for a steady green LED, and no line offering to
    ''' stop.
    ''' </summary>
    Public Const gconSTR_PROCINFO06_1_ENG As String = "6. Preparation for updating parameters" & vbCrLf & vbCrLf & _
                                                      "  Updating parameters will be started." & vbCrLf & _
                                                      "  a. Turn off the main power of your DM system." & vbCrLf & _
                                                      "  b. On the front panel of your DM system, change the FW switch " & vbCrLf & _
                                                      "     to the [-] side." & vbCrLf & _
                                                      "  c. Turn on the main power of your DM system." & vbCrLf & _
                                                      "     Confirm system LED lighted up in green, and click [Next]." & vbCrLf & vbCrLf & _
                                                      "  CAUTION! : After clicking [Next], updating parameters will be started." & vbCrLf & _
                                                      "             Ixbetra can not gurantee proper operation of the DM system " & vbCrLf & _
                                                      "             if the updating is aborted in the middle of process."
    Public Const gconSTR_PROCINFO07_1_ENG As String = "7. Now updating parameters" & vbCrLf & vbCrLf & _
                                                      "  Currently parameters are in updating process." & vbCrLf & _
                                                      "  Do not turn off the power of your DM system when updating." & vbCrLf & _
                                                      "  Please wait for a while." & vbCrLf & vbCrLf & _
                                                      "  CAUTION! : Ixbetra can not gurantee proper operation of the DM system " & vbCrLf & _
                                                      "             if it has been shut down in the middle of updating." & vbCrLf & _
                                                      "             If your DM system has been accidentaly shut down " & vbCrLf & _
                                                      "             when updating, " & vbCrLf & _
                                                      "             Please contact the Ixbetra office."
    Public Const gconSTR_PROCINFO07_2_ENG As String = "7. Now updating parameters" & vbCrLf & vbCrLf & _
                                                      "  Currently parameters are in updating process." & vbCrLf & _
                                                      "  Do not turn off the power of your DM system when updating." & vbCrLf & _
                                                      "  Please wait for a while." & vbCrLf & vbCrLf & _
                                                      "  CAUTION! : Ixbetra can not gurantee proper operation of the DM system " & vbCrLf & _
                                                      "             if it has been shut down in the middle of updating." & vbCrLf & _
                                                      "             If your DM system has been accidentaly shut down " & vbCrLf & _
                                                      "             when updating, " & vbCrLf & _
                                                      "             Please contact the Ixbetra office." & vbCrLf & vbCrLf & _
                                                      "  Updating parameters completed. Click [Next]."
    ''' <summary>
    ''' Cumulative, like the Japanese status lines: each later string restates the finished
    ''' initialization, and _2 and _3 span two lines.
    ''' </summary>
    Public Const gconSTR_PROCPROC07_1_ENG As String = "Now initializing parameters. . ."
    Public Const gconSTR_PROCPROC07_2_ENG As String = "Initializing parameters completed." & vbCrLf & "Now writing parameters. . ."
    Public Const gconSTR_PROCPROC07_3_ENG As String = "Initializing parameters completed." & vbCrLf & "Writing parameters completed."
    ''' <summary>
    ''' The English ending does not quote the Before and After captions. It asks the user to compare
    ''' the restarted unit's version with the updated version in plain words.
    ''' </summary>
    Public Const gconSTR_PROCINFO08_1_ENG As String = "8. Completion of updating work" & vbCrLf & vbCrLf & _
                                                      "  Updating work is completed." & vbCrLf & _
                                                      "  Re-start your DM system." & vbCrLf & _
                                                      "  Make sure the current firmware version is the same as of " & vbCrLf & _
                                                      "  updated version." & vbCrLf & vbCrLf & _
                                                      "  If the firmware version does not change from one before update, " & vbCrLf & _
                                                      "  it means the update has failed." & vbCrLf & _
                                                      "  Start over the updating work from the beginning."
    Public Const gconSTR_PROCINFO08_2_ENG As String = "8. Abort updating" & vbCrLf & vbCrLf & _
                                                      "　Updating work is aborted."
    ''' <summary>
    ''' The reading form ends with ": ", a colon then a space, so text concatenated after it starts
    ''' one space after the colon.
    ''' </summary>
    Public Const gconSTR_PROCPROCHR_1_ENG As String = "Now creating binary data. . ."
    Public Const gconSTR_PROCPROCHR_2_ENG As String = "Now reading BIN file : "
    Public Const gconSTR_PROCPROCHR_3_ENG As String = "Creating binary data completed."
    Public Const gconSTR_PROCPROCCN_1_ENG As String = "Connection started"
    Public Const gconSTR_PROCPROCCN_2_ENG As String = "Connection completed"
    Public Const gconSTR_PROCPROCFS_1_ENG As String = "Clock setting started"
    Public Const gconSTR_PROCPROCFS_2_ENG As String = "Clock setting completed"
    Public Const gconSTR_PROCPROCBS_1_ENG As String = "Baud rate setting started"
    Public Const gconSTR_PROCPROCBS_2_ENG As String = "Baud rate setting completed"
    Public Const gconSTR_PROCPROCCE_1_ENG As String = "Erasing the old firmware started"
    Public Const gconSTR_PROCPROCCE_2_ENG As String = "Erasing the old firmware completed"
    Public Const gconSTR_PROCPROCWR_1_ENG As String = "Writing new firmware started"
    ''' <summary>
    ''' The trailing space after "firmware", matching gconSTR_PROCPROCVF_2_ENG, keeps appended text
    ''' apart from the last word.
    ''' </summary>
    Public Const gconSTR_PROCPROCWR_2_ENG As String = "Now writing new firmware "
    Public Const gconSTR_PROCPROCWR_3_ENG As String = "Writing new firmware completed"
    Public Const gconSTR_PROCPROCVF_1_ENG As String = "Verifying started"
    Public Const gconSTR_PROCPROCVF_2_ENG As String = "Now verifying "
    Public Const gconSTR_PROCPROCVF_3_ENG As String = "Verifying completed"
    Public Const gconSTR_PROCPROCSE_1_ENG As String = "Final setting started"
    Public Const gconSTR_PROCPROCSE_2_ENG As String = "Final setting completed"
    Public Const gconSTR_UPERR_FILE_ENG As String = "BIN file can not be opened."
    Public Const gconSTR_UPERR_SENDTIMEOUT_ENG As String = "Sending ended: Send timeout."
    ''' <summary>
    ''' The count 16 is literal text here too, as in the Japanese twin and
    ''' gconSTR_UPERR_RECVRETRYOVER_ENG.
    ''' </summary>
    Public Const gconSTR_UPERR_SENDRETRYOVER_ENG As String = "The number of Send Retry counts over 16 times."
    Public Const gconSTR_UPERR_RECVTIMEOUT_ENG As String = "Receiving ended: Receive timeout."
    Public Const gconSTR_UPERR_RECVRETRYOVER_ENG As String = "The number of Receive Retry counts over 16 times."
    Public Const gconSTR_UPERR_CHECKSUM_ENG As String = "Checksum value failure found."
    Public Const gconSTR_UPERR_NACK_ENG As String = "The correct ACK reply can not be found."
    Public Const gconSTR_UPERR_PARAMETER_ENG As String = "Parameter failure found."
    Public Const gconSTR_UPERR_PROTECT_ENG As String = "Writing is inhibited."
    Public Const gconSTR_UPERR_FLMD_ENG As String = "Writing error <FLMD> occurs."
    Public Const gconSTR_UPERR_MRG10_ENG As String = "Erasing error <MRG10> occurs."
    Public Const gconSTR_UPERR_MRG11_ENG As String = "Internal writing error <MRG11> occurs."
    Public Const gconSTR_UPERR_VERIFY_ENG As String = "The verifying failure has been found."
    Public Const gconSTR_UPERR_DATAFRAME_ENG As String = "Data frame failure has been found."
    Public Const gconSTR_UPERR_COMMPORT_ENG As String = "The communication port error occurs."
    Public Const gconSTR_UPERR_CONNECT_ENG As String = "The system power-on can not be detected."
    Public Const gconSTR_UPERR_STOP_ENG As String = "Writing has been stopped."
    Public Const gconSTR_UPERR_UNKNOWN_ENG As String = "The unknown error occurs."
    ''' <summary>
    ''' The English model hint is a single line with no vbCrLf, whereas the Japanese one is broken
    ''' in two.
    ''' </summary>
    Public Const gconSTR_FU_MODELT_ENG As String = "Product Model number :"
    Public Const gconSTR_FU_MODELS_ENG As String = "Select the Model number for your updating product."
    Public Const gconSTR_FU_SERIALT_ENG As String = "Control unit serial number :"
    ''' <summary>
    ''' The English hint is one long line plus one vbCrLf, so where it wraps depends on the width of
    ''' whatever shows it, unlike the hand-broken Japanese text. It states the five-digit rule in
    ''' parentheses.
    ''' </summary>
    Public Const gconSTR_FU_SERIALS_ENG As String = "Enter the control unit serial number (5 digits) of your updating product." & vbCrLf & _
                                                    "The control unit serial number (the last five digits of the number of the 6EMC～) " & _
                                                    " can be checked on the product label that is attached on the product."
    Public Const gconSTR_FU_CMD_CANCEL_ENG As String = "Cancel"
    Public Const gconSTR_FU_CMD_SET_ENG As String = "Set"

    ''' <summary>
    ''' Both errors quote the [Set] button, whose caption is gconSTR_FU_CMD_SET_ENG, so a caption
    ''' change needs these texts edited too.
    ''' </summary>
    Public Const gconSTR_FU_ERR01_ENG As String = "The wrong number of digits was entered for the control unit serial number field." & vbCrLf & _
                                                  "Enter the correct control unit serial number, and click [Set] again."
    Public Const gconSTR_FU_ERR02_ENG As String = "Non-numerical character was entered for the control unit serial number field." & vbCrLf & _
                                                  "Enter the correct control unit serial number, and click [Set] again."
    ''' <summary>
    ''' The English labels end with " :", a space before the colon, while the Japanese ones end with
    ''' a full-width colon.
    ''' </summary>
    Public Const gconSTR_PC_PORT_ENG As String = "Comm port :"
    Public Const gconSTR_PC_COMMBRT_ENG As String = "Comm baud rate :"
    Public Const gconSTR_PC_UPBRT_ENG As String = "Update baud rate :"
End Module
