''' <summary>
''' Shared lookup tables for the unit protocol. It holds numeric command and response codes,
''' single-bit masks for the error and status bytes, and the text paired with each mask.
''' </summary>
Module basDMcommTable

    '---------------------------------------------------------------
    '   DM制御 ： コマンドテーブル（ Define逆引表 ）
    '---------------------------------------------------------------
    Public Const gconCMD000 = 0     'ｺﾏﾝﾄﾞ000
    ''' <summary>
    ''' Each gconCMDnnn in this run equals its own three-digit suffix, so the name and the numeric
    ''' command code can be read off one another: gconCMD042 is 42 and gconCMD143 is 143. There is
    ''' no As clause, so each constant takes the Integer type of its literal. Assigning one to a
    ''' Byte still compiles as a constant conversion, because every value up to 143 is below 256.
    ''' </summary>
    Public Const gconCMD001 = 1     'ｺﾏﾝﾄﾞ001
    Public Const gconCMD002 = 2     'ｺﾏﾝﾄﾞ002
    Public Const gconCMD003 = 3     'ｺﾏﾝﾄﾞ003
    Public Const gconCMD004 = 4     'ｺﾏﾝﾄﾞ004
    Public Const gconCMD005 = 5     'ｺﾏﾝﾄﾞ005
    Public Const gconCMD006 = 6     'ｺﾏﾝﾄﾞ006
    Public Const gconCMD007 = 7     'ｺﾏﾝﾄﾞ007
    Public Const gconCMD008 = 8     'ｺﾏﾝﾄﾞ008
    Public Const gconCMD009 = 9     'ｺﾏﾝﾄﾞ009
    ''' <summary>
    ''' The leading zeros belong only to the name. gconCMD010 is the decimal ten, with no octal or
    ''' hex reading of 010, and the same holds for every code in the table.
    ''' </summary>
    Public Const gconCMD010 = 10    'ｺﾏﾝﾄﾞ010
    Public Const gconCMD011 = 11    'ｺﾏﾝﾄﾞ011
    Public Const gconCMD012 = 12    'ｺﾏﾝﾄﾞ012
    Public Const gconCMD013 = 13    'ｺﾏﾝﾄﾞ013
    Public Const gconCMD014 = 14    'ｺﾏﾝﾄﾞ014
    Public Const gconCMD015 = 15    'ｺﾏﾝﾄﾞ015
    ''' <summary>
    ''' The values are decimal. In hex, gconCMD016 is &amp;H10 and gconCMD031 is &amp;H1F, which is
    ''' the form they take when a byte stream is printed in hex.
    ''' </summary>
    Public Const gconCMD016 = 16    'ｺﾏﾝﾄﾞ016
    Public Const gconCMD017 = 17    'ｺﾏﾝﾄﾞ017
    Public Const gconCMD018 = 18    'ｺﾏﾝﾄﾞ018
    Public Const gconCMD019 = 19    'ｺﾏﾝﾄﾞ019
    Public Const gconCMD020 = 20    'ｺﾏﾝﾄﾞ020
    Public Const gconCMD021 = 21    'ｺﾏﾝﾄﾞ021
    Public Const gconCMD022 = 22    'ｺﾏﾝﾄﾞ022
    Public Const gconCMD023 = 23    'ｺﾏﾝﾄﾞ023
    Public Const gconCMD024 = 24    'ｺﾏﾝﾄﾞ024
    Public Const gconCMD025 = 25    'ｺﾏﾝﾄﾞ025
    Public Const gconCMD026 = 26    'ｺﾏﾝﾄﾞ026
    Public Const gconCMD027 = 27    'ｺﾏﾝﾄﾞ027
    Public Const gconCMD028 = 28    'ｺﾏﾝﾄﾞ028
    Public Const gconCMD029 = 29    'ｺﾏﾝﾄﾞ029
    Public Const gconCMD030 = 30    'ｺﾏﾝﾄﾞ030
    Public Const gconCMD031 = 31    'ｺﾏﾝﾄﾞ031
    Public Const gconCMD032 = 32    'ｺﾏﾝﾄﾞ032
    Public Const gconCMD033 = 33    'ｺﾏﾝﾄﾞ033
    Public Const gconCMD034 = 34    'ｺﾏﾝﾄﾞ034
    Public Const gconCMD035 = 35    'ｺﾏﾝﾄﾞ035
    Public Const gconCMD036 = 36    'ｺﾏﾝﾄﾞ036
    Public Const gconCMD037 = 37    'ｺﾏﾝﾄﾞ037
    Public Const gconCMD038 = 38    'ｺﾏﾝﾄﾞ038
    Public Const gconCMD039 = 39    'ｺﾏﾝﾄﾞ039
    Public Const gconCMD040 = 40    'ｺﾏﾝﾄﾞ040
    Public Const gconCMD041 = 41    'ｺﾏﾝﾄﾞ041
    Public Const gconCMD042 = 42    'ｺﾏﾝﾄﾞ042
    Public Const gconCMD043 = 43    'ｺﾏﾝﾄﾞ043
    Public Const gconCMD044 = 44    'ｺﾏﾝﾄﾞ044
    Public Const gconCMD045 = 45    'ｺﾏﾝﾄﾞ045
    Public Const gconCMD046 = 46    'ｺﾏﾝﾄﾞ046
    Public Const gconCMD047 = 47    'ｺﾏﾝﾄﾞ047
    Public Const gconCMD048 = 48    'ｺﾏﾝﾄﾞ048
    Public Const gconCMD049 = 49    'ｺﾏﾝﾄﾞ049
    Public Const gconCMD050 = 50    'ｺﾏﾝﾄﾞ050
    Public Const gconCMD051 = 51    'ｺﾏﾝﾄﾞ051
    Public Const gconCMD052 = 52    'ｺﾏﾝﾄﾞ052
    Public Const gconCMD053 = 53    'ｺﾏﾝﾄﾞ053
    Public Const gconCMD054 = 54    'ｺﾏﾝﾄﾞ054
    Public Const gconCMD055 = 55    'ｺﾏﾝﾄﾞ055
    Public Const gconCMD056 = 56    'ｺﾏﾝﾄﾞ056
    Public Const gconCMD057 = 57    'ｺﾏﾝﾄﾞ057
    Public Const gconCMD058 = 58    'ｺﾏﾝﾄﾞ058
    Public Const gconCMD059 = 59    'ｺﾏﾝﾄﾞ059
    Public Const gconCMD060 = 60    'ｺﾏﾝﾄﾞ060
    Public Const gconCMD061 = 61    'ｺﾏﾝﾄﾞ061
    Public Const gconCMD062 = 62    'ｺﾏﾝﾄﾞ062
    Public Const gconCMD063 = 63    'ｺﾏﾝﾄﾞ063
    ''' <summary>
    ''' 64 equals the &amp;H40 masks further down, such as gconERR07 and gconSTS07. Commands and
    ''' masks share one numeric space, so only the context a value is read in makes it a command or
    ''' a bit flag.
    ''' </summary>
    Public Const gconCMD064 = 64    'ｺﾏﾝﾄﾞ064
    Public Const gconCMD065 = 65    'ｺﾏﾝﾄﾞ065
    Public Const gconCMD066 = 66    'ｺﾏﾝﾄﾞ066
    Public Const gconCMD067 = 67    'ｺﾏﾝﾄﾞ067
    Public Const gconCMD068 = 68    'ｺﾏﾝﾄﾞ068
    Public Const gconCMD069 = 69    'ｺﾏﾝﾄﾞ069
    Public Const gconCMD070 = 70    'ｺﾏﾝﾄﾞ070
    Public Const gconCMD071 = 71    'ｺﾏﾝﾄﾞ071
    Public Const gconCMD072 = 72    'ｺﾏﾝﾄﾞ072
    Public Const gconCMD073 = 73    'ｺﾏﾝﾄﾞ073
    Public Const gconCMD074 = 74    'ｺﾏﾝﾄﾞ074
    Public Const gconCMD075 = 75    'ｺﾏﾝﾄﾞ075
    Public Const gconCMD076 = 76    'ｺﾏﾝﾄﾞ076
    Public Const gconCMD077 = 77    'ｺﾏﾝﾄﾞ077
    Public Const gconCMD078 = 78    'ｺﾏﾝﾄﾞ078
    Public Const gconCMD079 = 79    'ｺﾏﾝﾄﾞ079
    Public Const gconCMD080 = 80    'ｺﾏﾝﾄﾞ080
    Public Const gconCMD081 = 81    'ｺﾏﾝﾄﾞ081
    Public Const gconCMD082 = 82    'ｺﾏﾝﾄﾞ082
    Public Const gconCMD083 = 83    'ｺﾏﾝﾄﾞ083
    Public Const gconCMD084 = 84    'ｺﾏﾝﾄﾞ084
    Public Const gconCMD085 = 85    'ｺﾏﾝﾄﾞ085
    Public Const gconCMD086 = 86    'ｺﾏﾝﾄﾞ086
    Public Const gconCMD087 = 87    'ｺﾏﾝﾄﾞ087
    Public Const gconCMD088 = 88    'ｺﾏﾝﾄﾞ088
    Public Const gconCMD089 = 89    'ｺﾏﾝﾄﾞ089
    Public Const gconCMD090 = 90    'ｺﾏﾝﾄﾞ090
    Public Const gconCMD091 = 91    'ｺﾏﾝﾄﾞ091
    Public Const gconCMD092 = 92    'ｺﾏﾝﾄﾞ092
    Public Const gconCMD093 = 93    'ｺﾏﾝﾄﾞ093
    Public Const gconCMD094 = 94    'ｺﾏﾝﾄﾞ094
    Public Const gconCMD095 = 95    'ｺﾏﾝﾄﾞ095
    Public Const gconCMD096 = 96    'ｺﾏﾝﾄﾞ096
    Public Const gconCMD097 = 97    'ｺﾏﾝﾄﾞ097
    Public Const gconCMD098 = 98    'ｺﾏﾝﾄﾞ098
    Public Const gconCMD099 = 99    'ｺﾏﾝﾄﾞ099
    Public Const gconCMD100 = 100   'ｺﾏﾝﾄﾞ100
    Public Const gconCMD101 = 101   'ｺﾏﾝﾄﾞ101
    Public Const gconCMD102 = 102   'ｺﾏﾝﾄﾞ102
    Public Const gconCMD103 = 103   'ｺﾏﾝﾄﾞ103
    Public Const gconCMD104 = 104   'ｺﾏﾝﾄﾞ104
    Public Const gconCMD105 = 105   'ｺﾏﾝﾄﾞ105
    Public Const gconCMD106 = 106   'ｺﾏﾝﾄﾞ106
    Public Const gconCMD107 = 107   'ｺﾏﾝﾄﾞ107
    Public Const gconCMD108 = 108   'ｺﾏﾝﾄﾞ108
    Public Const gconCMD109 = 109   'ｺﾏﾝﾄﾞ109
    Public Const gconCMD110 = 110   'ｺﾏﾝﾄﾞ110
    Public Const gconCMD111 = 111   'ｺﾏﾝﾄﾞ111
    Public Const gconCMD112 = 112   'ｺﾏﾝﾄﾞ112
    Public Const gconCMD113 = 113   'ｺﾏﾝﾄﾞ113
    Public Const gconCMD114 = 114   'ｺﾏﾝﾄﾞ114
    Public Const gconCMD115 = 115   'ｺﾏﾝﾄﾞ115
    Public Const gconCMD116 = 116   'ｺﾏﾝﾄﾞ116
    Public Const gconCMD117 = 117   'ｺﾏﾝﾄﾞ117
    Public Const gconCMD118 = 118   'ｺﾏﾝﾄﾞ118
    Public Const gconCMD119 = 119   'ｺﾏﾝﾄﾞ119
    Public Const gconCMD120 = 120   'ｺﾏﾝﾄﾞ120
    Public Const gconCMD121 = 121   'ｺﾏﾝﾄﾞ121
    Public Const gconCMD122 = 122   'ｺﾏﾝﾄﾞ122
    Public Const gconCMD123 = 123   'ｺﾏﾝﾄﾞ123
    Public Const gconCMD124 = 124   'ｺﾏﾝﾄﾞ124
    Public Const gconCMD125 = 125   'ｺﾏﾝﾄﾞ125
    Public Const gconCMD126 = 126   'ｺﾏﾝﾄﾞ126
    Public Const gconCMD127 = 127   'ｺﾏﾝﾄﾞ127
    ''' <summary>
    ''' From 128 upward the codes set the top bit of a byte: gconCMD128 is &amp;H80 and gconCMD143
    ''' is &amp;H8F. In an unsigned Byte they stay positive. They do not fit a signed SByte, whose
    ''' range ends at 127.
    ''' </summary>
    Public Const gconCMD128 = 128   'ｺﾏﾝﾄﾞ128
    Public Const gconCMD129 = 129   'ｺﾏﾝﾄﾞ129
    Public Const gconCMD130 = 130   'ｺﾏﾝﾄﾞ130
    Public Const gconCMD131 = 131   'ｺﾏﾝﾄﾞ131
    Public Const gconCMD132 = 132   'ｺﾏﾝﾄﾞ132
    Public Const gconCMD133 = 133   'ｺﾏﾝﾄﾞ133
    Public Const gconCMD134 = 134   'ｺﾏﾝﾄﾞ134
    Public Const gconCMD135 = 135   'ｺﾏﾝﾄﾞ135
    Public Const gconCMD136 = 136   'ｺﾏﾝﾄﾞ136
    Public Const gconCMD137 = 137   'ｺﾏﾝﾄﾞ137
    Public Const gconCMD138 = 138   'ｺﾏﾝﾄﾞ138
    Public Const gconCMD139 = 139   'ｺﾏﾝﾄﾞ139
    Public Const gconCMD140 = 140   'ｺﾏﾝﾄﾞ140
    Public Const gconCMD141 = 141   'ｺﾏﾝﾄﾞ141
    Public Const gconCMD142 = 142   'ｺﾏﾝﾄﾞ142
    ''' <summary>
    ''' gconCMD143 is the last of the consecutive codes. The only larger command code in this table
    ''' is gconCMD305.
    ''' </summary>
    Public Const gconCMD143 = 143   'ｺﾏﾝﾄﾞ143
    ''' <summary>
    ''' 305 is above 255, so this code cannot be held in a Byte variable, unlike 0 to 143. Check the
    ''' target type before assigning it.
    ''' </summary>
    Public Const gconCMD305 = 305   'ｺﾏﾝﾄﾞ305
    '----------------------------------------------------------
    '   DM制御 ： レスポンステーブル（ Define逆引表 ）
    '----------------------------------------------------------
    Public Const gconRES000 = 0     'ﾚｽﾎﾟﾝｽ000
    ''' <summary>
    ''' The response codes follow the same rule as the commands: each gconRESnnn equals its suffix
    ''' and takes the Integer type. A command and a response with the same suffix hold the same
    ''' number, for example gconCMD005 and gconRES005 are both 5. A lookup therefore has to know
    ''' which of the two tables it is reading.
    ''' </summary>
    Public Const gconRES001 = 1     'ﾚｽﾎﾟﾝｽ001
    Public Const gconRES002 = 2     'ﾚｽﾎﾟﾝｽ002
    Public Const gconRES003 = 3     'ﾚｽﾎﾟﾝｽ003
    Public Const gconRES004 = 4     'ﾚｽﾎﾟﾝｽ004
    Public Const gconRES005 = 5     'ﾚｽﾎﾟﾝｽ005
    Public Const gconRES006 = 6     'ﾚｽﾎﾟﾝｽ006
    Public Const gconRES007 = 7     'ﾚｽﾎﾟﾝｽ007
    Public Const gconRES008 = 8     'ﾚｽﾎﾟﾝｽ008
    Public Const gconRES009 = 9     'ﾚｽﾎﾟﾝｽ009
    Public Const gconRES010 = 10    'ﾚｽﾎﾟﾝｽ010
    Public Const gconRES011 = 11    'ﾚｽﾎﾟﾝｽ011
    ''' <summary>
    ''' The three-digit suffix is a name only. gconRES012 is twelve, as with the command codes.
    ''' </summary>
    Public Const gconRES012 = 12    'ﾚｽﾎﾟﾝｽ012
    Public Const gconRES013 = 13    'ﾚｽﾎﾟﾝｽ013
    Public Const gconRES014 = 14    'ﾚｽﾎﾟﾝｽ014
    Public Const gconRES015 = 15    'ﾚｽﾎﾟﾝｽ015
    Public Const gconRES016 = 16    'ﾚｽﾎﾟﾝｽ016
    Public Const gconRES017 = 17    'ﾚｽﾎﾟﾝｽ017
    Public Const gconRES018 = 18    'ﾚｽﾎﾟﾝｽ018
    Public Const gconRES020 = 20    'ﾚｽﾎﾟﾝｽ020
    Public Const gconRES021 = 21    'ﾚｽﾎﾟﾝｽ021
    Public Const gconRES022 = 22    'ﾚｽﾎﾟﾝｽ022
    Public Const gconRES023 = 23    'ﾚｽﾎﾟﾝｽ023
    Public Const gconRES024 = 24    'ﾚｽﾎﾟﾝｽ024
    Public Const gconRES025 = 25    'ﾚｽﾎﾟﾝｽ025
    Public Const gconRES026 = 26    'ﾚｽﾎﾟﾝｽ026
    Public Const gconRES027 = 27    'ﾚｽﾎﾟﾝｽ027
    Public Const gconRES028 = 28    'ﾚｽﾎﾟﾝｽ028
    Public Const gconRES029 = 29    'ﾚｽﾎﾟﾝｽ029
    Public Const gconRES030 = 30    'ﾚｽﾎﾟﾝｽ030
    Public Const gconRES031 = 31    'ﾚｽﾎﾟﾝｽ031
    Public Const gconRES032 = 32    'ﾚｽﾎﾟﾝｽ032
    Public Const gconRES033 = 33    'ﾚｽﾎﾟﾝｽ033
    Public Const gconRES034 = 34    'ﾚｽﾎﾟﾝｽ034
    Public Const gconRES035 = 35    'ﾚｽﾎﾟﾝｽ035
    Public Const gconRES036 = 36    'ﾚｽﾎﾟﾝｽ036
    Public Const gconRES037 = 37    'ﾚｽﾎﾟﾝｽ037
    Public Const gconRES038 = 38    'ﾚｽﾎﾟﾝｽ038
    Public Const gconRES039 = 39    'ﾚｽﾎﾟﾝｽ039
    Public Const gconRES040 = 40    'ﾚｽﾎﾟﾝｽ040
    Public Const gconRES041 = 41    'ﾚｽﾎﾟﾝｽ041
    Public Const gconRES042 = 42    'ﾚｽﾎﾟﾝｽ042
    Public Const gconRES043 = 43    'ﾚｽﾎﾟﾝｽ043
    Public Const gconRES044 = 44    'ﾚｽﾎﾟﾝｽ044
    Public Const gconRES045 = 45    'ﾚｽﾎﾟﾝｽ045
    Public Const gconRES046 = 46    'ﾚｽﾎﾟﾝｽ046
    Public Const gconRES047 = 47    'ﾚｽﾎﾟﾝｽ047
    Public Const gconRES048 = 48    'ﾚｽﾎﾟﾝｽ048
    Public Const gconRES049 = 49    'ﾚｽﾎﾟﾝｽ049
    Public Const gconRES050 = 50    'ﾚｽﾎﾟﾝｽ050
    Public Const gconRES051 = 51    'ﾚｽﾎﾟﾝｽ051
    Public Const gconRES052 = 52    'ﾚｽﾎﾟﾝｽ052
    Public Const gconRES053 = 53    'ﾚｽﾎﾟﾝｽ053
    Public Const gconRES054 = 54    'ﾚｽﾎﾟﾝｽ054
    Public Const gconRES055 = 55    'ﾚｽﾎﾟﾝｽ055
    Public Const gconRES056 = 56    'ﾚｽﾎﾟﾝｽ056
    Public Const gconRES057 = 57    'ﾚｽﾎﾟﾝｽ057
    Public Const gconRES058 = 58    'ﾚｽﾎﾟﾝｽ058
    ''' <summary>
    ''' gconRES059 is the highest response code here. A received value above 59 matches no gconRES
    ''' constant.
    ''' </summary>
    Public Const gconRES059 = 59    'ﾚｽﾎﾟﾝｽ059
    '------------------------------------------------------
    '   ERR01（異常の詳細Define）
    '------------------------------------------------------
    Public Const gconERR01 = &H1                '0b00000001
    ''' <summary>
    ''' Each mask is paired with the constant of the same name plus STR, which holds that bit's
    ''' text. To read an error byte, test each mask with And. For a byte of &amp;H85, And gconERR01
    ''' gives 1, And gconERR03 gives 4 and And gconERR08 gives &amp;H80. The texts for coordinate 1,
    ''' coordinate 3 and the coordinate-unit fault then apply, and the other five bits are clear.
    ''' </summary>
    Public Const gconERR01STR = "第1座標異常"
    ''' <summary>
    ''' The masks of a group are successive powers of two from &amp;H1 to &amp;H80. Each one covers
    ''' exactly one of the eight bits of a byte, and no two overlap. Their sum, &amp;HFF or 255, is
    ''' a byte with every flag of the group set.
    ''' </summary>
    Public Const gconERR02 = &H2                '0b00000010
    Public Const gconERR02STR = "第2座標異常"
    Public Const gconERR03 = &H4                '0b00000100
    Public Const gconERR03STR = "第3座標異常"
    Public Const gconERR04 = &H8                '0b00001000
    Public Const gconERR04STR = "第4座標異常"
    Public Const gconERR05 = &H10               '0b00010000
    Public Const gconERR05STR = "第5座標異常"
    Public Const gconERR06 = &H20               '0b00100000
    Public Const gconERR06STR = "第6座標異常"
    Public Const gconERR07 = &H40               '0b01000000
    ''' <summary>
    ''' Bit &amp;H40 of this group is paired with an empty string, unlike the other seven bits.
    ''' </summary>
    Public Const gconERR07STR = ""
    Public Const gconERR08 = &H80               '0b10000000
    ''' <summary>
    ''' The top bit carries the coordinate-unit text rather than a coordinate. Coordinates 1 to 6
    ''' use bits &amp;H1 to &amp;H20 in order, so coordinate n is bit 2^(n-1); coordinate 5, for
    ''' example, is &amp;H10.
    ''' </summary>
    Public Const gconERR08STR = "座標単位異常"
    '------------------------------------------------------
    '   ERR02（異常の詳細Define）
    '------------------------------------------------------
    Public Const gconERR11 = &H1                '0b00000001
    ''' <summary>
    ''' Each coordinate uses four bits here: the normal maximum and the allowed maximum, each in the
    ''' CW and CCW directions. Bits &amp;H1 to &amp;H8 belong to coordinate 1 and &amp;H10 to
    ''' &amp;H80 to coordinate 2.
    ''' </summary>
    Public Const gconERR11STR = "第1座標常用最大CW"
    ''' <summary>
    ''' The four flags of one coordinate always run in the same order: normal maximum CW, normal
    ''' maximum CCW, allowed maximum CW, allowed maximum CCW. For example, a byte of &amp;H24 sets
    ''' gconERR13, the coordinate 1 allowed maximum CW, and gconERR16, the coordinate 2 normal
    ''' maximum CCW.
    ''' </summary>
    Public Const gconERR12 = &H2                '0b00000010
    Public Const gconERR12STR = "第1座標常用最大CCW"
    Public Const gconERR13 = &H4                '0b00000100
    Public Const gconERR13STR = "第1座標許容最大CW"
    Public Const gconERR14 = &H8                '0b00001000
    Public Const gconERR14STR = "第1座標許容最大CCW"
    Public Const gconERR15 = &H10               '0b00010000
    ''' <summary>
    ''' Coordinate 2 starts at &amp;H10, so (byte And &amp;HF0) isolates its four flags and (byte
    ''' And &amp;H0F) isolates those of coordinate 1.
    ''' </summary>
    Public Const gconERR15STR = "第2座標常用最大CW"
    Public Const gconERR16 = &H20               '0b00100000
    Public Const gconERR16STR = "第2座標常用最大CCW"
    Public Const gconERR17 = &H40               '0b01000000
    Public Const gconERR17STR = "第2座標許容最大CW"
    Public Const gconERR18 = &H80               '0b10000000
    Public Const gconERR18STR = "第2座標許容最大CCW"
    '------------------------------------------------------
    '   ERR03（異常の詳細Define）
    '------------------------------------------------------
    Public Const gconERR21 = &H1                '0b00000001
    ''' <summary>
    ''' ERR03 repeats the ERR02 layout for coordinates 3 and 4, with coordinate 3 in the low nibble
    ''' and coordinate 4 in the high nibble. Shifting the high nibble down, (byte And &amp;HF0)
    ''' &gt;&gt; 4, gives a value that the low masks &amp;H1 to &amp;H8 can test for coordinate 4.
    ''' </summary>
    Public Const gconERR21STR = "第3座標常用最大CW"
    Public Const gconERR22 = &H2                '0b00000010
    Public Const gconERR22STR = "第3座標常用最大CCW"
    Public Const gconERR23 = &H4                '0b00000100
    Public Const gconERR23STR = "第3座標許容最大CW"
    Public Const gconERR24 = &H8                '0b00001000
    Public Const gconERR24STR = "第3座標許容最大CCW"
    Public Const gconERR25 = &H10               '0b00010000
    ''' <summary>
    ''' &amp;H10 here is coordinate 4 normal maximum CW, while &amp;H10 in ERR02 is coordinate 2.
    ''' The same mask means a different coordinate in each group, so the group byte must be known
    ''' before the text is chosen.
    ''' </summary>
    Public Const gconERR25STR = "第4座標常用最大CW"
    Public Const gconERR26 = &H20               '0b00100000
    Public Const gconERR26STR = "第4座標常用最大CCW"
    Public Const gconERR27 = &H40               '0b01000000
    Public Const gconERR27STR = "第4座標許容最大CW"
    Public Const gconERR28 = &H80               '0b10000000
    Public Const gconERR28STR = "第4座標許容最大CCW"
    '------------------------------------------------------
    '   ERR04（異常の詳細Define）
    '------------------------------------------------------
    Public Const gconERR31 = &H1                '0b00000001
    ''' <summary>
    ''' ERR04 holds coordinates 5 and 6. Across ERR02 to ERR04, coordinate c (1 to 6) sits in group
    ''' 2 + (c - 1) \ 2, in the low nibble when c is odd and the high nibble when c is even.
    ''' Coordinate 6 is therefore the high nibble of ERR04, masks &amp;H10 to &amp;H80, and
    ''' coordinate 3 is the low nibble of ERR03.
    ''' </summary>
    Public Const gconERR31STR = "第5座標常用最大CW"
    Public Const gconERR32 = &H2                '0b00000010
    Public Const gconERR32STR = "第5座標常用最大CCW"
    Public Const gconERR33 = &H4                '0b00000100
    Public Const gconERR33STR = "第5座標許容最大CW"
    Public Const gconERR34 = &H8                '0b00001000
    Public Const gconERR34STR = "第5座標許容最大CCW"
    Public Const gconERR35 = &H10               '0b00010000
    Public Const gconERR35STR = "第6座標常用最大CW"
    Public Const gconERR36 = &H20               '0b00100000
    Public Const gconERR36STR = "第6座標常用最大CCW"
    Public Const gconERR37 = &H40               '0b01000000
    Public Const gconERR37STR = "第6座標許容最大CW"
    Public Const gconERR38 = &H80               '0b10000000
    Public Const gconERR38STR = "第6座標許容最大CCW"
    '------------------------------------------------------
    '   ERR05（異常の詳細Define）
    '------------------------------------------------------
    Public Const gconERR41 = &H1                '0b00000001
    ''' <summary>
    ''' ERR05 moves from coordinates to modules. The low three bits report input faults of the key,
    ''' small and rotary operation modules. Bits &amp;H8 to &amp;H40 report connection faults, and
    ''' &amp;H80 a communication-processing fault. A nonzero (byte And &amp;H78) means at least one
    ''' connection fault, since &amp;H8 + &amp;H10 + &amp;H20 + &amp;H40 is &amp;H78.
    ''' </summary>
    Public Const gconERR41STR = "キー操作モジュール入力異常"
    Public Const gconERR42 = &H2                '0b00000010
    Public Const gconERR42STR = "小型操作モジュール入力異常"
    Public Const gconERR43 = &H4                '0b00000100
    Public Const gconERR43STR = "回転操作モジュール入力異常"
    Public Const gconERR44 = &H8                '0b00001000
    Public Const gconERR44STR = "計測モジュール接続異常"
    Public Const gconERR45 = &H10               '0b00010000
    Public Const gconERR45STR = "駆動モジュール接続異常"
    Public Const gconERR46 = &H20               '0b00100000
    Public Const gconERR46STR = "小型操作モジュール接続異常"
    Public Const gconERR47 = &H40               '0b01000000
    Public Const gconERR47STR = "回転操作モジュール接続異常"
    Public Const gconERR48 = &H80               '0b10000000
    ''' <summary>
    ''' The top bit of ERR05 is the only one in this group that names processing rather than a
    ''' module's input or connection.
    ''' </summary>
    Public Const gconERR48STR = "通信処理異常"
    '------------------------------------------------------
    '   ERR06（異常の詳細Define）
    '------------------------------------------------------
    Public Const gconERR51 = &H1                '0b00000001
    ''' <summary>
    ''' ERR06 names only its three lowest bits, &amp;H1 to &amp;H4. Bits &amp;H8 to &amp;H80 carry
    ''' empty strings, so (byte And &amp;H07) is the part of this byte that selects a named fault.
    ''' </summary>
    Public Const gconERR51STR = "待避処理異常"
    Public Const gconERR52 = &H2                '0b00000010
    Public Const gconERR52STR = "記憶処理異常"
    Public Const gconERR53 = &H4                '0b00000100
    Public Const gconERR53STR = "セット駆動異常"
    Public Const gconERR54 = &H8                '0b00001000
    Public Const gconERR54STR = ""
    Public Const gconERR55 = &H10               '0b00010000
    Public Const gconERR55STR = ""
    Public Const gconERR56 = &H20               '0b00100000
    Public Const gconERR56STR = ""
    Public Const gconERR57 = &H40               '0b01000000
    Public Const gconERR57STR = ""
    Public Const gconERR58 = &H80               '0b10000000
    Public Const gconERR58STR = ""
    '------------------------------------------------------
    '   ERR07（異常の詳細Define）
    '------------------------------------------------------
    Public Const gconERR61 = &H1                '0b00000001
    ''' <summary>
    ''' ERR07 names seven faults in bits &amp;H1 to &amp;H40: the EEPROM, the connection and control
    ''' of the operation module, the control and limit of the drive module, and the connection and
    ''' control of the display module. Bit &amp;H80 has an empty string.
    ''' </summary>
    Public Const gconERR61STR = "EEPROM異常"
    Public Const gconERR62 = &H2                '0b00000010
    Public Const gconERR62STR = "操作モジュール接続異常"
    Public Const gconERR63 = &H4                '0b00000100
    Public Const gconERR63STR = "操作モジュール制御異常"
    Public Const gconERR64 = &H8                '0b00001000
    Public Const gconERR64STR = "駆動モジュール制御異常"
    Public Const gconERR65 = &H10               '0b00010000
    Public Const gconERR65STR = "駆動モジュール・リミット異常"
    Public Const gconERR66 = &H20               '0b00100000
    Public Const gconERR66STR = "表示モジュール接続異常"
    Public Const gconERR67 = &H40               '0b01000000
    Public Const gconERR67STR = "表示モジュール制御異常"
    Public Const gconERR68 = &H80               '0b10000000
    Public Const gconERR68STR = ""
    '------------------------------------------------------
    '   ERR08（異常の詳細Define）
    '------------------------------------------------------
    Public Const gconERR71 = &H1                '0b00000001
    ''' <summary>
    ''' ERR08 holds unit-wide faults in bits &amp;H1 to &amp;H10: processor runaway, voltage drop,
    ''' base-point recovery, user data and EEPROM data. Bits &amp;H20 to &amp;H80 have empty text.
    ''' </summary>
    Public Const gconERR71STR = "MPU暴走"
    Public Const gconERR72 = &H2                '0b00000010
    Public Const gconERR72STR = "電圧低下"
    Public Const gconERR73 = &H4                '0b00000100
    Public Const gconERR73STR = "基点復旧異常"
    Public Const gconERR74 = &H8                '0b00001000
    Public Const gconERR74STR = "ユーザーデータ異常"
    Public Const gconERR75 = &H10               '0b00010000
    Public Const gconERR75STR = "EEPROMデータ異常"
    Public Const gconERR76 = &H20               '0b00100000
    Public Const gconERR76STR = ""
    Public Const gconERR77 = &H40               '0b01000000
    Public Const gconERR77STR = ""
    Public Const gconERR78 = &H80               '0b10000000
    Public Const gconERR78STR = ""
    '------------------------------------------------------
    '   STS01（状態の詳細Define）
    '------------------------------------------------------
    Public Const gconSTS01 = &H1                '0b00000001
    ''' <summary>
    ''' The status groups use the same one-bit masks and STR pairing as the error groups. In STS01
    ''' the four low bits cover adjustment and initialisation states. For example, a status byte of
    ''' &amp;H41 sets gconSTS01 (base-point adjustment) and gconSTS07.
    ''' </summary>
    Public Const gconSTS01STR = "基点調整"
    Public Const gconSTS02 = &H2                '0b00000010
    Public Const gconSTS02STR = "原点調整"
    Public Const gconSTS03 = &H4                '0b00000100
    Public Const gconSTS03STR = "ユーザーデータ初期化"
    Public Const gconSTS04 = &H8                '0b00001000
    Public Const gconSTS04STR = "EEPROM初期化"
    Public Const gconSTS05 = &H10               '0b00010000
    Public Const gconSTS05STR = ""
    Public Const gconSTS06 = &H20               '0b00100000
    Public Const gconSTS06STR = ""
    Public Const gconSTS07 = &H40               '0b01000000
    ''' <summary>
    ''' gconSTS07 is the only flag in STS01 whose text speaks of an error. Bits &amp;H10, &amp;H20
    ''' and &amp;H80 of this group have empty text.
    ''' </summary>
    Public Const gconSTS07STR = "エラー発生中"
    Public Const gconSTS08 = &H80               '0b10000000
    Public Const gconSTS08STR = ""
    '------------------------------------------------------
    '   STS02（状態の詳細Define）
    '------------------------------------------------------
    Public Const gconSTS11 = &H1                '0b00000001
    ''' <summary>
    ''' STS02 covers free drive at &amp;H1, step drive at &amp;H2, the tilt-axis function at &amp;H4
    ''' and communication drive at the top bit &amp;H80. Bits &amp;H8 to &amp;H40 have empty text.
    ''' Because these are separate bits, a byte can carry several at once; &amp;H82 sets both step
    ''' drive and communication drive.
    ''' </summary>
    Public Const gconSTS11STR = "フリー駆動"
    Public Const gconSTS12 = &H2                '0b00000010
    Public Const gconSTS12STR = "ステップ駆動"
    Public Const gconSTS13 = &H4                '0b00000100
    Public Const gconSTS13STR = "傾斜軸機能"
    Public Const gconSTS14 = &H8                '0b00001000
    Public Const gconSTS14STR = ""
    Public Const gconSTS15 = &H10               '0b00010000
    Public Const gconSTS15STR = ""
    Public Const gconSTS16 = &H20               '0b00100000
    Public Const gconSTS16STR = ""
    Public Const gconSTS17 = &H40               '0b01000000
    Public Const gconSTS17STR = ""
    Public Const gconSTS18 = &H80               '0b10000000
    Public Const gconSTS18STR = "通信駆動中"
    '------------------------------------------------------
    '   STS03（状態の詳細Define）
    '------------------------------------------------------
    Public Const gconSTS21 = &H1                '0b00000001
    ''' <summary>
    ''' STS03 uses all eight bits, each with text. With no empty entries, every set bit of this byte
    ''' maps to a name.
    ''' </summary>
    Public Const gconSTS21STR = "セット駆動"
    Public Const gconSTS22 = &H2                '0b00000010
    Public Const gconSTS22STR = "記憶位置移動"
    Public Const gconSTS23 = &H4                '0b00000100
    Public Const gconSTS23STR = "待避機能"
    Public Const gconSTS24 = &H8                '0b00001000
    Public Const gconSTS24STR = "通信制御中"
    Public Const gconSTS25 = &H10               '0b00010000
    Public Const gconSTS25STR = "位置記憶保存"
    Public Const gconSTS26 = &H20               '0b00100000
    Public Const gconSTS26STR = "位置記憶消去"
    Public Const gconSTS27 = &H40               '0b01000000
    ''' <summary>
    ''' The lock or hold-off flag is &amp;H40 and zero-point adjustment is &amp;H80. Testing the
    ''' pair together uses (byte And &amp;HC0).
    ''' </summary>
    Public Const gconSTS27STR = "ロック／ホールド・オフ機能"
    Public Const gconSTS28 = &H80               '0b10000000
    Public Const gconSTS28STR = "ゼロ点調整"
    '------------------------------------------------------
    '   STS04（状態の詳細Define）
    '------------------------------------------------------
    Public Const gconSTS31 = &H1                '0b00000001
    ''' <summary>
    ''' STS04 holds two kinds of limit. The low two bits are the normal maximum in CW and CCW with
    ''' no axis named. Bits &amp;H4 to &amp;H80 are allowed maxima per axis, Z then Y then X, with
    ''' CW before CCW in each pair. So a byte of &amp;H30 sets both Y-axis allowed-maximum flags.
    ''' </summary>
    Public Const gconSTS31STR = "CW側常用最大"
    Public Const gconSTS32 = &H2                '0b00000010
    Public Const gconSTS32STR = "CCW側常用最大"
    Public Const gconSTS33 = &H4                '0b00000100
    Public Const gconSTS33STR = "Z軸CW側許容最大"
    Public Const gconSTS34 = &H8                '0b00001000
    Public Const gconSTS34STR = "Z軸CCW側許容最大"
    Public Const gconSTS35 = &H10               '0b00010000
    Public Const gconSTS35STR = "Y軸CW側許容最大"
    Public Const gconSTS36 = &H20               '0b00100000
    Public Const gconSTS36STR = "Y軸CCW側許容最大"
    Public Const gconSTS37 = &H40               '0b01000000
    Public Const gconSTS37STR = "X軸CW側許容最大"
    Public Const gconSTS38 = &H80               '0b10000000
    Public Const gconSTS38STR = "X軸CCW側許容最大"
    '------------------------------------------------------
    '   STS05（状態の詳細Define）
    '------------------------------------------------------
    Public Const gconSTS41 = &H1                '0b00000001
    ''' <summary>
    ''' STS05 names test modes: maintenance at &amp;H1, then drive, key operation, rotary operation,
    ''' small operation and display tests at &amp;H2 to &amp;H20. Bits &amp;H40 and &amp;H80 have
    ''' empty text.
    ''' </summary>
    Public Const gconSTS41STR = "メンテナンス・テスト"
    Public Const gconSTS42 = &H2                '0b00000010
    Public Const gconSTS42STR = "駆動テスト"
    Public Const gconSTS43 = &H4                '0b00000100
    Public Const gconSTS43STR = "キー操作テスト"
    Public Const gconSTS44 = &H8                '0b00001000
    Public Const gconSTS44STR = "回転操作テスト"
    Public Const gconSTS45 = &H10               '0b00010000
    Public Const gconSTS45STR = "小型操作テスト"
    Public Const gconSTS46 = &H20               '0b00100000
    Public Const gconSTS46STR = "表示テストg"
    Public Const gconSTS47 = &H40               '0b01000000
    Public Const gconSTS47STR = ""
    Public Const gconSTS48 = &H80               '0b10000000
    Public Const gconSTS48STR = ""

    '----------------------------------------------------------------------
    '   ■■■■■    ENGLISH    ■■■■■
    '----------------------------------------------------------------------

    '   ■Error
    '------------------------------------------------------
    '   ERR01（異常の詳細Define）
    '------------------------------------------------------
    Public Const gconERR11E = &H1               '0b00000001
    ''' <summary>
    ''' The English ERR01 group defines only bits &amp;H1 to &amp;H20.
    ''' </summary>
    Public Const gconERR11STRE = "The number of indication figure of CH1 exceeded"
    ''' <summary>
    ''' The English masks use a different numbering from the Japanese ones. English group ERR0k uses
    ''' tens digit k, while Japanese group ERR0k uses tens digit k - 1. So gconERR11E is bit &amp;H1
    ''' of English ERR01, but gconERR11 is bit &amp;H1 of Japanese ERR02, and their texts describe
    ''' different faults.
    ''' </summary>
    Public Const gconERR12E = &H2               '0b00000010
    Public Const gconERR12STRE = "The number of indication figure of CH2 exceeded"
    Public Const gconERR13E = &H4               '0b00000100
    Public Const gconERR13STRE = "An angle is set in range outside"
    Public Const gconERR14E = &H8               '0b00001000
    ''' <summary>
    ''' Bits &amp;H8 to &amp;H20 of this English group carry empty strings; only the lowest three
    ''' bits have messages.
    ''' </summary>
    Public Const gconERR14STRE = ""
    Public Const gconERR15E = &H10              '0b00010000
    Public Const gconERR15STRE = ""
    Public Const gconERR16E = &H20              '0b00100000
    Public Const gconERR16STRE = ""
    '------------------------------------------------------
    '   ERR02（異常の詳細Define）
    '------------------------------------------------------
    Public Const gconERR21E = &H1               '0b00000001
    ''' <summary>
    ''' Every bit of the English ERR02 group, &amp;H1 through &amp;H80, has an empty string.
    ''' </summary>
    Public Const gconERR21STRE = ""
    Public Const gconERR22E = &H2               '0b00000010
    Public Const gconERR22STRE = ""
    Public Const gconERR23E = &H4               '0b00000100
    Public Const gconERR23STRE = ""
    Public Const gconERR24E = &H8               '0b00001000
    Public Const gconERR24STRE = ""
    Public Const gconERR25E = &H10              '0b00010000
    Public Const gconERR25STRE = ""
    Public Const gconERR26E = &H20              '0b00100000
    Public Const gconERR26STRE = ""
    Public Const gconERR27E = &H40              '0b01000000
    Public Const gconERR27STRE = ""
    Public Const gconERR28E = &H80              '0b10000000
    Public Const gconERR28STRE = ""
    '------------------------------------------------------
    '   ERR03（異常の詳細Define）
    '------------------------------------------------------
    Public Const gconERR31E = &H1               '0b00000001
    ''' <summary>
    ''' English ERR03 gives messages for bits &amp;H1 to &amp;H4 and defines masks only up to
    ''' &amp;H10. Bits &amp;H8 and &amp;H10 have empty strings.
    ''' </summary>
    Public Const gconERR31STRE = "A switch is pushed more than two"
    Public Const gconERR32E = &H2               '0b00000010
    Public Const gconERR32STRE = "Input failure"
    Public Const gconERR33E = &H4               '0b00000100
    Public Const gconERR33STRE = "Process failure"
    Public Const gconERR34E = &H8               '0b00001000
    Public Const gconERR34STRE = ""
    Public Const gconERR35E = &H10              '0b00010000
    Public Const gconERR35STRE = ""
    '------------------------------------------------------
    '   ERR04（異常の詳細Define）
    '------------------------------------------------------
    Public Const gconERR41E = &H1               '0b00000001
    ''' <summary>
    ''' The English ERR04 group defines only bits &amp;H1 to &amp;H4.
    ''' </summary>
    Public Const gconERR41STRE = "EEPROM failure"
    ''' <summary>
    ''' These masks can combine like the Japanese ones: a byte of &amp;H6 sets both gconERR42E and
    ''' gconERR43E.
    ''' </summary>
    Public Const gconERR42E = &H2               '0b00000010
    Public Const gconERR42STRE = "For a drop in the voltage, a system stopped"
    Public Const gconERR43E = &H4               '0b00000100
    Public Const gconERR43STRE = "For processing failure, a system stopped"

    '   ■Status
    '------------------------------------------------------
    '   STS01（状態の詳細Define）
    '------------------------------------------------------
    Public Const gconSTS11E = &H1               '0b00000001
    ''' <summary>
    ''' English STS01 defines masks &amp;H1 to &amp;H40, with text only at &amp;H2 and &amp;H4. The
    ''' Japanese base-point adjustment is gconSTS01 at &amp;H1, while the English base-point text is
    ''' at &amp;H2. A mask taken from one set does not select the matching text in the other.
    ''' </summary>
    Public Const gconSTS11STRE = ""
    Public Const gconSTS12E = &H2               '0b00000010
    Public Const gconSTS12STRE = "Basepoint adjustment"
    Public Const gconSTS13E = &H4               '0b00000100
    Public Const gconSTS13STRE = "Zeropoint adjustment"
    Public Const gconSTS14E = &H8               '0b00001000
    Public Const gconSTS14STRE = ""
    Public Const gconSTS15E = &H10              '0b00010000
    Public Const gconSTS15STRE = ""
    Public Const gconSTS16E = &H20              '0b00100000
    Public Const gconSTS16STRE = ""
    Public Const gconSTS17E = &H40              '0b01000000
    Public Const gconSTS17STRE = ""
    '------------------------------------------------------
    '   STS02（状態の詳細Define）
    '------------------------------------------------------
    Public Const gconSTS21E = &H1               '0b00000001
    ''' <summary>
    ''' English STS02 defines only &amp;H1 to &amp;H4: EEPROM initialisation, maintenance test and
    ''' display test.
    ''' </summary>
    Public Const gconSTS21STRE = "EEPROM initialize"
    Public Const gconSTS22E = &H2               '0b00000010
    Public Const gconSTS22STRE = "Maintenance test"
    Public Const gconSTS23E = &H4               '0b00000100
    Public Const gconSTS23STRE = "LCD test"
    '------------------------------------------------------
    '   STS03（状態の詳細Define）
    '------------------------------------------------------
    Public Const gconSTS31E = &H1               '0b00000001
    ''' <summary>
    ''' English STS03 defines a single mask, &amp;H1, paired with an empty string.
    ''' </summary>
    Public Const gconSTS31STRE = ""

    '-------------------------------------------------------------------------------------
    '   ON/OFF Define
    '-------------------------------------------------------------------------------------
    Public Const gconOFF = 0
    ''' <summary>
    ''' gconOFF and gconON are the Integers 0 and 1, not Boolean values. CInt(True) in Visual Basic
    ''' is -1, so a flag holding gconON should be compared with gconON rather than with True.
    ''' </summary>
    Public Const gconON = 1

    '-------------------------------------------------------------------------------------
    '管理者接続Define
    '-------------------------------------------------------------------------------------
    Public Const gconUSER = 0      'ユーザー
    ''' <summary>
    ''' gconUSER and gconADMIN are 0 and 1, the same numbers as gconOFF and gconON. The compiler
    ''' treats a connection level and an on/off flag alike, so only the constant's name tells them
    ''' apart.
    ''' </summary>
    Public Const gconADMIN = 1     '管理者

    '-------------------------------------------------------------------------------------
    '   通信タイムアウトDefine
    '-------------------------------------------------------------------------------------
    Public Const gconCommInt = 500 'パラメーター通信の応答待ち時間(ms)

End Module
