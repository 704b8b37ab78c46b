''' <summary>
''' Constants for the flash-programming link: block limits, the parameter range tables, framing
''' bytes, baud codes, command and length codes, communication states, and error codes.
''' </summary>
Module basFlashTable

    '-------------------------------------------------------------------------
    '   再生用フラグ定数
    '-------------------------------------------------------------------------
    Public Const SND_ASYNC As Integer = 1

    ''' <summary>
    ''' This sets the first dimension of gbytBinData. 512 blocks of 256 bytes gives a maximum image
    ''' of 131072 bytes.
    ''' </summary>
    Public Const BLOCK_MAX As Integer = 512     'blockの最大数
    ''' <summary>
    ''' BLOCK_NUM holds the same value as BLOCK_MAX, 512. They are separate constants, so changing
    ''' one leaves the other as it is.
    ''' </summary>
    Public Const BLOCK_NUM As Integer = 512     'blocknの最大数

    '----------------------------------------------------------------
    '   レベル1（INTⅠ・Ⅱ対応）上限下限値
    '----------------------------------------------------------------
    Public Const INTfx_DP_MIN As Integer = 1		' displacement
    ''' <summary>
    ''' The level 1 (INTfx_) and level 0 (INTfxx_) tables use the same suffixes. A range check can
    ''' pick the table by level, then the bound by suffix. Displacement and pitch have only
    ''' minimums, 1 and 2, and these are the same at both levels.
    ''' </summary>
    Public Const INTfx_PR_MIN As Integer = 2		' pitch

    ''' <summary>
    ''' At level 1, INTfx_RP_MIN is 7 and INTfx_RPE_MAX is 27; the level 0 counterparts are 2 and 7.
    ''' The value 7 is the only one both pairs have in common.
    ''' </summary>
    Public Const INTfx_RP_MIN As Integer = 7		' rotation
    Public Const INTfx_RPE_MAX As Integer = 27	    ' 

    ''' <summary>
    ''' The brake angle allows 50 to 3000 here and 10 to 3000 at level 0. With an inclusive check,
    ''' 30 passes at level 0 but fails at level 1.
    ''' </summary>
    Public Const INTfx_RC_MIN As Integer = 50		' ﾌﾞﾚｰｷ角度（ロック・リリーズどちらも）（50～3000）
    Public Const INTfx_RC_MAX As Integer = 3000		' 

    Public Const INTfx_R1_MIN As Integer = 150		' パラボリックパルスデータカウントアップ
    Public Const INTfx_R1_MAX As Integer = 3000	    ' （150～3000）

    Public Const INTfx_12_MIN As Integer = 7		' ブレーキ段数引数（7～3000）
    Public Const INTfx_12_MAX As Integer = 3000		' 

    Public Const INTfx_2C_MIN As Integer = 7        ' ブレーキ段数引数（7～3000）
    Public Const INTfx_2C_MAX As Integer = 3000		' 

    Public Const INTfx_DR_MIN As Integer = 1		' 滑らか停止
    Public Const INTfx_DR_MAX As Integer = 3000	    ' （1～3000）

    ''' <summary>
    ''' The lower bound is 0 at both levels, so zero is an in-range value here and cannot serve as
    ''' an unset marker.
    ''' </summary>
    Public Const INTfx_DT_MIN As Integer = 0		' 停止・逆転・微動停止（0～3000）
    Public Const INTfx_DT_MAX As Integer = 3000		' 

    ''' <summary>
    ''' The fine-motion pulse width allows up to 24 at level 1 but only 6 at level 0. The minimum is
    ''' 0 at both levels.
    ''' </summary>
    Public Const INTfx_FD1_MIN As Integer = 0	    ' 微動パルス幅
    Public Const INTfx_FD1_MAX As Integer = 24	    ' （0～24us）

    Public Const INTfx_FD2_MIN As Integer = 0       ' 継続距離
    Public Const INTfx_FD2_MAX As Integer = 3000    ' （0～3000）

    Public Const INTfx_FD3_MIN As Integer = 2       ' 微動間隔
    Public Const INTfx_FD3_MAX As Integer = 3000    ' （2～3000）

    Public Const INTfx_COM_MIN As Integer = 1       ' ブレーキ起動引数
    Public Const INTfx_COM_MAX As Integer = 3000    ' 

    ''' <summary>
    ''' Several entries from WT0 to WT19 have only a MAX constant, and WT19 has only a MIN; this
    ''' table gives them no second bound.
    ''' </summary>
    Public Const INTfx_WT0_MAX As Integer = 3000    ' 通電時間数

    ''' <summary>
    ''' &amp;H24C is 588. &amp;HFFFF as an Integer literal is 65535, not -1, so this range holds
    ''' only if the value stays in Integer; a 16-bit signed type would overflow.
    ''' </summary>
    Public Const INTfx_WT1_MIN As Integer = &H24C   ' ステップ駆動開始時間（588～65535）
    Public Const INTfx_WT1_MAX As Integer = &HFFFF  ' 

    ''' <summary>
    ''' WT2, WT14 and WT15 have their upper bounds lower together at level 0: 6180, 6180 and 6270
    ''' here against 4168, 4162 and 4193 there.
    ''' </summary>
    Public Const INTfx_WT2_MIN As Integer = 25      ' ステップ補正（25～6180）
    Public Const INTfx_WT2_MAX As Integer = 6180    '

    Public Const INTfx_WT3_MAX As Integer = 3000    ' 

    Public Const INTfx_WT4_MIN As Integer = 29      ' 滑らか停止（29～413）
    Public Const INTfx_WT4_MAX As Integer = 413     '

    Public Const INTfx_WT5_MAX As Integer = 44      '

    Public Const INTfx_WT6_MAX As Integer = 3000    '

    ''' <summary>
    ''' At WT7, level 1 has the smaller maximum: 3 here against 100 at level 0. For WT8 it is the
    ''' other way, 19 against 8.
    ''' </summary>
    Public Const INTfx_WT7_MAX As Integer = 3       ' 滑らか停止2 （ｺﾏ数移動）

    Public Const INTfx_WT8_MAX As Integer = 19      ' 停止・逆転・微動停止 （ｺﾏ数移動）

    Public Const INTfx_WT9_MAX As Integer = 3000    ' 

    ''' <summary>
    ''' The range 1 to 3000 includes both values the flag comment names, 1 and 3000, and every value
    ''' between them.
    ''' </summary>
    Public Const INTfx_WT10_MIN  As Integer = 1     ' ブレーキモーションフラグ（必要：１，不要：3000）
    Public Const INTfx_WT10_MAX As Integer = 3000   '

    Public Const INTfx_WT11_MAX As Integer = 3000   '

    Public Const INTfx_WT12_MAX As Integer = 3000   '

    Public Const INTfx_WT13_MAX As Integer = 3000   '

    Public Const INTfx_WT14_MIN  As Integer = 24	' リリーズブレーキモーション調整角度
    Public Const INTfx_WT14_MAX As Integer = 6180   '

    Public Const INTfx_WT15_MAX As Integer = 6270   '

    Public Const INTfx_WT16_MAX As Integer = 3000   '

    Public Const INTfx_WT17_MAX As Integer = 3000   '

    Public Const INTfx_WT18_MAX As Integer = 3000   '

    ''' <summary>
    ''' WT19 has only a minimum, 1, at both levels.
    ''' </summary>
    Public Const INTfx_WT19_MIN As Integer = 1      '

    '----------------------------------------------------------------
    '   レベル0（INTⅠ・Ⅱ使用禁止）上限下限値
    '----------------------------------------------------------------
    Public Const INTfxx_DP_MIN As Integer = 1		' displacement
    Public Const INTfxx_PR_MIN As Integer = 2		' pitch

    Public Const INTfxx_RP_MIN As Integer = 2		' rotation
    Public Const INTfxx_RPE_MAX As Integer = 7	    ' 

    Public Const INTfxx_RC_MIN As Integer = 10		' ﾌﾞﾚｰｷ角度（ロック・リリーズどちらも）（10～3000）
    Public Const INTfxx_RC_MAX As Integer = 3000	' 

    Public Const INTfxx_R1_MIN As Integer = 10		' パラボリックパルスデータカウントアップ
    Public Const INTfxx_R1_MAX As Integer = 3000    ' （10～3000）

    Public Const INTfxx_12_MIN As Integer = 2		' ブレーキ段数引数（2～3000）
    Public Const INTfxx_12_MAX As Integer = 3000	' 

    Public Const INTfxx_2C_MIN As Integer = 2       ' ブレーキ段数引数（2～3000）
    Public Const INTfxx_2C_MAX As Integer = 3000    ' 

    Public Const INTfxx_DR_MIN As Integer = 1		' 滑らか停止
    Public Const INTfxx_DR_MAX As Integer = 3000    ' （1～3000）

    Public Const INTfxx_DT_MIN As Integer = 0		' 停止・逆転・微動停止（0～3000）
    Public Const INTfxx_DT_MAX As Integer = 3000    ' 

    Public Const INTfxx_FD1_MIN As Integer = 0	    ' 微動パルス幅
    ''' <summary>
    ''' The level 0 fine-motion pulse width tops out at 6, a quarter of the level 1 limit of 24.
    ''' </summary>
    Public Const INTfxx_FD1_MAX As Integer = 6	    ' （0～6）

    Public Const INTfxx_FD2_MIN As Integer = 0      ' 継続距離
    Public Const INTfxx_FD2_MAX As Integer = 3000   ' （0～3000）

    Public Const INTfxx_FD3_MIN As Integer = 1      ' 微動間隔
    Public Const INTfxx_FD3_MAX As Integer = 3000   ' （1～3000）

    Public Const INTfxx_COM_MIN As Integer = 1      ' ブレーキ起動引数
    Public Const INTfxx_COM_MAX As Integer = 3000   ' 

    Public Const INTfxx_WT0_MAX As Integer = 3000   ' 通電時間数

    ''' <summary>
    ''' &amp;H146 is 326.
    ''' </summary>
    Public Const INTfxx_WT1_MIN As Integer = &H146  ' ステップ駆動開始時間（326～65535）
    Public Const INTfxx_WT1_MAX As Integer = &HFFFF ' 

    Public Const INTfxx_WT2_MIN As Integer = 17     ' ステップ補正（17～4168）
    Public Const INTfxx_WT2_MAX As Integer = 4168   '

    Public Const INTfxx_WT3_MAX As Integer = 3000   ' 

    Public Const INTfxx_WT4_MIN As Integer = 25     ' 滑らか停止（25～318）
    Public Const INTfxx_WT4_MAX As Integer = 318    '

    Public Const INTfxx_WT5_MAX As Integer = 17     '

    Public Const INTfxx_WT6_MAX As Integer = 3000   '

    ''' <summary>
    ''' This level 0 maximum of 100 is the largest gap between the two tables in the level 0
    ''' direction: level 1 allows only 3.
    ''' </summary>
    Public Const INTfxx_WT7_MAX As Integer = 100    ' 滑らか停止2 （ｺﾏ数移動）

    Public Const INTfxx_WT8_MAX As Integer = 8      ' 停止・逆転・微動停止 （ｺﾏ数移動）

    Public Const INTfxx_WT9_MAX As Integer = 3000   ' 

    Public Const INTfxx_WT10_MIN As Integer = 1     ' ブレーキモーションフラグ（必要：１，不要：3000）
    Public Const INTfxx_WT10_MAX As Integer = 3000  '

    Public Const INTfxx_WT11_MAX As Integer = 3000  '

    Public Const INTfxx_WT12_MAX As Integer = 3000  '

    Public Const INTfxx_WT13_MAX As Integer = 3000  '

    Public Const INTfxx_WT14_MIN As Integer = 10    ' リリーズブレーキモーション調整角度
    Public Const INTfxx_WT14_MAX As Integer = 4162  '

    Public Const INTfxx_WT15_MAX As Integer = 4193  '

    Public Const INTfxx_WT16_MAX As Integer = 3000  '

    Public Const INTfxx_WT17_MAX As Integer = 3000  '

    Public Const INTfxx_WT18_MAX As Integer = 3000  '

    Public Const INTfxx_WT19_MIN As Integer = 1     '

    '------------------------------------------------------------------------
    '   通信定数
    '------------------------------------------------------------------------
    Public Const SOH As Integer = 1     ' Start of Heading
    ''' <summary>
    ''' SOH, STX, ETX and ETB hold their ASCII control-code values, 1, 2, 3 and 23 (&amp;H17). Each
    ''' fits in a single frame byte.
    ''' </summary>
    Public Const STX As Integer = 2     ' Start of Text
    Public Const ETX As Integer = 3     ' End of Text
    Public Const ETB As Integer = 23    ' End-of-Transmission-Block

    '----------------------------------------------
    '   ボーレート定数
    '----------------------------------------------
    Public Const BAUD_9600 As Integer = 3
    ''' <summary>
    ''' The baud codes run from 3 to 8 in the same order as BAUD_STR0 to BAUD_STR5, so code minus 3
    ''' gives the string index. BAUD_38400 is 6, and 6 - 3 = 3 selects BAUD_STR3, "38400".
    ''' </summary>
    Public Const BAUD_19200 As Integer = 4
    Public Const BAUD_31250 As Integer = 5
    Public Const BAUD_38400 As Integer = 6
    Public Const BAUD_76800 As Integer = 7
    Public Const BAUD_153600 As Integer = 8

    ''' <summary>
    ''' The strings hold the rates as decimal text. CInt("153600") gives 153600, which fits an
    ''' Integer.
    ''' </summary>
    Public Const BAUD_STR0 As String = "9600"
    Public Const BAUD_STR1 As String = "19200"
    Public Const BAUD_STR2 As String = "31250"
    Public Const BAUD_STR3 As String = "38400"
    Public Const BAUD_STR4 As String = "76800"
    Public Const BAUD_STR5 As String = "153600"

    '----------------------------------------------
    '   受信戻り値定数
    '----------------------------------------------
    Public Const RES_ACK            As Integer = 6   'ACK
    ''' <summary>
    ''' RES_ACK 6 and RES_NACK 21 are the ASCII ACK and NAK codes, &amp;H06 and &amp;H15.
    ''' </summary>
    Public Const RES_NACK           As Integer = 21  'NACK
    Public Const RES_ERR_CheckSum   As Integer = 7   'Checksuｍ等のエラー
    Public Const RES_ERR_Parameter  As Integer = 5   'パラメータ範囲外等のエラー
    Public Const RES_ERR_Protect    As Integer = 16  'プロテクト確認・解除エラー
    Public Const RES_ERR_FLMD       As Integer = 24  'フラッシュモードエラー
    Public Const RES_ERR_Write      As Integer = 28  '書き込み・消去エラー
    Public Const RES_ERR_MRG10      As Integer = 26  'マージン分MD20
    Public Const RES_ERR_MRG11      As Integer = 27  'マージン分MD30
    Public Const RES_ERR_Verify     As Integer = 15  'ベリファイエラー
    ''' <summary>
    ''' 255 is &amp;HFF, the largest value a byte can hold, and no other RES_ code is above 28.
    ''' </summary>
    Public Const RES_BUSY           As Integer = 255 '書式エラー

    '----------------------------------------------
    '   フレーム用定数
    '----------------------------------------------
    Public Const COM_FRAME_LEN As Integer = 4       'コマンド時のフレームデータ長
    ''' <summary>
    ''' The frame lengths step by one: 4 for a command, 5 for a status response and 6 for a data
    ''' response.
    ''' </summary>
    Public Const STS_FRAME_LEN As Integer = 5       'ステータスレスポンス時のフレームデータ長
    Public Const DAT_FRAME_LEN As Integer = 6       'データレスポンス時のフレームデータ長

    ''' <summary>
    ''' These are byte offsets within a frame. FRAME_COM, FRAME_DATA and FRAME_SUM all share offset
    ''' 2, and FRAME_END is 3.
    ''' </summary>
    Public Const FRAME_START As Integer = 0         'スタートバイト
    Public Const FRAME_LEN As Integer = 1           'レングス用バイト
    Public Const FRAME_COM As Integer = 2           'コマンド用バイト
    Public Const FRAME_DATA As Integer = 2          'データ用バイト
    Public Const FRAME_SUM As Integer = 2           'チェックサム用バイト
    Public Const FRAME_END As Integer = 3           'エンドバイト

    '----------------------------------------------
    '   コマンド定数
    '----------------------------------------------
    Public Const COM_Reset As Integer = &H0					    'リセットコマンド
    ''' <summary>
    ''' The command codes all lie between &amp;H00 and &amp;HC5 (197), so each fits in one frame
    ''' byte. &amp;H9A, for example, is 154.
    ''' </summary>
    Public Const COM_BaudRateSet As Integer = &H9A				'ボーレートセットコマンド
    Public Const COM_OscillatingFrequencySet As Integer = &H90	'クロック発信機数設定コマンド
    Public Const COM_ChipErase As Integer = &H20				'チップ間消去コマンド
    Public Const COM_BlockErase As Integer = &H22				'特定のブロック消去コマンド
    Public Const COM_Programming As Integer = &H40				'プログラミングコマンド
    Public Const COM_Verify As Integer = &H13					'特定のブロック内ベリファイコマンド
    Public Const COM_BlockBlankCheck As Integer = &H32			'特定のブロックのブランクチェックコマンド
    Public Const COM_SiliconSigunature As Integer = &HC0		'量産品判別情報の読み出しコマンド
    Public Const COM_VersionGet As Integer = &HC5				'バージョン情報の読み出しコマンド
    Public Const COM_CheckSum As Integer = &HB0				    'チェックサムコマンド
    Public Const COM_SecuritySet As Integer = &HA0				'セキュリティ設定コマンド
    Public Const COM_Read As Integer = &H50					'読み出しコマンド

    '----------------------------------------------
    '   レングス定数
    '----------------------------------------------
    Public Const LEN_Reset As Integer = 1					'リセットコマンド
    ''' <summary>
    ''' Each LEN_ constant pairs by name with a COM_ constant. For instance, COM_BlockErase
    ''' (&amp;H22) goes with LEN_BlockErase 7, and COM_Reset (&amp;H0) with LEN_Reset 1.
    ''' </summary>
    Public Const LEN_BaudRateSet As Integer = 2				'ボーレートセットコマンド
    Public Const LEN_OscillatingFrequencySet As Integer = 5	'クロック発信機数設定コマンド
    Public Const LEN_ChipErase As Integer = 1				'チップ間消去コマンド
    Public Const LEN_BlockErase As Integer = 7				'特定のブロック消去コマンド
    Public Const LEN_Programming As Integer = 7				'プログラミングコマンド
    ''' <summary>
    ''' A programming data frame has no fixed length, so 0 stands in the table.
    ''' </summary>
    Public Const LEN_Data As Integer = 0					'プログラミングコマンド(データ部分。可変長)
    Public Const LEN_Verify As Integer = 7					'特定のブロック内ベリファイコマンド
    Public Const LEN_BlockBlankCheck As Integer = 7			'特定のブロックのブランクチェックコマンド
    Public Const LEN_SiliconSigunature As Integer = 1		'量産品判別情報の読み出しコマンド
    Public Const LEN_VersionGet As Integer = 1				'バージョン情報の読み出しコマンド
    Public Const LEN_CheckSum As Integer = 7				'チェックサムコマンド
    Public Const LEN_SecuritySet As Integer = 3				'セキュリティ設定コマンド
    Public Const LEN_Read As Integer = 7					'読み出しコマンド

    '----------------------------------------------
    '   コマンドコード定数
    '----------------------------------------------
    Public Const COMM_NONE As Integer = 0       'なにも待たないステータス
    ''' <summary>
    ''' The ordinary states are 0 to 5, while COMM_ERR is 10 and COMM_STOP is 20. A test of state
    ''' &gt;= COMM_ERR separates both of those from every state in 0 to 5.
    ''' </summary>
    Public Const COMM_SEND As Integer = 1       'コマンド送信した段階
    Public Const COMM_WAIT As Integer = 2       '受信ACK待ち
    Public Const COMM_INT As Integer = 3        'Int処理
    Public Const COMM_RECV As Integer = 4       '受信データ解析処理
    Public Const COMM_END  As Integer = 5       '通信処理終了

    Public Const COMM_ERR  As Integer = 10      'エラーステータス
    Public Const COMM_STOP As Integer = 20      '通信中止ステータス(強制ステータス)

    '----------------------------------------------
    '   データ種別コード
    '----------------------------------------------
    Public Const COMM_KIND_COM As Integer = 0       'コマンド用
    ''' <summary>
    ''' The data kinds are numbered apart from the COMM_ states, although the numbers overlap:
    ''' COMM_KIND_DATA and COMM_SEND are both 1. A variable's meaning therefore comes from which set
    ''' it is compared against.
    ''' </summary>
    Public Const COMM_KIND_DATA As Integer = 1      'データ用
    Public Const COMM_KIND_END As Integer = 2       '送信終了やアイドル用

    '----------------------------------------------
    '   エラーコード
    '----------------------------------------------
    Public Const UPERR_NONE As Integer = 0              'エラー無し

    ''' <summary>
    ''' The codes 31 to 37, 126 and 127 differ from every RES_ value, so these never equal a code
    ''' taken from a RES_ constant.
    ''' </summary>
    Public Const UPERR_File As Integer = 36             'ファイルが読み込めない
    ''' <summary>
    ''' Send and receive each have a timeout code and a retry-over code: 31 and 32 for sending, 33
    ''' and 34 for receiving.
    ''' </summary>
    Public Const UPERR_SendTimeOut As Integer = 31      '送信タイムアウト
    Public Const UPERR_SendRetryOver As Integer = 32    '送信リトライオーバー
    Public Const UPERR_RecvTimeOut As Integer = 33      '受信タイムアウト
    Public Const UPERR_RecvRetryOver As Integer = 34    '受信リトライオーバー

    ''' <summary>
    ''' UPERR_CheckSum through UPERR_Verify equal the RES_ codes of the same names: 7, 21, 5, 16,
    ''' 24, 28, 26, 27 and 15. A response value in that set can be stored as the error code
    ''' unchanged. RES_ACK 6 and RES_BUSY 255 have no UPERR counterpart.
    ''' </summary>
    Public Const UPERR_CheckSum As Integer = 7          'Checksuｍ等のエラー
    Public Const UPERR_NACK As Integer = 21             '受信NACK
    Public Const UPERR_Parameter As Integer = 5         'パラメータ範囲外等
    Public Const UPERR_Protect As Integer = 16          'プロテクト確認・解除
    Public Const UPERR_FLMD As Integer = 24             'フラッシュモードエラー
    Public Const UPERR_Write As Integer = 28            '書き込み・消去エラー
    Public Const UPERR_MRG10 As Integer = 26            'マージン分MD20
    Public Const UPERR_MRG11 As Integer = 27            'マージン分MD30
    Public Const UPERR_Verify As Integer = 15           'ベリファイエラー
    Public Const UPERR_DataFrame As Integer = 35        '送信データフレームエラー
    Public Const UPERR_CommPort As Integer = 37         '通信ポートエラー(PCで異常)


    ''' <summary>
    ''' UPERR_Connect 126 and UPERR_Stop 127 sit well apart from the other codes. Both are below
    ''' 128, so they also fit a signed byte.
    ''' </summary>
    Public Const UPERR_Connect As Integer = 126         '接続エラー         
    Public Const UPERR_Stop As Integer = 127            '強制停止等

End Module
