''' <summary>
''' Holds the editor's shared data model: enums for the profile columns, chamber types, start and
''' exit modes and flags, plus the nested structures that make up one program (file, device and
''' database headers, index, steps and a str_Data string grid), held in three global program slots.
''' The InitResult routines take a program ByRef and overwrite one feature's str_Data columns in
''' rows 1 to lngMaxStep with a fixed default when the matching g_PrgInit.PrgInit setting says the
''' feature is absent, so str_Data must be dimensioned before any of them runs. SetLanguage stores
''' and saves the chosen language, toggles the language menus of the three editor forms, reloads all
''' three and shows one with a file-open prompt. GetPressMax and GetWarnPressMax return limits
''' chosen by chamber type, and each no-argument overload reads that type from g_PrgInit.
''' </summary>
Public Module Module1
#Region "定数宣言"

#Region "温度"

    '最大加湿量   2015.03.03
    Public Const gc_lngPressMax As Double = 101.3

#End Region

#End Region

#Region "列挙体宣言"
    ''' <summary>
    ''' Numbering starts at 1 and each value matches a str_Data column used by the InitResult
    ''' routines, e.g. Humi = 2 and HumiK = 13 are the two columns humiInitResult resets, and
    ''' TSON/TSOFF = 27/28 are the ones timesignalInitResult blanks; PGDATA_MAX ends up as 29.
    ''' </summary>
    Public Enum enmPGDATA
        Temp = 1                    '1:温度
        Humi                        '2:湿度
        Press                       '3:圧力     'MTA対応 2009.11.17
        WallTemp                    '4:壁面温度 'MTA対応 2009.11.17
        PressCtrl                   '5:気圧制御 'MTA対応 2009.11.17
        Vent                        '6:ｴｱｰﾍﾞﾝﾄ
        Time                        '7:時間
        Sample                      '8:試料温度 '2008.04.22
        DevMax                      '9:偏差(+)
        DevMin                      '10:偏差(-)
        TempK                       '11:温度 80%
        CngRate                     '12:冷却速度
        HumiK                       '13:湿度 80%
        PressK                      '14:圧力 80%    'MTA対応 2009.11.17
        WallTempK                   '15:壁面温度 80%    'MTA対応 2009.11.17
        InertCnt                    '16:不活性ガスUP/Down countinu
        InertMax                    '17:不活性ガスMax
        InertMin                    '18:不活性ガスMin
        Soak                        '19:ソーク
        Pause                       '20:一時停止
        Wind                        '21:風量
        Ref                         '22:冷凍機
        Heater                      '23:ﾋｰﾀｰ
        Dehu                        '24:除湿機
        SubHu                       '25:副加湿機
        AutoDrain                   '26:ドレン
        TSON                        '27:テンプサーキュレータON
        TSOFF                       '28:テンプサーキュレータOFF
        PGDATA_MAX
    End Enum
#End Region

#Region "ユーザー定義体"
    ''' <summary>
    ''' One entry of the Count array in g_StruPgmDataIdxInf; all four fields are 64-bit Long values.
    ''' </summary>
    Public Structure g_StruCount
        Dim lngCountSet As Long
        Dim lngCount As Long
        Dim lngFrom As Long
        Dim lngTo As Long
    End Structure

    ''' <summary>
    ''' SetLanguage checks g_PgmData1 after a file open in FrmEdit, g_PgmData2 after one in
    ''' FrmEditCustom and g_PgmData3 after one in FrmEditTri.
    ''' </summary>
    Public g_PgmData1 As g_StruPgmData
    Public g_PgmData2 As g_StruPgmData
    Public g_PgmData3 As g_StruPgmData
    ''' <summary>
    ''' A value type: the InitResult routines change the caller's program only because they take it
    ''' ByRef, and a plain assignment copies the scalar fields while both copies keep referring to
    ''' the same arrays. Array fields such as DataStepInf and str_Data start as Nothing and must be
    ''' ReDim'd before indexing.
    ''' </summary>
    Public Structure g_StruPgmData
        Dim HedFileInf As g_StruPgmHedFileInf 'ヘッダファイル情報
        Dim HedDevInf As g_StruPgmHedDevInf 'ヘッダ装置情報
        Dim HedDBInf As g_StruPgmHedDBInf 'ヘッダデータベース
        Dim DataIdxInf As g_StruPgmDataIdxInf 'プロファイルインデックス
        Dim DataStepInf() As g_StruPgmDataStepInf 'プロファイルステップ
        Dim lng_SumTime As Long '累計時間
        Dim strPgmNameFull As String 'パターンファイル格納先
        Dim blnPgmSave As Boolean 'パターンセーブの有無
        Dim str_GTempMin As String ' グラフウィンドウ　最低値
        Dim str_GTempMax As String ' グラフウィンドウ　最大値
        Dim str_GPressMin As String ' グラフウィンドウ　最低値
        Dim str_GPressMax As String ' グラフウィンドウ　最大値
        Dim str_GWallTempMin As String ' グラフウィンドウ　最低値 
        Dim str_GWallTempMax As String ' グラフウィンドウ　最大値 
        ''' <summary>
        ''' Rows 1 upward are steps and their columns follow enmPGDATA, so str_Data(idx, 22) is step
        ''' idx's Ref text; row 0 is addressed through enmPGDATA_IDX3 and no InitResult routine
        ''' writes to it.
        ''' </summary>
        Dim str_Data(,) As String '2009.03.26 ファイル出力必要な時に必要
    End Structure

#Region "列挙体宣言"

    '温度プログラムチャンバタイプ
    Public Enum enmPGDATA_TYPE As Long
        ''' <summary>
        ''' Custom = 3 is the value GetPressMax and GetWarnPressMax single out; Tri is 4, Mta is 5
        ''' and Max ends up as 6.
        ''' </summary>
        ThermoHygro = 0     '恒温恒湿
        Oven                '高温
        Cold                '低温
        Custom              'カスタム
        Tri                 'トリエント復活 2017.03.21
        Mta                 'MTA対応 2009.11.17
        Max
    End Enum

    '温度プログラムチャンバタイプ(詳細) '2008.04.22
    Public Enum enmPGDATA_TYPEDET_THERMOHYGRO As Long
        ThermoHygro = 0                                 '恒温恒湿室
        Compact                                         'コンパクト恒温室
    End Enum
    '温度プログラムチャンバタイプ(詳細) '2012.02.13
    Public Enum enmPGDATA_TYPEDET_OVEN As Long
        VAC = 0                                         '真空槽
    End Enum

    '温度プログラムチャンバタイプ(詳細) '2014.10.01
    Public Enum enmPGDATA_TYPEDET_COLD As Long
        TSA = 0                                         'TSA
    End Enum


    '温度プログラム起動方法
    Public Enum enmPGDATA_START As Long
        ''' <summary>
        ''' NotSet = 0 is the same value humiInitResult, pressInitResult and walltempInitResult
        ''' write into the start-method fields when their feature is absent.
        ''' </summary>
        NotSet = 0      '0:未設定
        ChbData         '1:庫内登録データー開始
        SetData         '2:任意の値で開始
    End Enum

    '温度プログラム終了方法
    Public Enum enmPGDATA_EXIT As Long
        ''' <summary>
        ''' PowOff is 0, so an lngExit left at its default reads as power off.
        ''' </summary>
        PowOff = 0      '0:電源OFF
        Standby         '1:スタンバイへ移行
        Constant        '2:制御
        NextPG          '3:次のPGに自動切替
        Hold            '4:最終値保持
        Defrost         '5:デフロストへ移行
        AtReturn        '6:復帰時制御操作    'MTA対応 2009.11.17
    End Enum

    '温度プログラムサイクルループ        'MTA対応 2009.11.17
    Public Enum enmPGDATA_LOOP As Long
        ''' <summary>
        ''' Subscripts run 0 to 7 while the trailing comments number from 1; LoopMax = 8 gives the
        ''' count.
        ''' </summary>
        Loop1 = 0       '1:1週目
        Loop2           '2:2週目
        Loop3           '3:3週目
        Loop4           '4:4週目
        Loop5           '5:5週目
        Loop6           '6:6週目
        Loop7           '7:7週目
        Loop8           '8:8週目
        LoopMax
    End Enum

    '温度プログラム気圧制御方法  'MTA対応 2009.11.17
    Public Enum enmPGDATA_PRESSCTRL As Long
        ''' <summary>
        ''' SetNone (0) and SetOFF (5) are distinct values, so an unset method is not the same as an
        ''' explicit OFF.
        ''' </summary>
        SetNone = 0     '0:未設定
        UsualCtrl       '1:通常制御
        Vacuuming       '2:真空引き
        AirExposure     '3:大気暴露
        Inert           '4:不活性ガスパージ
        SetOFF          '5:OFF設定
    End Enum

    '有効設定
    Public Enum enmPGDATA_VALIDSET As Long
        SetOFF = 0      'データ設定OFF
        SetON           'データ設定ON
    End Enum

    '温度プログラムステップカウント設定
    Public Enum enmPGDATA_COUNTSET As Long
        ''' <summary>
        ''' CountON is 0 and CountOFF is 1, the reverse of enmPGDATA_VALIDSET where SetON is 1;
        ''' compare against the names rather than assuming 1 means on.
        ''' </summary>
        CountON = 0         'カウント設定ON
        CountOFF            'カウント設定OFF
    End Enum

    '温度プログラムステップカウント設定
    Public Enum enmPGDATA_COUNT As Long
        ''' <summary>
        ''' CountMax = 2 is the number of count slots.
        ''' </summary>
        Count1 = 0       'カウント1
        Count2           'カウント2
        CountMax
    End Enum

    '温度プログラム任意参照ユニット
    Public Enum enmPGDATA_REFUNIT As Long
        ''' <summary>
        ''' Zero-based like enmPGDATA_COUNT; UnitMax = 4 is the number of units.
        ''' </summary>
        Unit1 = 0         'ユニット1
        Unit2             'ユニット2
        Unit3             'ユニット3
        Unit4             'ユニット4
        UnitMax
    End Enum

    '温度プログラム処理単位
    Public Enum enmPGDATA_PRGDATATYPE As Long
        SetAll = 0         '総合単位
        SetProfile         '部分単位
    End Enum

    '温度プログラム警報インデックス(lngWarnMax()等の添字、HedDBInf.lngWarnMax等のビット位置)
    Public Enum enmPGDATA_WARNIDX As Long
        ''' <summary>
        ''' Values skip 3 to 5, so PRESS is subscript 6 and, as a bit position, the mask 64; an
        ''' array indexed by it needs at least seven elements.
        ''' </summary>
        TEMP = 0            '温度
        HUMI = 1            '湿度
        WALLTEMP = 2        '壁面温度
        PRESS = 6           '圧力
    End Enum

    '温度プログラムデータ(str_Data)の列インデックス(0行目)
    Public Enum enmPGDATA_IDX3 As Long
        iPDI_JotyoMIKUDA = 0
    End Enum

    '温度プログラム分解能
    Public Enum enmPGDATA_DECIMAL As Long
        ''' <summary>
        ''' Each value equals its number of decimal places: None 0, One 1, Two 2.
        ''' </summary>
        None = 0            '整数
        One                 '小数第一位
        Two                 '小数第二位
    End Enum

    ''2009.03.31 ファイル出力機能構築
    Public Enum enmPGREAD As Long
        ''' <summary>
        ''' Success is 0, so any nonzero result is one of the error kinds.
        ''' </summary>
        Success = 0         '正常終了
        FileSizeErr         'ファイルサイズエラー
        FileVerErr          'バージョン記載エラー
        FileKindErr         'ファイル種類エラー
        Other               'その他
    End Enum

    ''2010.07.21 風量追加
    '温度プログラム設定風量
    Public Enum enmPGDATA_Wind As Long
        ''' <summary>
        ''' Starts at 1 so each value equals its airflow step; WindMax ends up as 11.
        ''' </summary>
        One = 1             '１
        Two                 '２
        Three               '３
        Four                '４
        Five                '５
        Six                 '６
        Seven               '７
        Eight               '８
        Nine                '９
        Ten                 '１０
        WindMax             '最大
    End Enum

#End Region

    ''' <summary>
    ''' Its arrays (the lngWarn sets, Count and lngStart) start as Nothing like every structure
    ''' array and need sizing before use.
    ''' </summary>
    Public Structure g_StruPgmDataIdxInf
        Dim lngPgmNo As Long            'プログラムNo 
        Dim lngStepNum As Long          'プログラムステップ数
        Dim lngState As Long            '00000001:ステップ可
        Dim lngWarnMin() As Long      '2009.06.18
        Dim lngWarnMax() As Long    '2009.06.18
        Dim lngWarnDevMax() As Long '2009.06.18
        Dim lngWarnDevMin() As Long '2009.06.18
        Dim lngExit As Long                    '終了方法
        Dim lngExit_PGNo As Long        '次のPGNo
        Dim lngExit_PGStep As Long      '次のPGStep
        Dim lngExit_ConNo As Long        '次のステップ連結Index
        ''' <summary>
        ''' Holds g_StruCount entries.
        ''' </summary>
        Dim Count() As g_StruCount        'ステップカウント設定
        Dim lngUpdateTime As Long      '更新時間    2009.04.14
        Dim strPgmName As String 'プログラム名
        Dim lngStartInfTemp As Long 'プログラム起動温度方法
        Dim lngStartInfHumi As Long 'プログラム起動湿度方法
        Dim lngStartInfPress As Long 'プログラム起動圧力方法
        Dim lngStartInfWallTemp As Long 'プログラム起動  壁面温度方法
        Dim lngStart() As Long 'プログラム起動設定
        Dim strMemo As String 'プログラムメモ
        Dim strFileName As String 'ファイル名  2009.06.24
    End Structure

    ''' <summary>
    ''' Per-step record stored in DataStepInf(); lngStartInf, lngEndInf and lngRefMan are arrays
    ''' that need sizing before use.
    ''' </summary>
    Public Structure g_StruPgmDataStepInf
        Dim lngStepNo As Long
        Dim lngState As Long
        Dim lngStepInf As Long
        Dim lngTimeSec As Long
        Dim lngStartInf() As Long
        Dim lngEndInf() As Long
        Dim lngTS As Long
        Dim lngRef As Long
        Dim lngRefMan() As Long
        Dim lngTemp As Long
        Dim lngTempMax As Long
        Dim lngTempMin As Long
        Dim lngSoakTime As Long
        Dim lngDummy1 As Long
        Dim lngDummy2 As Long
        Dim lngDummy3 As Long
        Dim lngDummy4 As Long
        Dim lngDummy5 As Long
        Dim lngDummy6 As Long
        Dim lngDummy7 As Long
        Dim lngDummy8 As Long
        Dim lngDummy9 As Long
        Dim strDummy10_12 As String '2009.02.16 ファイル出力に合わせて構造遊覧を変更
        Dim lngDummy13 As Long
        Dim lngDummy14 As Long
        Dim lngDummy15 As Long
        Dim lngDummy16 As Long
    End Structure

    ''' <summary>
    ''' Limits and formats the InitResult routines read: sampleInitResult uses lngTempFormat and
    ''' strTempFormat, windInitResult uses lngWindMax.
    ''' </summary>
    Public Structure g_StruPgmHedDBInf
        Dim lngPtnMax As Long
        Dim lngStepMax As Long
        Dim lngIdxSize As Long
        Dim lngStepSize As Long
        Dim lngPrgDataType As Long
        Dim strDummy1 As String
        Dim lngTempMax As Long
        Dim lngTempMin As Long
        Dim lngHumiMax As Long
        Dim lngHumiMin As Long
        Dim lngWallTempMax As Long   'MTA対応 2009.11.17
        Dim lngWallTempMin As Long   'MTA対応 2009.11.17
        Dim lngData1() As Long  'MTA対応 2013.05.22
        Dim lngPressMax As Long
        Dim lngPressMin As Long
        Dim lngData2() As Long  'MTA対応 2013.05.22
        Dim lngWarnTempMax As Long
        Dim lngWarnTempMin As Long
        Dim lngWarnHumiMax As Long
        Dim lngWarnHumiMin As Long
        Dim lngWarnWallTempMax As Long   'MTA対応 2009.11.17
        Dim lngWarnWallTempMin As Long   'MTA対応 2009.11.17
        Dim lngWarn1() As Long  'MTA対応 2013.05.22
        Dim lngWarnPressMax As Long
        Dim lngWarnPressMin As Long
        Dim lngWarn2() As Long  'MTA対応 2013.05.22
        Dim lngTimeMax As Long
        Dim lngTimeMin As Long
        Dim lngTimeMax_Hour As Long
        Dim lngTimeMax_Min As Long
        Dim lngTimeMax_Sec As Long
        Dim strFormatMax As String
        Dim lngTimeMin_Hour As Long
        Dim lngTimeMin_Min As Long
        Dim lngTimeMin_Sec As Long
        Dim lngDefSet As Long
        Dim lngTS As Long
        Dim lngRefMin As Long
        Dim lngRefMax As Long
        Dim lngHeaterMin As Long
        Dim lngHeaterMax As Long
        Dim lngWindMin As Long '風量最低 2009.07.21
        ''' <summary>
        ''' windInitResult writes this value as text into column 21 of every step when the wind
        ''' feature is absent.
        ''' </summary>
        Dim lngWindMax As Long '風量最高 2009.07.21
        Dim lngDehuMin As Long
        Dim lngDehuMax As Long
        Dim lngSubHuMin As Long
        Dim lngSubHuMax As Long
        ''2016.02.20
        Dim lngRefCnt As Long
        Dim lngTimeFormat As Long
        Dim lngType As Long
        Dim lngTypeDet As Long  '2008.04.22
        Dim lngWarnMax As Long
        Dim lngWarnMin As Long
        Dim lngWarnDevMax As Long
        Dim lngWarnDevMin As Long
        Dim blnWarnMax() As Boolean
        Dim blnWarnMin() As Boolean
        Dim blnWarnDevMax() As Boolean
        Dim blnWarnDevMin() As Boolean
        Dim lngFuncCheck As Long
        Dim lngSetResolu As Long
        Dim lngTempFormat As Long
        ''' <summary>
        ''' Format pattern passed to Format when sampleInitResult fills the deviation columns 9 and
        ''' 10.
        ''' </summary>
        Dim strTempFormat As String
        Dim lngHumiFormat As Long
        Dim strHumiFormat As String
        Dim lngPressFormat As Long          'MTA対応 2009.11.17
        Dim strPressFormat As String        'MTA対応 2009.11.17
        Dim lngCngRateMin As Long    '2010.08.03
        Dim lngCngRateMax As Long    '2010.08.03

        Dim strDummy2 As String
    End Structure

    ''' <summary>
    ''' Every field here is a 64-bit Long except intFileVer, which is a 32-bit Int32.
    ''' </summary>
    Public Structure g_StruPgmHedFileInf
        Dim lngFileSize As Long
        Dim lngHeaderSize As Long
        Dim intFileVer As Int32     '2015.04.01
        Dim strFileVerDummy As String
        Dim lngFileKind As Long
        Dim strDummy As String
    End Structure
#End Region

    Public Structure g_StruPgmHedDevInf
        Dim lngType As Long
        Dim lngNo_1 As Long
        Dim lngNo_2 As Long
        Dim strDummy1 As String
        Dim strDisp_SW_DS As String
        Dim strTemp_SW As String
        Dim strLadder_SW As String
        Dim strDisp_SW_DD As String
        Dim strDummy2 As String
    End Structure

#Region "検索画面プログラム用"
#End Region

    ''' <summary>
    ''' Other matches neither branch in SetLanguage, so the language menu enable states are left as
    ''' they were.
    ''' </summary>
    Public Enum enmLANG As Long
        Japanese = 0
        English
        Other
    End Enum
#If Not BINJSON Then
    ''' <summary>
    ''' Compiled only when BINJSON is not defined. The new language is written and saved through
    ''' g_PrgInit before any form reloads; sender and e are only passed on to the form handlers.
    ''' frmNum 0 shows FrmEdit, 1 FrmEditCustom, 2 FrmEditTri; any other value leaves all three
    ''' hidden after the reload. An exception at any step is shown in a message box and the
    ''' remaining steps are skipped.
    ''' </summary>
    Public Sub SetLanguage(ByVal sender As Object, ByVal e As System.EventArgs, lngLang As enmLANG, frmNum As Integer)
        Try
            '書き込み
            g_PrgInit.PrgInit.lngLang = lngLang
            g_PrgInit.SaveInit_LanguageInf("")
            g_PrgInit.SetLanguage()

            '言語の状況に応じて画面上の変換メニューをEnableにする
            If lngLang = enmLANG.Japanese Then
                FrmEdit.TSM_Language_J.Enabled = False
                FrmEdit.TSM_Language_E.Enabled = True

                FrmEditCustom.TSM_Language_J.Enabled = False
                FrmEditCustom.TSM_Language_E.Enabled = True

                FrmEditTri.TSM_Language_J.Enabled = False
                FrmEditTri.TSM_Language_E.Enabled = True
            ElseIf lngLang = enmLANG.English Then
                FrmEdit.TSM_Language_J.Enabled = True
                FrmEdit.TSM_Language_E.Enabled = False

                FrmEditCustom.TSM_Language_J.Enabled = True
                FrmEditCustom.TSM_Language_E.Enabled = False

                FrmEditTri.TSM_Language_J.Enabled = True
                FrmEditTri.TSM_Language_E.Enabled = False
            End If

            '処理をロード
            FrmEdit.Visible = False
            FrmEdit.FrmEdit_Load(sender, e)
            FrmEditCustom.Visible = False
            FrmEditCustom.FrmEdit_Load(sender, e)
            FrmEditTri.Visible = False
            FrmEditTri.FrmEditTri_Load(sender, e)
            Select Case frmNum
                Case 0
                    FrmEdit.Visible = True
                    FrmEdit.Activate()
                    Dim NextMove As DialogResult
                    ' The open dialog repeats only when it returns OK but
                    ' g_PgmData1.strPgmNameFull is still empty; any other result runs the end
                    ' handler and leaves the loop.
                    Do
                        NextMove = FrmEdit.tsmFile_Open_Click(sender, e)

                        If NextMove <> DialogResult.OK Then
                            Call FrmEdit.tsmFile_End_Click(sender, e)
                            Exit Do
                        End If
                    Loop While (NextMove <> DialogResult.OK) OrElse (g_PgmData1.strPgmNameFull = "")
                Case 1
                    FrmEditCustom.Visible = True
                    FrmEditCustom.Activate()
                    Dim NextMove As DialogResult
                    ' Same loop for FrmEditCustom, checking g_PgmData2.
                    Do
                        NextMove = FrmEditCustom.tsmFile_Open_Click(sender, e)

                        If NextMove <> DialogResult.OK Then
                            Call FrmEditCustom.tsmFile_End_Click(sender, e)
                            Exit Do
                        End If
                    Loop While (NextMove <> DialogResult.OK) OrElse (g_PgmData2.strPgmNameFull = "")
                Case 2
                    FrmEditTri.Visible = True
                    FrmEditTri.Activate()
                    Dim NextMove As DialogResult
                    ' Same loop for FrmEditTri, checking g_PgmData3.
                    Do
                        NextMove = FrmEditTri.tsmFile_Open_Click(sender, e)

                        If NextMove <> DialogResult.OK Then
                            Call FrmEditTri.tsmFile_End_Click(sender, e)
                            Exit Do
                        End If
                    Loop While (NextMove <> DialogResult.OK) OrElse (g_PgmData3.strPgmNameFull = "")
            End Select


        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
#End If

#Region "各項目のリザルト処理"
    '加湿器
    Public Sub humiInitResult(ByRef PgmData As g_StruPgmData, ByVal lngMaxStep As Long)
        Try


            ' str_Data must already have rows 1 to lngMaxStep and the columns written here; an
            ' index out of range throws, is caught below and appears only as a message box. A
            ' lngMaxStep below 1 skips the loop.
            With PgmData
                ' Humidity counts as present only when lngHumi is exactly 1; any other value (0,
                ' 2, ...) puts the NAS text in column 2 and the OFF_F text in column 13 of each
                ' step, and resets the humidity start method to 0.
                If g_PrgInit.PrgInit.lngHumi <> 1 Then
                    For idx As Long = 1 To lngMaxStep
                        .str_Data(idx, 2) = rm.getString("NAS")
                        .str_Data(idx, 13) = rm.getString("OFF_F")
                    Next
                    .DataIdxInf.lngStartInfHumi = 0
                End If

            End With

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    '除湿器
    Public Sub dehuInitResult(ByRef PgmData As g_StruPgmData, ByVal lngMaxStep As Long)
        Try


            With PgmData
                ' With lngDehu not 1, each step's Dehu column 24 gets the AUTO_F text.
                If g_PrgInit.PrgInit.lngDehu <> 1 Then
                    For idx As Long = 1 To lngMaxStep
                        .str_Data(idx, 24) = rm.getString("AUTO_F")
                    Next
                End If

            End With

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    'サンプル
    Public Sub sampleInitResult(ByRef PgmData As g_StruPgmData, ByVal lngMaxStep As Long)
        Try


            With PgmData
                ' With lngSample not 1, column 8 becomes the OFF_F text and the deviation columns
                ' 9 and 10 get +10 and -10, each passed through GetRoundDownVal with lngTempFormat
                ' and formatted with strTempFormat, so the HedDBInf format fields must be filled
                ' first.
                If g_PrgInit.PrgInit.lngSample <> 1 Then
                    For idx As Long = 1 To lngMaxStep
                        .str_Data(idx, 8) = rm.getString("OFF_F")
                        .str_Data(idx, 9) = Format(GetRoundDownVal(10, .HedDBInf.lngTempFormat), .HedDBInf.strTempFormat)
                        .str_Data(idx, 10) = Format(GetRoundDownVal(-10, .HedDBInf.lngTempFormat), .HedDBInf.strTempFormat)
                    Next
                End If
            End With

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    '風量
    Public Sub windInitResult(ByRef PgmData As g_StruPgmData, ByVal lngMaxStep As Long)
        Try


            With PgmData
                ' With lngWind not 1, each step's column 21 gets lngWindMax as text, e.g.
                ' lngWindMax 10 writes "10".
                If g_PrgInit.PrgInit.lngWind <> 1 Then
                    For idx As Long = 1 To lngMaxStep
                        .str_Data(idx, 21) = .HedDBInf.lngWindMax.ToString
                    Next

                End If

            End With

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    '冷凍器
    Public Sub refInitResult(ByRef PgmData As g_StruPgmData, ByVal lngMaxStep As Long)
        Try
            With PgmData
                Dim idx As Long, idx2 As Long
                Dim strItems() As String
                ' With lngRef not 1 every step's column 22 becomes the AUTO_F text; with it equal
                ' to 1, existing values are trimmed to the configured unit count instead.
                If g_PrgInit.PrgInit.lngRef <> 1 Then
                    For idx = 1 To lngMaxStep
                        .str_Data(idx, 22) = rm.getString("AUTO_F")

                    Next
                Else
                    For idx = 1 To lngMaxStep
                        '2010.08.04
                        If .str_Data(idx, 22) <> rm.getString("AUTO_F") Then

                            ' Keeps item 0 and appends items 1 to 3 only while both the item
                            ' exists and lngRefCnt exceeds its index. Example: "A,B,C,D" with
                            ' lngRefCnt 2 keeps A, appends B (4 > 1 and 2 > 1), then stops at idx2
                            ' = 2 because 2 > 2 fails, giving "A,B". A lngRefCnt of 0 or 1 keeps
                            ' only A, and at most four items survive.
                            strItems = .str_Data(idx, 22).Split(",")
                            .str_Data(idx, 22) = strItems(0)
                            For idx2 = 1 To 3
                                If strItems.Length > idx2 AndAlso g_PrgInit.PrgInit.lngRefCnt > idx2 Then
                                    .str_Data(idx, 22) &= "," & strItems(idx2)
                                End If
                            Next
                        End If
                    Next
                End If
            End With

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    'ヒーター
    Public Sub heaterInitResult(ByRef PgmData As g_StruPgmData, ByVal lngMaxStep As Long)
        Try


            With PgmData
                ' With lngHeater not 1, each step's column 23 becomes "0".
                If g_PrgInit.PrgInit.lngHeater <> 1 Then
                    For idx As Long = 1 To lngMaxStep
                        .str_Data(idx, 23) = 0.ToString
                    Next
                End If
            End With

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    '副加湿器
    Public Sub subhuInitResult(ByRef PgmData As g_StruPgmData, ByVal lngMaxStep As Long)
        Try


            With PgmData
                ' With lngSubHu not 1, each step's column 25 gets the AUTO_F text.
                If g_PrgInit.PrgInit.lngSubHu <> 1 Then
                    For idx As Long = 1 To lngMaxStep
                        .str_Data(idx, 25) = rm.getString("AUTO_F")

                    Next
                End If

            End With

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    'オートドレン
    Public Sub autodrainInitResult(ByRef PgmData As g_StruPgmData, ByVal lngMaxStep As Long)
        Try


            With PgmData
                ' With lngAutoDrain not 1, each step's column 26 gets the OFF_F text.
                If g_PrgInit.PrgInit.lngAutoDrain <> 1 Then
                    For idx As Long = 1 To lngMaxStep
                        .str_Data(idx, 26) = rm.getString("OFF_F")

                    Next
                End If

            End With

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    '圧力制御'MTA対応 2009.11.17
    Public Sub pressInitResult(ByRef PgmData As g_StruPgmData, ByVal lngMaxStep As Long)
        Try


            With PgmData
                ' With lngPress not 1, column 3 gets the NAS text, column 14 the OFF_F text, and
                ' the pressure start method is reset to 0, mirroring humiInitResult.
                If g_PrgInit.PrgInit.lngPress <> 1 Then
                    For idx As Long = 1 To lngMaxStep
                        .str_Data(idx, 3) = rm.getString("NAS")                     'データ
                        .str_Data(idx, 14) = rm.getString("OFF_F")                   '表示ＳＷ
                    Next
                    .DataIdxInf.lngStartInfPress = 0                    '起動方法
                End If

            End With

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    '壁面温度 'MTA対応 2009.11.17
    Public Sub walltempInitResult(ByRef PgmData As g_StruPgmData, ByVal lngMaxStep As Long)
        Try


            With PgmData
                ' With lngWallTemp not 1, column 4 gets the NAS text, column 15 the OFF_F text,
                ' and the wall-temperature start method is reset to 0.
                If g_PrgInit.PrgInit.lngWallTemp <> 1 Then
                    For idx As Long = 1 To lngMaxStep
                        .str_Data(idx, 4) = rm.getString("NAS")
                        .str_Data(idx, 15) = rm.getString("OFF_F")

                    Next
                    .DataIdxInf.lngStartInfWallTemp = 0
                End If

            End With

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    'タイムシグナル
    Public Sub timesignalInitResult(ByRef PgmData As g_StruPgmData, ByVal lngMaxStep As Long)
        ' Unlike the other routines this one tests the strTS text rather than a numeric flag, and
        ' blanks its columns instead of writing a default.
        Try
            With PgmData
                ' Without time signals (strTS empty or the OFF_F text), each step's TS on list
                ' (column 27) and off list (column 28) are cleared.
                If g_PrgInit.PrgInit.strTS = "" OrElse g_PrgInit.PrgInit.strTS = rm.getString("OFF_F") Then
                    For idx As Long = 1 To lngMaxStep
                        .str_Data(idx, 27) = ""
                        .str_Data(idx, 28) = ""
                    Next
                End If
            End With

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
#End Region

#Region "getPressMax"
    '加湿量最大値を取得 2013.11.25
    Public Function GetPressMax() As Double
        Try
            ' With g_PrgInit Nothing, or if reading PrgInit throws, nothing is assigned and the
            ' Double default 0 is returned.
            If Not g_PrgInit Is Nothing Then
                ' Delegates to the Long overload with the configured chamber type.
                GetPressMax = GetPressMax(g_PrgInit.PrgInit.lngType)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Function

    '加湿量最大値を取得 2013.11.25
    Public Function GetPressMax(lngChamberType As Long) As Double
        Try
            ' Custom (3) gets gc_lngPressMax; every other value, including ones outside
            ' enmPGDATA_TYPE, gets 2026.
            If lngChamberType = enmPGDATA_TYPE.Custom Then
                GetPressMax = gc_lngPressMax
            Else
                GetPressMax = 2026
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Function

    '警告加湿量最大値を取得 2013.11.25
    Public Function GetWarnPressMax() As Double
        Try
            ' Same fallback as GetPressMax: 0 when g_PrgInit is Nothing.
            If Not g_PrgInit Is Nothing Then
                GetWarnPressMax = GetWarnPressMax(g_PrgInit.PrgInit.lngType)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Function

    '警告加湿量最大値を取得 2013.11.25
    Public Function GetWarnPressMax(lngChamberType As Long) As Double
        Try
            ' Custom (3) gets 110; every other chamber type value gets 2036.
            If lngChamberType = enmPGDATA_TYPE.Custom Then
                GetWarnPressMax = 110
            Else
                GetWarnPressMax = 2036
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Function
#End Region

End Module
