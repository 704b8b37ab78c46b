''' <summary>
''' Holds the state shared across the firmware update program as public module variables, so any
''' code in the project can read and change it without passing it along. The groups cover the loaded
''' bin file with its block data and checksums, old and new firmware versions, send and receive
''' buffers with their timers and counters, process stage and error codes, and device version
''' details. Every variable starts at its language default (zero, False or Nothing).
''' </summary>
Module basVariable
    '-----------------------------------------------------------
    '   ファームウェアアップデート グローバル変数
    '-----------------------------------------------------------
    Public gintLanguage As Integer  '0:日本語、1:英語
    Public gblnDebug As Boolean
    Public gblnForce As Boolean

    Public gstrBinFileName As String
    Public gstrBinFileTitle As String
    Public glngBinSize As Long

    Public gstrBinDataStr As String
    ''' <summary>
    ''' Rows run from 0 to BLOCK_MAX - 1, and each row holds 256 bytes (0 to 255), so the capacity
    ''' is BLOCK_MAX times 256 bytes. The array is allocated at that size from the start.
    ''' </summary>
    Public gbytBinData(BLOCK_MAX - 1, 255) As Byte         'binファイル変換済みデータ
    ''' <summary>
    ''' Declared with an upper bound of 63, so it has 64 entries.
    ''' </summary>
    Public gintCheckSumValue(63) As Integer                  'チェックサム

    Public gbytFWOldVer As Byte      'ファームウェア旧バージョン
    Public gbytFWOldRev As Byte      'ファームウェア旧リビジョン
    Public gbytFWNewVer As Byte      'ファームウェア新バージョン
    Public gbytFWNewRev As Byte      'ファームウェア新リビジョン
    Public gblnFWNewChk As Boolean   'ファームウェア更新可、不可

    Public gintWritePointer As Integer  '書き込み先ブロックポインタ
    Public gbytUpErrCode As Byte        'フラッシュタイプエラーコード
    Public gbytErrStatus As Byte        'エラー発生時のステータス
    Public gbytCommStatus As Byte       'フラッシュタイプ通信ステータス(システムステータス)
    Public gbytSendKind As Byte         '送信データの種類

    Public gintSendTimer As Integer     '送信タイムアウトタイマ
    Public gbytRecvKind As Byte         '受信データの種類
    Public gintRecvTimer As Integer     '受信信タイムアウトタイマ

    Public gbytRetryCount As Byte       'リトライカウンタ
    Public gbytUpdateErr As Byte        '更新エラー有り無し
    Public gbytProcessCnt As Byte       '現在の更新処理の段階
    Public gbytProcessErr As Byte       '異常が発生している工程
    Public gstrProcessStr As String     '処理表示用

    Public gblnForceUpdate As Boolean   '強制アップデートフラグ

    Public gbytAdmin As Byte        '管理者・ユーザー切替
    Public gstrAdminPass As String

    '-----------------------------------------------------------------------
    '   送信データ格納構造体
    '-----------------------------------------------------------------------
    Structure SEND_DATA
        ''' <summary>
        ''' Declared with no bounds, so each block's byte array is Nothing until it is sized or
        ''' assigned.
        ''' </summary>
        Dim bytData() As Byte
    End Structure
    ''' <summary>
    ''' Also unsized, so it must be ReDim'd before any element is used.
    ''' </summary>
    Public gsdSend() As SEND_DATA 'ブロックテーブル。1つのブロックを構成するバイト列が入っている
    Public gbytSendData() As Byte   '送信データテーブル
    Public gintSendArray As Integer '送信データテーブルの長さ
    Public gintSendCnt As Integer   '送信データの配列数カウンタ

    '-----------------------------------------------------------------------
    '   バージョン関連変数
    '-----------------------------------------------------------------------
    Public gbytHardVer As Byte                                              'ハードウェアバージョン
    Public gbytFirmVer As Byte                                                 'ファームウェア種別
    Public gbytFirmRev As Byte                                                 'ファームウェアリビジョン
    ''' <summary>
    ''' A bound of 7 gives 8 bytes; the serial below has a bound of 5, so 6 bytes.
    ''' </summary>
    Public gbytModel(7) As Byte
    Public gbytSerial(5) As Byte

    '----------------------------------------------------------------------------
    '   フラッシュライタとの通信処理関連変数
    '----------------------------------------------------------------------------
    Public gbytRecvData() As Byte   '受信データ格納テーブル
    ''' <summary>
    ''' A Byte, so it can only hold 0 to 255.
    ''' </summary>
    Public gbytRecvPos As Byte      '受信データ格納位置

    Public gbytCommCode As Byte
    Public gintRetryCnt As Integer

    Public gblnConnect As Boolean


    Public gbytReqCode As Byte

    '======================================================================
    '　ファームウェアリセットプロセス、更新プロセス用
    '======================================================================
    Public gblnEepReset As Boolean      '仮

End Module
