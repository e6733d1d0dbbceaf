' Holds the editor's shared definitions: constants for the binary program file layout, value
' ranges, default settings and bit flags, plus module-wide state such as three program buffers,
' the resource manager and the INI file object. Module fields initialize in declaration order, so
' asm is set before rm and g_PrgInit read it. PgmClser resets a program record to defaults,
' storing temperature, humidity and pressure as integers in thousandths and taking the pressure
' ceiling from GetPressMax. ControlsClser blanks the input controls of a container. TextBoxSetTest
' writes a value into a TextBox and reports whether the text changed.
Imports System.Runtime.Serialization.Json
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Resources

Imports Microsoft.Win32

Partial Public Module Module1

    'P-Editor Edition

#Region "定数"

    'データ最大数宣言
    Public Const g_intDataM As Integer = 1000

    '最大ステップ数
    Public Const g_intMaxStep As Integer = 99
    Public Const g_intGraphStepCnt As Integer = 7
    '最大TS数
    Public Const g_intMaxTS As Integer = 16
    Public Const g_strPrg As String = ".pgm"
    Public Const g_strPgmx As String = ".pgmx"
    Public Const g_strJson As String = ".json"
    Public Const g_strDat As String = ".dat"
    ''' <summary>
    ''' Sentinel text that TextBoxSetTest treats like an empty string, so a stored "NOTHING" clears
    ''' the box instead of being shown.
    ''' </summary>
    Public Const g_strNothing As String = "NOTHING"
    Public Const gc_strPman As String = "P-man"
    Public Const gc_strPEditor As String = "P-Editor"
    Public Const gc_strPInspector As String = "P-Inspector"

    'グラフ表示温度範囲
    Public Const g_intMaxTemp As Integer = 800
    ''' <summary>
    ''' PgmClser copies this display range into the record twice: as the strings str_GTempMin and
    ''' str_GTempMax ("-100" and "800"), and scaled by 1000 as HedDBInf.lngTempMin and lngTempMax
    ''' (-100000 and 800000).
    ''' </summary>
    Public Const g_intMinTemp As Integer = -100
    'グラフ目盛
    Public Const gc_lngTempGridMax As Long = 10
    Public Const gc_lngTempGridMin As Long = 1
    Public Const gc_lngTempGridDef As Long = 5
    Public Const gc_lngHumiGridMax As Long = 10
    Public Const gc_lngHumiGridMin As Long = 1
    Public Const gc_lngHumiGridDef As Long = 5
    Public Const gc_intTimeGridMax As Integer = 4
    Public Const gc_intTimeGridMin As Integer = 0
    Public Const gc_intTimeGridDef As Integer = 3
    'カーソル情報表示位置
    Public Const gc_lngCurInfPosMax As Long = 100
    Public Const gc_lngCurInfPosMin As Long = -100
    Public Const gc_lngCurInfPos_X_Def As Long = 12
    Public Const gc_lngCurInfPos_Y_Def As Long = 0
    Public Const gc_intPressGridMax As Integer = 5
    Public Const gc_intPressGridMin As Integer = 0
    Public Const gc_intPressGridDef As Integer = 3
    '言語
    Public Const gc_lngLang_Def As Long = 0
    'カウンタ最大値
    Public Const g_intMaxCounter As Integer = 999
    '上下限差リミット
    Public Const g_intTempMaxMinDiffLimit As Integer = 10
    Public Const gc_lngHumiMaxMinDiffLimit As Long = 10
    Public Const gc_lngPressMaxMinDiffLimit As Long = 10
    Public Const gc_lngPressMaxMinDiffLimitCustom As Double = 8.7
    '時間変換
    Public Const gc_intHourToSec As Integer = 3600
    ''' <summary>
    ''' Factors for converting to seconds, e.g. 2 h 30 min = 2 × 3600 + 30 × 60 = 9000 s.
    ''' </summary>
    Public Const gc_intMinToSec As Integer = 60
    '編集モード
    Public Const gc_Edit As Integer = 0
    Public Const gc_EditCustom As Integer = 1
    Public Const gc_EditTri As Integer = 2

#Region "共通"
    Public g_PrgInitList As PRG_ItemList
    '起動時ファイル指定格納文字列
    Public g_strOpenFile As String
#End Region

#Region "PGファイル定数宣言"
    ''' <summary>
    ''' Highest column index of str_Data: PgmClser allocates New String(99, 28), so each step row
    ''' has 29 text cells, indices 0 to 28.
    ''' </summary>
    Public Const g_intPGData As Integer = 28        'DataIdxInfとData情報値数
    ''' <summary>
    ''' Equals header + index + all steps: 512 + 360 + 99 × 184 = 19088, so changing
    ''' gc_lngPGHeaderSize, gc_lngPGIdxSize, gc_lngPGStepSize or g_intMaxStep changes this total as
    ''' well.
    ''' </summary>
    Public Const gc_lngPGFileSize As Long = 19088   'ファイル最大サイズ
    Public Const gc_lngPGHeaderSize As Long = 512   'ヘッダーサイズ
    'ファイルヘッダー情報
    Public Const gc_intPGFileVer As Integer = 1             'Integer     プログラムバージョン
    Public Const gc_lngPGFileVerDumSize As Long = 2         'プログラムバージョンダミーサイズ
    Public Const gc_lngPGFileKind As Long = 16              '　　　　　　              LONG
    Public Const gc_lngHeadFileDumSize As Long = 16         'ヘッダ部ファイル情報ダミーサイズ
    Public Const gc_lngHeadDevDumSize1 As Long = 4          'ヘッダ部制御情報ダミーサイズ
    Public Const gc_lngHeadDevDumSize2 As Long = 16         'ヘッダ部制御情報ダミーサイズ

    'データベースヘッダー情報
    Public Const gc_lngPGPtnMax As Long = 40
    Public Const gc_lngPGIdxSize As Long = 360
    Public Const gc_lngPGStepSize As Long = 184
    Public Const gc_lngTempMaxDefualt As Long = 185         '185℃
    Public Const gc_lngWarnTempMaxDefualt As Long = 190     '190℃
    Public Const gc_lngTempMinDefualt As Long = -45         '-45℃
    Public Const gc_lngWarnTempMinDefualt As Long = -50     '-50℃
    Public Const gc_lngHumiMax As Long = 100
    Public Const gc_lngHumiMin As Long = 0
    Public Const gc_lngPressMin As Long = 0
    Public Const gc_lngWarnPressMax As Long = 110           '110 [kPa]
    Public Const gc_lngWallTempMax As Long = 800
    Public Const gc_lngWallTempMaxDefualt As Long = 185     '185℃
    Public Const gc_lngWarnWallTempMaxDefualt As Long = 190 '190℃
    Public Const gc_lngWallTempMin As Long = -100
    Public Const gc_lngWallTempMinDefualt As Long = -45     '-45℃
    Public Const gc_lngWarnWallTempMinDefualt As Long = -50 '-50℃

    Public Const gc_lngMaxDev As Long = 100
    Public Const gc_lngMinDev As Long = 0
    Public Const gc_WarnDevTemp As Long = 10                '10℃
    Public Const gc_lngMaxDevHumi As Long = 100
    Public Const gc_lngMinDevHumi As Long = 0
    Public Const gc_WarnDevHumi As Long = 10                '10%
    Public Const gc_lngMaxDevPress As Long = 100
    Public Const gc_lngMinDevPress As Long = 0
    Public Const gc_WarnDevPress As Integer = 4             '4kPa
    Public Const gc_lngMaxDevWallTemp As Long = 100
    Public Const gc_lngMinDevWallTemp As Long = 0
    Public Const gc_WarnDevWallTemp As Integer = 10         '10℃


    Public Const gc_lngMaxDevMax As Long = 50               'Integer     温度上限リミット
    Public Const gc_lngMaxDevMin As Long = 0
    Public Const gc_lngMinDevMax As Long = 0
    Public Const gc_lngMinDevMin As Long = -50              'Integer     温度下限リミット
    Public Const gc_lngMaxDevDef As Long = 10
    Public Const gc_lngMinDevDef As Long = -10
    ''' <summary>
    ''' Derived from the hour and minute caps below: 9999 × 3600 + 59 × 60 = 35999940 seconds; the
    ''' _VAC value adds 59 seconds for 35999999.
    ''' </summary>
    Public Const gc_lngTimeMax As Long = 35999940           '99hour59min00sec
    Public Const gc_lngTimeMax_VAC As Long = 35999999       '99hour59min59sec
    Public Const gc_lngTimeMin As Long = 0
    Public Const gc_lngTimeMax_Hour As Long = 9999
    Public Const gc_lngTimeMax_Min As Long = 59
    Public Const gc_lngTimeMin_Hour As Long = 0
    Public Const gc_lngTimeMin_Min As Long = 0
    ''' <summary>
    ''' Four digits, which is enough for the 9999-hour cap in gc_lngTimeMax_Hour.
    ''' </summary>
    Public Const gc_strTimeMaxFormat As String = "0000"
    ''' <summary>
    ''' Each DefSet value is a distinct power of two, so one setting word can hold any combination;
    ''' a flag is tested with And and added with Or.
    ''' </summary>
    Public Const gc_lngDefSet_Humi As Long = 1              '1     1:加湿器
    Public Const gc_lngDefSet_Ref As Long = 2               '2     2:冷凍機
    Public Const gc_lngDefSet_Sample As Long = 4            '4     3:試料風停止
    Public Const gc_lngDefSet_Wind As Long = 8              '3     4:風量 
    Public Const gc_lngDefSet_Dehu As Long = 16             '4     5:除湿器  
    Public Const gc_lngDefSet_SubHu As Long = 32            '5     6:補助加湿用ヒータ
    Public Const gc_lngDefSet_Heater As Long = 64           '6     7:内部ヒータ 
    Public Const gc_lngDefSet_AutoDrain As Long = 128       '7     8:除湿タンク満水    
    Public Const gc_lngDefSet_Press As Long = 256           '8     9:圧力      
    Public Const gc_lngDefSet_WallTemp As Long = 512        '9     10:ウォール    
    '11:多点    
    Public Const gc_lngDefSet_ProdTempMon As Long = 1024    '10    12:製品
    Public Const gc_lngDefSet_AtReturn As Long = 2048       '11    13:At Return
    Public Const gc_lngDefSet_HumiPressCtrl As Long = 4096  '12     14:加湿制御用圧力設定
    Public Const gc_lngDefSet_Rate As Long = 8192           '13    17:温度変化

    Public Const gc_lngHeadDBDumSize1 As Long = 12          'ダミーサイズ
    Public Const gc_lngHeadDBDspSW_DSSize As Long = 16      '表示位置スイッチ
    Public Const gc_lngHeadDBTempSWSize As Long = 16        '温度上下限スイッチ⇒不要
    Public Const gc_lngHeadDBLadderSWSize As Long = 16      '階段上昇・下降
    Public Const gc_lngHeadDBDspSW_DDSize As Long = 16      '表示位置スイッチ２
    Public Const gc_lngHeadDBDumSize2 As Long = 120         'ダミーサイズ
    'TS ON/OFF情報

    Public Const gc_lngTS_0 As Long = &H0            'TS不使用
    ''' <summary>
    ''' The Or of all sixteen single-bit TS values, &amp;H1 through &amp;H8000, one bit per TS up to
    ''' g_intMaxTS; PgmClser uses it as the record default.
    ''' </summary>
    Public Const gc_lngTS_All As Long = &HFFFF       '全てTS使用
    Public Const gc_lngTS_1 As Long = &H1           '1      1:TS1
    Public Const gc_lngTS_2 As Long = &H2           '2      2:TS2
    Public Const gc_lngTS_3 As Long = &H4           '3      3:TS3
    Public Const gc_lngTS_4 As Long = &H8           '4      4:TS4 
    Public Const gc_lngTS_5 As Long = &H10          '5      5:TS5  
    Public Const gc_lngTS_6 As Long = &H20          '6      6:TS6
    Public Const gc_lngTS_7 As Long = &H40          '7      7:TS7 
    Public Const gc_lngTS_8 As Long = &H80          '8      8:TS8    
    Public Const gc_lngTS_9 As Long = &H100         '9      9:TS9      
    Public Const gc_lngTS_10 As Long = &H200        '10     10:TS10    
    Public Const gc_lngTS_11 As Long = &H400        '11     11:TS11
    Public Const gc_lngTS_12 As Long = &H800        '12      12:TS12
    Public Const gc_lngTS_13 As Long = &H1000       '13     13:TS13     
    Public Const gc_lngTS_14 As Long = &H2000       '14     14:TS14     
    Public Const gc_lngTS_15 As Long = &H4000       '15     15:TS15     
    Public Const gc_lngTS_16 As Long = &H8000       '16     16:TS16     

    ''' <summary>
    ''' PgmClser writes these same numbers into HedDBInf as literals, so editing a constant here
    ''' does not change the reset defaults.
    ''' </summary>
    Public Const gc_lngRefMin As Long = 0           '        冷凍器下限値
    Public Const gc_lngRefMax As Long = 3           '        冷凍器上限値
    Public Const gc_lngHeaterMin As Long = 0        '        ヒーター下限値
    Public Const gc_lngHeaterMax As Long = 2        '        ヒーター上限値
    Public Const gc_lngWindMin As Long = 1          '        風量下限値
    Public Const gc_lngWindMax As Long = 4          '        風量上限値
    Public Const gc_lngDehuMin As Long = 0          '        除湿器下限値
    Public Const gc_lngDehuMax As Long = 3          '        除湿器上限値
    Public Const gc_lngSubHuMin As Long = 0         '        補助加湿下限値
    Public Const gc_lngSubHuMax As Long = 8         '補助加湿上限値
    Public Const gc_lngRefCntMin As Long = 0        '　　　　下限値
    Public Const gc_lngRefCntMax As Long = 4        '        上限値

    Public Const gc_lngCngRateMin As Double = 0.1
    Public Const gc_lngCngRateMax As Double = 30
    Public Const gc_lngCngRateDef As Double = 1


    '時分秒表示フォーマット
    Public Const gc_lngTimeFormat_Hour As Long = 1  '時間表示
    ''' <summary>
    ''' These bits combine: 1 Or 2 Or 4 = 7 shows hours, minutes and seconds, and 7 is the value
    ''' PgmClser stores in lngTimeFormat.
    ''' </summary>
    Public Const gc_lngTimeFormat_Min As Long = 2   '分表示
    Public Const gc_lngTimeFormat_Sec As Long = 4   '秒表示

    Public Const gc_lngListCmbSetMin As Long = 0    '冷凍機、試料風停止・・・の下限値
    Public Const gc_lngListCmbSetMax As Long = 10   '冷凍機、試料風停止・・・の上限値

    ''' <summary>
    ''' PgmClser writes 3, 3, 65 and 65 into lngWarnMax, lngWarnMin, lngWarnDevMax and lngWarnDevMin
    ''' as literals matching these values.
    ''' </summary>
    Public Const gc_lngWarnMaxDef As Long = 3           'Integer　　　　ワーニング上限デフォルト値
    Public Const gc_lngWarnMinDef As Long = 3           'Integer　　　　ワーニング下限デフォルト値
    Public Const gc_lngWarnDevMaxDef As Long = 65           'Integer　　　　デバイス比較ワーニング上限デフォルト値
    Public Const gc_lngWarnDevMinDef As Long = 65           'Integer　　　　デバイス比較ワーニング下限デフォルト値

    'ワーニング設定項目
    Public Const gc_lngWarnSet_Temp As Long = 1                '       温度
    ''' <summary>
    ''' Temperature is bit 0, humidity bit 1 and pressure bit 6 (64), the same slot numbers that
    ''' PgmClser fills with temperature, humidity and pressure values in its eight-slot arrays; the
    ''' values also match the gc_lngStepLoop_ flags.
    ''' </summary>
    Public Const gc_lngWarnSet_Humi As Long = 2                '       湿度
    Public Const gc_lngWarnSet_Press As Long = 64               '       圧力
    Public Const gc_lngWarnSet_WallTemp As Long = 4             '       Wall温度

    '実行方式
    Public Const gc_lngFuncCheck As Long = 1                   'チェック方式のみ設定

    '設定分解能
    Public Const gc_lngSetResolu_TempOne As Long = 1                   '       温度分解能1  
    ''' <summary>
    ''' Each quantity owns a pair of bits: temperature bits 0–1, humidity bits 4–5, wall temperature
    ''' bits 8–9 and pressure bits 24–25. The default 1 selects only gc_lngSetResolu_TempOne.
    ''' </summary>
    Public Const gc_lngSetResolu_TempTwo As Long = 2                   '       温度分解能2 
    Public Const gc_lngSetResolu_HumiOne As Long = 16            '       湿度分解能1  
    Public Const gc_lngSetResolu_HumiTwo As Long = 32            '       湿度分解能2 
    Public Const gc_lngSetResolu_WallTempOne As Long = 256            '       Wall温度分解能1  
    Public Const gc_lngSetResolu_WallTempTwo As Long = 512            '       Wall温度分解能2 
    Public Const gc_lngSetResolu_PressOne As Long = &H1000000          '文字列無    16,777,216
    Public Const gc_lngSetResolu_PressTwo As Long = &H2000000          '文字列無    33,554,432
    Public Const gc_lngResoluDef As Long = 1              '        デフォルト (0.00)  
    'ワーニング上限デフォルト値
    Public Const gc_lngWarnMaxDef_Press As Long = 1              '0.00

    'ワーニング上下限デフォルト値
    Public Const gc_lngWarnMinDef_Press As Long = 0           'Integer　　　　デフォルト（0.0)
    'デバイス比較ワーニング上限デフォルト値
    Public Const gc_lngWarnDevMaxDef_Press As Long = 65           'Integer　　　　デフォルト
    'デバイス比較下限デフォルト値
    Public Const gc_lngWarnDevMinDef_Press As Long = 65           'Integer　　　　デフォルト

    Public Const gc_lngWarnMaxDef_Humi As Long = 3              '        デフォルト（1)
    'ワーニング上下限デフォルト値
    Public Const gc_lngWarnMinDef_Humi As Long = 3           'Integer　　　　デフォルト（1)
    'デバイス比較ワーニング上限デフォルト値
    Public Const gc_lngWarnDevMaxDef_Humi As Long = 1           'Integer　　　　デフォルト（1）
    'デバイス比較下限デフォルト値
    Public Const gc_lngWarnDevMinDef_Humi As Long = 0           'Integer　　　　デフォルト（1）

    Public Const gc_lngWarnMaxDef_Custom As Long = 71 'カスタム上限デフォルト
    Public Const gc_lngWarnMinDef_Custom As Long = 71 'カスタム下限デフォルト
    Public Const gc_lngWarnDevMaxDef_Custom As Long = 69 'カスタム上限デフォルト
    Public Const gc_lngWarnDevMinDef_Custom As Long = 64 'カスタム下限デフォルト

    '登録データ変化ステータス
    Public Const gc_lngIdxState_Set As Long = &H1            '設定
    ''' <summary>
    ''' PgmClser sets DataIdxInf.lngState to 1, so a reset record has only gc_lngIdxState_Set on.
    ''' </summary>
    Public Const gc_lngIdxState_Ptn As Long = &H2            'パターン
    Public Const gc_lngIdxState_Cnt1 As Long = &H4           'カウンタ１
    Public Const gc_lngIdxState_Cnt2 As Long = &H8           'カウンタ２
    Public Const gc_lngIdxState_TestPtn As Long = &H10       'テストパターン
    Public Const gc_lngIdxState_Rate As Long = &H20          '温度変化率設定
    Public Const gc_lngIdxState_Sec As Long = &H40           'TimeUnit
    ''' <summary>
    ''' Each Start-2 value is its Start-1 counterpart shifted left 8 bits, e.g. &amp;H100 →
    ''' &amp;H10000 and &amp;HBC00 → &amp;HBC0000, so the two start groups never share bits.
    ''' </summary>
    Public Const gc_lngIdxState_Str1Temp As Long = &H100     'スタート１温度
    Public Const gc_lngIdxState_Str1Humi As Long = &H200     'スタート１湿度
    Public Const gc_lngIdxState_Str1WallTemp As Long = &H400     'スタート１SheatemWall湿度
    Public Const gc_lngIdxState_Str1Press As Long = &H4000     'スタート１圧力
    Public Const gc_lngIdxState_Str1Other As Long = &HBC00     'スタート１その他
    Public Const gc_lngIdxState_Str2Temp As Long = &H10000     'スタート２温度
    Public Const gc_lngIdxState_Str2Humi As Long = &H20000     'スタート２湿度
    Public Const gc_lngIdxState_Str2WallTemp As Long = &H40000     'スタート２SheetemWall湿度
    Public Const gc_lngIdxState_Str2Press As Long = &H400000     'スタート２圧力
    Public Const gc_lngIdxState_Str2Other As Long = &HBC0000     'スタート２その他
    Public Const gc_lngIdxState_Smp As Long = &H80          'サンプル
    ''' <summary>
    ''' PgmClser stores lngExit = 1, selecting gc_lngIdxExit_PowOff.
    ''' </summary>
    Public Const gc_lngIdxExit_PowOff As Long = &H1         '電源OFF
    Public Const gc_lngIdxExit_Standby As Long = &H2        'スタンバイ
    Public Const gc_lngIdxExit_Constant As Long = &H4       '定常
    Public Const gc_lngIdxExit_AtReturn As Long = &H8       'AT Resume 
    Public Const gc_lngIdxExit_NextPG As Long = &H100       '次PG 
    Public Const gc_lngIdxExit_Hold As Long = &H800000
    Public Const gc_lngIdxExit_Defrost As Long = &H400000
    '終了時Continue番号
    Public Const gc_lngConNoMax As Long = 3                 '最上限
    ''' <summary>
    ''' PgmClser sets lngExit_ConNo to 1, the lowest value in this range.
    ''' </summary>
    Public Const gc_lngConNoMin As Long = 1                 '最下限


    '基準時間文字列
    Public Const gc_strStrTotalSec As String = "2007/01/01 00:00:00"

    'プログラム名
    Public Const gc_lngPrgNameSize As Long = 16             '文字サイズ
    ''' <summary>
    ''' The text fields reserve one more slot than their usable length, so a terminating null always
    ''' fits: 16/15 for the program name, 64/63 for the comment and file name.
    ''' </summary>
    Public Const gc_lngPrgNameMax As Long = 15              'NULL以外の文字列最大数

    'プログラムコメント
    Public Const gc_lngPrgComSize As Long = 64              '文字サイズ
    Public Const gc_lngPrgComMax As Long = 63               'NULL以外の文字列最大数

    'ファイル名
    Public Const gc_lngFileNameSize As Long = 64            '文字サイズ
    Public Const gc_lngFileNameMax As Long = 63            'NULL以外の文字列最大数

    '開始時条件
    Public Const gc_lngStartTempDef As Long = 23            '23℃
    ''' <summary>
    ''' PgmClser stores the temperature, humidity and pressure defaults ×1000 in lngStart slots 0, 1
    ''' and 6 (23000, 60000, 1013000). Wall temperature is not among them, and its slot starts at 0.
    ''' </summary>
    Public Const gc_lngStartHumiDef As Long = 60            '60%
    Public Const gc_lngStartWallTempDef As Long = 23            '23℃
    Public Const gc_lngStartPressDef As Long = 1013           '1013[hPa]
    Public Const gc_lngStartPressDefCustom As Single = 101.3 '1013[hPa]
    'ステップタイプStepTime単位
    Public Const gc_lngStepState_Time As Long = &H1          '00000001 0:STEP時間単位:HOUR/1:MIN
    Public Const gc_lngStepState_Timer As Long = 2             'STEPタイマー  0:使う　1:使わない
    Public Const gc_lngStepState_Soak As Long = 64            '0:50%ゾーン　1:全ゾーン
    Public Const gc_lngStepState_SoakCut As Long = &H80          '00010000 0:Cut　1:Off
    Public Const gc_lngStepState_TS As Long = &H100         '0:TS1　1:TS2
    Public Const gc_lngStepState_Step As Long = &H10000        '0:Step終了までホールド　1:Hold実行時即時ホールド
    Public Const gc_lngStepState_Pause As Long = &H20000      'ステップタイマーPAUSE
    Public Const gc_lngStepState_Skip As Long = &H40000
    Public Const gc_lngStepState_Defog As Long = &H80000

    'LOOP種類
    Public Const gc_lngStepLoop_Temp As Long = &H1       '温度
    ''' <summary>
    ''' Each K variant is the base flag shifted left 8 bits: &amp;H1 → &amp;H100, &amp;H2 →
    ''' &amp;H200, &amp;H4 → &amp;H400, &amp;H40 → &amp;H4000, &amp;HBC → &amp;HBC00. TempRate uses
    ''' bit 16, clear of both groups.
    ''' </summary>
    Public Const gc_lngStepLoop_Humi As Long = &H2       '湿度
    Public Const gc_lngStepLoop_WallTemp As Long = &H4       'WallTemp
    Public Const gc_lngStepLoop_Press As Long = &H40      '圧力
    Public Const gc_lngStepLoop_Other As Long = &HBC
    Public Const gc_lngStepLoop_TempK As Long = &H100     '温度
    Public Const gc_lngStepLoop_HumiK As Long = &H200     '湿度
    Public Const gc_lngStepLoop_WallTempK As Long = &H400     'WallTemp
    Public Const gc_lngStepLoop_PressK As Long = &H4000      '圧力
    Public Const gc_lngStepLoop_OtherK As Long = &HBC00
    Public Const gc_lngStepLoop_TempRate As Long = &H10000

    '圧力制御
    Public Const gc_lngPressCtrl_OFF As Long = &H0       'OFF
    Public Const gc_lngPressCtrl_UsualCtrl As Long = &H1       '1:通常制御
    Public Const gc_lngPressCtrl_AirExposure As Long = &H2       '大気開放制御
    Public Const gc_lngPressCtrl_Vacuuming As Long = &H4       '真空引き制御
    Public Const gc_lngPressCtrl_Inert As Long = &H8       '不活性ガス置換　不活性ガス置換用圧力制御
    Public Const gc_lngPressCtrl_Vent As Long = &H100

    Public Const gc_lngInertCntMax As Long = 99
    Public Const gc_lngInertCntMin As Long = 1
    Public Const gc_lngInertCntDef As Long = 10

    Public Const gc_lngInertMaxDef As Long = 1013
    Public Const gc_lngInertMinDef As Long = 3

    ''' <summary>
    ''' Nine 4-byte entries, one 12-byte entry covering slots 10 to 12 and four more 4-byte entries
    ''' make sixteen dummy slots, 64 bytes in all. These match lngDummy1..9, strDummy10_12 and
    ''' lngDummy13..16 in each step record.
    ''' </summary>
    Public Const gc_lngDataDtepDumSize1 As Long = 4         'ダミーサイズ
    Public Const gc_lngDataDtepDumSize2 As Long = 4         'ダミーサイズ
    Public Const gc_lngDataDtepDumSize3 As Long = 4         'ダミーサイズ
    Public Const gc_lngDataDtepDumSize4 As Long = 4         'ダミーサイズ
    Public Const gc_lngDataDtepDumSize5 As Long = 4         'ダミーサイズ
    Public Const gc_lngDataDtepDumSize6 As Long = 4         'ダミーサイズ
    Public Const gc_lngDataDtepDumSize7 As Long = 4         'ダミーサイズ
    Public Const gc_lngDataDtepDumSize8 As Long = 4         'ダミーサイズ
    Public Const gc_lngDataDtepDumSize9 As Long = 4         'ダミーサイズ
    Public Const gc_lngDataDtepDumSize10_12 As Long = 12         'ダミーサイズ
    Public Const gc_lngDataDtepDumSize13 As Long = 4         'ダミーサイズ
    Public Const gc_lngDataDtepDumSize14 As Long = 4         'ダミーサイズ
    Public Const gc_lngDataDtepDumSize15 As Long = 4         'ダミーサイズ
    Public Const gc_lngDataDtepDumSize16 As Long = 4         'ダミーサイズ


#End Region
    Public Const gc_lngLongSize As Long = 4         'long型のbyteサイズ
    Public Const gc_lngIntSize As Long = 2          'int型のbyteサイズ

#End Region

#Region "変数宣言"

    'プログラムデータ（3プログラム分）

    'データ構造体

    Public g_PgmData1Old As g_StruPgmData
    Public g_PgmData2Old As g_StruPgmData
    Public g_PgmData3Old As g_StruPgmData

    Public g_Json As clsJson

#End Region

#Region "リソース関連"
    ''' <summary>
    ''' Must stay above rm and g_PrgInit, because module fields initialize in declaration order and
    ''' both read asm while initializing.
    ''' </summary>
    Public asm = Reflection.Assembly.GetExecutingAssembly()
    ''' <summary>
    ''' The base name is the assembly name with hyphens turned to underscores, then a dot, then the
    ''' unchanged name. For example, an assembly named "A-B" gives "A_B.A-B".
    ''' </summary>
    Public rm = New ResourceManager(asm.GetName.Name.ToString.Replace("-", "_") & "." & asm.GetName.Name.ToString, asm)
    ''' <summary>Resource key of the editor's title, shown by the version dialog.</summary>
    Public g_Title As String = "TAITL"

#End Region

    ''' <summary>
    ''' Settings file path: the startup folder, then INIT, then the assembly name with ".ini"; for
    ''' an assembly "A-B" that is ...\INIT\A-B.ini.
    ''' </summary>
    Public g_PrgInit As New InitFile(Application.StartupPath & "\INIT\" & asm.GetName.Name.ToString & ".ini")
    ''' <summary>
    ''' Taken from the executing assembly's file location, not from Application.StartupPath as used
    ''' for the INI path above.
    ''' </summary>
    Public g_AppPath As String = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)

    'プログラムデータ初期化
    Public Sub PgmClser(ByRef PgmData As g_StruPgmData)
        'ファイルヘッダー情報
        With PgmData.HedFileInf
            ' PgmClser rebuilds the whole record: file header, control header, database header,
            ' index and every step row. It allocates fresh arrays each time, so nothing from a
            ' previously loaded program survives. ByRef lets the caller's own variable receive the
            ' result.
            .lngFileSize = gc_lngPGFileSize
            .lngHeaderSize = gc_lngPGHeaderSize
            .intFileVer = gc_intPGFileVer
            .strFileVerDummy = ""
            .lngFileKind = gc_lngPGFileKind
            .strDummy = ""
        End With
        '制御情報
        With PgmData.HedDevInf
            .lngType = 0
            .lngNo_1 = 0
            .lngNo_2 = 0
            .strDummy1 = ""
            .strDisp_SW_DS = ""
            .strTemp_SW = ""
            .strLadder_SW = ""
            .strDisp_SW_DD = ""
            .strDummy2 = ""
        End With
        Dim i As Long
        Dim j As Long
        'データベースヘッダー情報
        With PgmData.HedDBInf
            .lngPtnMax = gc_lngPGPtnMax
            ' 99 steps, matching the step rows allocated further down.
            .lngStepMax = g_intMaxStep
            .lngIdxSize = gc_lngPGIdxSize
            .lngStepSize = gc_lngPGStepSize
            .lngPrgDataType = 0
            .strDummy1 = ""
            ' Limits are kept in thousandths. 800000 is the 800 display maximum × 1000, -100000 is
            ' -100 × 1000, and 100000 is 100 % humidity.
            .lngTempMax = 800000
            .lngTempMin = -100000
            .lngHumiMax = 100000
            .lngHumiMin = 0
            .lngData1 = New Long(8) {}
            For i = 0 To 7
                .lngData1(i) = 0
            Next
            ' The pressure ceiling goes into the same thousandths units: the result is multiplied
            ' by 1000 and converted with CLng, so 1.5 would become 1500.
            .lngPressMax = CLng(GetPressMax() * 1000)
            .lngPressMin = 0
            .lngData2 = New Long(2) {}
            For i = 0 To 1
                .lngData2(i) = 0
            Next
            ' The warning band is 10 units wider than the display range on each side: 810 against
            ' 800, and -110 against -100.
            .lngWarnTempMax = 810000
            .lngWarnTempMin = -110000
            .lngWarnHumiMax = 100000
            .lngWarnHumiMin = 0
            .lngWarn1 = New Long(8) {}
            For i = 0 To 7
                .lngWarn1(i) = 0
            Next
            .lngWarnPressMax = CLng(GetPressMax() * 1000)
            .lngWarnPressMin = 0
            .lngWarn2 = New Long(2) {}
            For i = 0 To 1
                .lngWarn2(i) = 0
            Next
            .lngTimeMax = gc_lngTimeMax
            .lngTimeMin = 0
            .lngTimeMax_Hour = gc_lngTimeMax_Hour
            .lngTimeMax_Min = gc_lngTimeMax_Min
            ' The seconds cap reuses the minute constant, giving 59.
            .lngTimeMax_Sec = gc_lngTimeMax_Min
            .lngTimeMin_Hour = 0
            .lngTimeMin_Min = 0
            .lngTimeMin_Sec = 0
            .strFormatMax = gc_strTimeMaxFormat
            ' 4095 is the sum of the twelve DefSet bits from 1 to 2048, so every flag through
            ' gc_lngDefSet_AtReturn is on and HumiPressCtrl (4096) and Rate (8192) are off.
            .lngDefSet = 4095
            .lngTS = gc_lngTS_All
            .lngRefMin = 0
            .lngRefMax = 3
            .lngHeaterMin = 0
            .lngHeaterMax = 2
            .lngWindMin = 1
            .lngWindMax = 4
            .lngDehuMin = 0
            .lngDehuMax = 3
            .lngSubHuMin = 0
            .lngSubHuMax = 8
            .lngRefCnt = 4
            ' 7 = Hour (1) Or Min (2) Or Sec (4).
            .lngTimeFormat = 7
            .lngType = 0
            .lngTypeDet = 0
            .lngWarnMax = 3
            .lngWarnMin = 3
            .lngWarnDevMax = 65
            .lngWarnDevMin = 65
            ' New Boolean(7) {} creates eight slots, 0 to 7, which is exactly the range the loop
            ' below covers.
            .blnWarnMax = New Boolean(7) {}
            .blnWarnMin = New Boolean(7) {}
            .blnWarnDevMax = New Boolean(7) {}
            .blnWarnDevMin = New Boolean(7) {}
            ' Slot 0 (temperature) gets all four checks, slot 1 (humidity) only the upper/lower
            ' checks, and slot 6 (pressure) only the device-deviation checks; every other slot has
            ' none.
            For i = 0 To 7
                Select Case i
                    Case 0
                        .blnWarnMax(i) = True
                        .blnWarnMin(i) = True
                        .blnWarnDevMax(i) = True
                        .blnWarnDevMin(i) = True
                    Case 1
                        .blnWarnMax(i) = True
                        .blnWarnMin(i) = True
                    Case 6
                        .blnWarnDevMax(i) = True
                        .blnWarnDevMin(i) = True
                    Case Else
                        .blnWarnMax(i) = False
                        .blnWarnMin(i) = False
                        .blnWarnDevMax(i) = False
                        .blnWarnDevMin(i) = False
                End Select
            Next
            .lngFuncCheck = 0
            ' 1 is gc_lngResoluDef, i.e. the first temperature resolution bit.
            .lngSetResolu = 1
            .strDummy2 = ""
        End With
        'インデックス情報
        With PgmData.DataIdxInf
            ' A reset index describes program 1 with no steps and only the Set state bit.
            .lngPgmNo = 1
            .lngStepNum = 0
            .lngState = 1
            ' Cases 1, 6 and Else all give 0, so only slot 0 differs: -110000, the same
            ' temperature warning minimum as HedDBInf.
            .lngWarnMin = New Long(7) {}
            For i = 0 To 7
                Select Case i
                    Case 0
                        .lngWarnMin(i) = -110000
                    Case 1
                        .lngWarnMin(i) = 0
                    Case 6
                        .lngWarnMin(i) = 0
                    Case Else
                        .lngWarnMin(i) = 0
                End Select
            Next
            ' Upper bounds mirror HedDBInf: 810000 for temperature, 100000 for humidity, and the
            ' ×1000 pressure ceiling in slot 6.
            .lngWarnMax = New Long(7) {}
            For i = 0 To 7
                Select Case i
                    Case 0
                        .lngWarnMax(i) = 810000
                    Case 1
                        .lngWarnMax(i) = 100000
                    Case 6
                        .lngWarnMax(i) = CLng(GetPressMax() * 1000)
                    Case Else
                        .lngWarnMax(i) = 0
                End Select
            Next
            .lngWarnDevMin = New Long(7) {}
            For i = 0 To 7
                .lngWarnDevMin(i) = 0
            Next
            .lngWarnDevMax = New Long(7) {}
            For i = 0 To 7
                .lngWarnDevMax(i) = 0
            Next
            ' Exit mode 1 is power-off; the follow-on program, step and continue numbers all start
            ' at 1.
            .lngExit = 1
            .lngExit_PGNo = 1
            .lngExit_PGStep = 1
            .lngExit_ConNo = 1
            ' Count(1) gives two counters, indices 0 and 1, each with set, from, to and count at
            ' 1.
            .Count = New g_StruCount(1) {}
            For i = 0 To 1
                .Count(i).lngCountSet = 1
                .Count(i).lngFrom = 1
                .Count(i).lngTo = 1
                .Count(i).lngCount = 1
            Next
            .lngUpdateTime = 0
            .strPgmName = ""
            .lngStartInfTemp = 0
            .lngStartInfHumi = 0
            .lngStartInfPress = 0
            .lngStartInfWallTemp = 0
            ' Start conditions are stored ×1000: 23 °C → 23000, 60 % → 60000, 1013 → 1013000.
            .lngStart = New Long(7) {}
            For i = 0 To 7
                Select Case i
                    Case 0
                        .lngStart(i) = 23000
                    Case 1
                        .lngStart(i) = 60000
                    Case 6
                        .lngStart(i) = 1013000
                    Case Else
                        .lngStart(i) = 0
                End Select
            Next
            .strMemo = ""
            .strFileName = ""
        End With
        'ステップ情報
        PgmData.DataStepInf = New g_StruPgmDataStepInf(99) {}
        ' 100 rows by 29 columns. Rows 1 to 99 are cleared below, and the 29 columns correspond to
        ' g_intPGData + 1.
        PgmData.str_Data = New String(99, 28) {}
        ' Steps are indexed from 1 to g_intMaxStep, so entry 0 of DataStepInf, allocated with 100
        ' entries, keeps its default values and gets none of the per-step arrays.
        For j = 1 To g_intMaxStep
            With PgmData.DataStepInf(j)
                .lngStepNo = 0
                .lngState = 0
                .lngStepInf = 0
                .lngTimeSec = 0
                .lngStartInf = New Long(7) {}
                For i = 0 To 7
                    .lngStartInf(i) = 0
                Next
                .lngEndInf = New Long(7) {}
                For i = 0 To 7
                    .lngEndInf(i) = 0
                Next
                .lngTS = 0
                .lngRef = 0
                ' Four entries, the same number as the lngRefCnt of 4 set in the database header.
                .lngRefMan = New Long(3) {}
                For i = 0 To 3
                    .lngRefMan(i) = 0
                Next
                .lngTemp = 0
                .lngTempMax = 0
                .lngTempMin = 0
                .lngSoakTime = 0
                .lngDummy1 = 4
                .lngDummy2 = 0
                .lngDummy3 = 0
                .lngDummy4 = 0
                .lngDummy5 = 10
                .lngDummy6 = 0
                .lngDummy7 = 0
                .lngDummy8 = 0
                .lngDummy9 = 0
                .strDummy10_12 = ""
                .lngDummy13 = 0
                .lngDummy14 = 0
                .lngDummy15 = 1
                .lngDummy16 = 0
            End With
            ' Clears all 29 text cells of this row, the same range the array was allocated with.
            For i = 0 To 28
                PgmData.str_Data(j, i) = ""
            Next
        Next
        PgmData.lng_SumTime = 0
        PgmData.strPgmNameFull = ""
        PgmData.blnPgmSave = True
        ' Graph ranges are kept as unscaled strings: "-100", "800", "0", and the GetPressMax
        ' result as text without the ×1000 used above.
        PgmData.str_GTempMin = g_intMinTemp.ToString()
        PgmData.str_GTempMax = g_intMaxTemp.ToString()
        PgmData.str_GPressMin = gc_lngPressMin.ToString()
        PgmData.str_GPressMax = GetPressMax().ToString()
    End Sub

    'コントロール初期化
    Public Sub ControlsClser(ByVal objCont As Control)
        ' TypeName returns the exact runtime class name, so controls derived from these types
        ' match no case and keep their contents. Only GroupBox children are descended into;
        ' controls inside other containers are left as they are.
        For Each ctl As Control In objCont.Controls
            Select Case TypeName(ctl)
                Case "TextBox"
                    ctl.Text = ""
                Case "ComboBox"
                    ' Index 0 requires at least one item; setting it on an empty ComboBox raises
                    ' ArgumentOutOfRangeException.
                    CType(ctl, ComboBox).SelectedIndex = 0
                Case "CheckBox"
                    CType(ctl, CheckBox).Checked = False
                Case "NumericUpDown"
                    With CType(ctl, NumericUpDown)
                        ' Minimum is always within the control's range, so this assignment cannot
                        ' be rejected as out of range.
                        .Value = .Minimum
                        .ImeMode = ImeMode.Disable
                    End With
                Case "GroupBox"
                    ' Recursion depth follows the nesting of GroupBoxes.
                    ControlsClser(ctl)
            End Select
        Next
    End Sub

    'テキストボックスへ値設定（変更有無を返す）
    Public Function TextBoxSetTest(ByVal objtext As TextBox, ByVal strData As String, Optional ByVal strMask As String = "") As Boolean
        ' An empty string and the "NOTHING" sentinel both take the clearing branch at the bottom.
        If strData <> "" AndAlso strData <> g_strNothing Then
            ' The mask is applied only to numeric data. For example, "5" with mask "0.00" becomes
            ' "5.00", while non-numeric data with a mask falls to the trimmed-text branch.
            If strMask <> "" AndAlso IsNumeric(strData) Then
                ' CSng converts to Single, which holds about seven significant digits, so longer
                ' numbers may show rounded digits after formatting.
                Dim strWork As String = CSng(strData).ToString(strMask)
                ' Each branch returns True only when it actually replaces the text, so a caller
                ' can Or the results of several calls to learn whether anything changed.
                If objtext.Text <> strWork Then
                    objtext.Text = strWork
                    Return True
                End If
            Else
                If objtext.Text <> strData.Trim() Then
                    objtext.Text = strData.Trim()
                    Return True
                End If
            End If
        Else
            If objtext.Text <> "" Then
                objtext.Text = ""
                Return True
            End If
        End If
        ' False means the box already showed the value in its final form.
        Return False
    End Function
End Module
