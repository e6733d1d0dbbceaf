' Reads one fixed-size binary program file into a g_StruPgmData structure, checks and corrects its
' values, and builds the editor's display strings and the shared g_PrgInit settings from it.
' Load_Binnay_PRG moves a single byte cursor through an in-memory copy of the file. It reads a
' header (file, device and database sections) in the machine's byte order with BitConverter, then
' an index block and fixed-length step records stored in network byte order and converted with
' IPAddress.NetworkToHostOrder. The header limits are corrected first because every later check on
' index, start and step values compares against those corrected limits. Bad values are replaced
' with defaults, in many cases after a warning dialog. The function returns an enmPGREAD code: a
' specific error for a bad size, version or kind, Success at the end, or Other when an exception
' is caught.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Net

Partial Public Module Module1

    ''' <summary>
    ''' プログラムファイル読込み.
    ''' </summary>
    ''' <param name="strFileName">読込み元ﾌｧｲﾙのﾌﾙﾊﾟｽ</param>
    Public Function Load_Binnay_PRG _
       (ByVal editFrm As Object, ByVal strFileName As String,
       ByRef PgmData As g_StruPgmData, Optional ByVal flgTmp As Boolean = False) As enmPGREAD

        'プログラムファイルオープン
        Dim fs As New FileStream(strFileName, FileMode.Open, FileAccess.Read, FileShare.Read)

        'プログラムファイル長さ獲得
        Dim ibytBufLen As Integer
        ' Fs.Length is a Long and is narrowed to Integer implicitly under Option Strict Off. The
        ' stream is opened before the Try block, so if the file cannot be opened the exception
        ' reaches the caller instead of the Catch at the end of this function.
        ibytBufLen = fs.Length

        ' The single read cursor for the whole buffer. Every read below advances it by exactly the
        ' width it consumes, so the reads must stay in file-layout order; adding, removing or
        ' resizing one read shifts every field after it.
        Dim lngBinaryPos As Long = 0

        ' Default result. The Catch block never assigns a result, so any exception thrown inside
        ' the Try leaves Other as the return value; each early exit sets its own error code first.
        Load_Binnay_PRG = enmPGREAD.Other

        ' Everything from the read onward runs inside this Try, so a parse error or an error
        ' raised by a late-bound call ends in the Catch with a message box instead of propagating.
        Try
            'プログラムファイル→配列変数格納
            Dim bytBuf(ibytBufLen) As Byte

            ' The whole file is read in one call and the stream is closed at once, so all later
            ' parsing works on the byte array. The array was declared with upper bound ibytBufLen,
            ' so it holds one byte more than the file length.
            fs.Read(bytBuf, 0, ibytBufLen)
            fs.Close()

            ' The real file length must equal gc_lngPGFileSize exactly; a longer or shorter file
            ' is rejected before PgmData or the editor is changed.
            If ibytBufLen <> gc_lngPGFileSize Then
                'ﾌｧｲﾙｻｲｽﾞ異常
                Load_Binnay_PRG = enmPGREAD.FileSizeErr
                ' Exit Function leaves through the Try, and the stream was already closed above,
                ' so nothing stays open on this path.
                Exit Function
            End If

            Dim lngFileSize As Long
            Dim lngHeaderSize As Long
            Dim intFileVer As Integer
            Dim strFileVerDummy As String
            Dim lngFileKind As Long

            ' The file-information fields are read into locals and copied into HedFileInf only
            ' after the size, version and kind checks all pass, so a rejected file leaves the
            ' header in PgmData as it was.
            With PgmData.HedFileInf
                ' The size stored inside the header must match the same constant as the real
                ' length checked above, so the file must pass both checks before it is parsed.
                lngFileSize = BitConverter.ToInt32(bytBuf, lngBinaryPos) : lngBinaryPos += 4
                If Not (lngFileSize = gc_lngPGFileSize) Then
                    'ﾌｧｲﾙｻｲｽﾞ異常
                    Load_Binnay_PRG = enmPGREAD.FileSizeErr
                    Exit Function
                End If
                ' The header size is stored as read and is not used to position the cursor; the
                ' layout below is fixed.
                lngHeaderSize = BitConverter.ToInt32(bytBuf, lngBinaryPos) : lngBinaryPos += 4              'ﾍｯﾀﾞｰｻｲｽﾞ

                ' A 2-byte version number; only version 1 is accepted, and every other value
                ' returns FileVerErr.
                intFileVer = BitConverter.ToInt16(bytBuf, lngBinaryPos) : lngBinaryPos += 2                 'ﾌｧｲﾙﾊﾞｰｼﾞｮﾝ
                If Not (intFileVer = 1) Then
                    'ﾌｧｲﾙﾊﾞｰｼﾞｮﾝが１ではない
                    Load_Binnay_PRG = enmPGREAD.FileVerErr
                    Exit Function
                End If

                ' Two bytes decoded as code page 932 (Shift_JIS) text and kept only as a string;
                ' they take no part in validation.
                strFileVerDummy = _
                    System.Text.Encoding.GetEncoding(932).GetString(bytBuf, lngBinaryPos, 2) : lngBinaryPos += 2    'ﾌｧｲﾙﾊﾞｰｼﾞｮﾝ(ﾀﾞﾐｰ)

                ' File-system kind; only 16 is accepted, and every other value returns
                ' FileKindErr.
                lngFileKind = BitConverter.ToInt32(bytBuf, lngBinaryPos) : lngBinaryPos += 4                 'ﾌｧｲﾙｼｽﾃﾑ種別
                If Not (lngFileKind = 16) Then
                    'ﾌｧｲﾙｼｽﾃﾑ種別が１６ではない
                    Load_Binnay_PRG = enmPGREAD.FileKindErr
                    Exit Function
                End If

                ' The editor form is an Object, so NewPrg is bound late at run time. Because this
                ' call comes after the three header checks, a rejected file never clears the
                ' program that is already open. With flgTmp True nothing is cleared and
                ' strPgmNameFull keeps its previous value, which is the name the extension check
                ' near the end then tests.
                If flgTmp = False Then
                    '通常ファイルはプログラムをクリアする
                    editFrm.NewPrg()
                    PgmData.strPgmNameFull = strFileName
                End If
                ' Set True for every accepted load; the extension check near the end can set it
                ' back to False for a non-temporary load.
                PgmData.blnPgmSave = True

                .lngFileSize = lngFileSize
                .lngHeaderSize = lngHeaderSize
                .intFileVer = intFileVer
                .strFileVerDummy = strFileVerDummy
                .lngFileKind = lngFileKind

                ' Reads g_intMaxTS bytes of text, but the cursor always advances a fixed 16 bytes,
                ' so the offset of the next section does not depend on g_intMaxTS.
                .strDummy = _
                    System.Text.Encoding.GetEncoding(932).GetString(bytBuf, lngBinaryPos, g_intMaxTS)
                lngBinaryPos += 16   'ダミー

            End With

            ' Device section: three Int32 values, a 4-byte text block, then five text blocks. Each
            ' text block is decoded with code page 932 and moves the cursor a fixed 16 bytes.
            With PgmData.HedDevInf
                .lngType = BitConverter.ToInt32(bytBuf, lngBinaryPos) : lngBinaryPos += 4                    '機種種別(恒湿器･恒温槽)
                .lngNo_1 = BitConverter.ToInt32(bytBuf, lngBinaryPos) : lngBinaryPos += 4                  '号機(上)
                .lngNo_2 = BitConverter.ToInt32(bytBuf, lngBinaryPos) : lngBinaryPos += 4                  '号機(下)
                .strDummy1 = _
                    System.Text.Encoding.GetEncoding(932).GetString(bytBuf, lngBinaryPos, 4) : lngBinaryPos += 4        'ダミー
                .strDisp_SW_DS = _
                    System.Text.Encoding.GetEncoding(932).GetString(bytBuf, lngBinaryPos, g_intMaxTS) : lngBinaryPos += 16   '表示切替SW(恒温槽)
                .strTemp_SW = _
                    System.Text.Encoding.GetEncoding(932).GetString(bytBuf, lngBinaryPos, g_intMaxTS) : lngBinaryPos += 16   '表示恒温槽ﾃﾝﾌﾟSW/棚温度:PV温度SW⇒WALL TEMP SW
                .strLadder_SW = _
                    System.Text.Encoding.GetEncoding(932).GetString(bytBuf, lngBinaryPos, g_intMaxTS) : lngBinaryPos += 16   '格子SW
                .strDisp_SW_DD = _
                    System.Text.Encoding.GetEncoding(932).GetString(bytBuf, lngBinaryPos, g_intMaxTS) : lngBinaryPos += 16   '表示切替SW(制御装置)
                .strDummy2 = _
                    System.Text.Encoding.GetEncoding(932).GetString(bytBuf, lngBinaryPos, g_intMaxTS) : lngBinaryPos += 16   'ダミー
            End With

            ' Database section holding the operating, warning and equipment limits. Temperature,
            ' humidity and pressure limits are stored as integers in thousandths (800000 stands
            ' for 800 ℃ in the comments below), and they are divided by 1000 when copied into
            ' g_PrgInit at the end. The raw values read here are corrected further down.
            With PgmData.HedDBInf
                .lngPtnMax = BitConverter.ToInt32(bytBuf, lngBinaryPos) : lngBinaryPos += 4                  'パターン数(最大)
                .lngStepMax = BitConverter.ToInt32(bytBuf, lngBinaryPos) : lngBinaryPos += 4                  'ステップ数(最大)
                .lngIdxSize = BitConverter.ToInt32(bytBuf, lngBinaryPos) : lngBinaryPos += 4                  'インデックスサイズ
                .lngStepSize = BitConverter.ToInt32(bytBuf, lngBinaryPos) : lngBinaryPos += 4                  'ステップデータサイズ
                ' Read here and checked right after this section: the value 1 overwrites many of
                ' the limits read below with fixed values, and it changes how g_PrgInit is filled
                ' at the end.
                .lngPrgDataType = BitConverter.ToInt32(bytBuf, lngBinaryPos) : lngBinaryPos += 4                 'PRG種別(高品質PRG判断用)
                .strDummy1 = _
                    System.Text.Encoding.GetEncoding(932).GetString(bytBuf, lngBinaryPos, 12) : lngBinaryPos += 12      'ダミー
                .lngTempMin = BitConverter.ToInt32(bytBuf, lngBinaryPos) : lngBinaryPos += 4               'PV温度範囲-下限値
                .lngTempMax = BitConverter.ToInt32(bytBuf, lngBinaryPos) : lngBinaryPos += 4               'PV温度範囲-上限値
                .lngHumiMin = BitConverter.ToInt32(bytBuf, lngBinaryPos) : lngBinaryPos += 4               '湿度範囲-下限値
                .lngHumiMax = BitConverter.ToInt32(bytBuf, lngBinaryPos) : lngBinaryPos += 4               '湿度範囲-上限値
                'WALL TEMP範囲-下限値
                .lngWallTempMin = BitConverter.ToInt32(bytBuf, lngBinaryPos) : lngBinaryPos += 4
                'WALL TEMP範囲-上限値
                .lngWallTempMax = BitConverter.ToInt32(bytBuf, lngBinaryPos) : lngBinaryPos += 4
                ' Six Int32 values stored in lngData1(0 to 5). They are kept in the structure and
                ' not checked; lngData2, lngWarn1 and lngWarn2 below follow the same pattern.
                For k As Long = 0 To 5
                    'ダミー
                    .lngData1(k) = BitConverter.ToInt32(bytBuf, lngBinaryPos) : lngBinaryPos += 4
                Next
                .lngPressMin = BitConverter.ToInt32(bytBuf, lngBinaryPos) : lngBinaryPos += 4               '圧力範囲-下限値
                .lngPressMax = BitConverter.ToInt32(bytBuf, lngBinaryPos) : lngBinaryPos += 4               '圧力範囲-上限値
                For k As Long = 0 To 1
                    'ダミー(上・下)
                    .lngData2(k) = BitConverter.ToInt32(bytBuf, lngBinaryPos) : lngBinaryPos += 4
                Next
                .lngWarnTempMin = BitConverter.ToInt32(bytBuf, lngBinaryPos) : lngBinaryPos += 4           'PV温度ワーニング範囲-下限値
                .lngWarnTempMax = BitConverter.ToInt32(bytBuf, lngBinaryPos) : lngBinaryPos += 4           'PV温度ワーニング範囲-上限値
                .lngWarnHumiMin = BitConverter.ToInt32(bytBuf, lngBinaryPos) : lngBinaryPos += 4           '湿度ワーニング範囲-下限値
                .lngWarnHumiMax = BitConverter.ToInt32(bytBuf, lngBinaryPos) : lngBinaryPos += 4           '湿度ワーニング範囲-上限値
                'WALL TEMPワーニング範囲-下限値
                .lngWarnWallTempMin = BitConverter.ToInt32(bytBuf, lngBinaryPos) : lngBinaryPos += 4
                'WALL TEMPワーニング範囲-上限値
                .lngWarnWallTempMax = BitConverter.ToInt32(bytBuf, lngBinaryPos) : lngBinaryPos += 4
                For k As Long = 0 To 5
                    'ダミー
                    .lngWarn1(k) = BitConverter.ToInt32(bytBuf, lngBinaryPos) : lngBinaryPos += 4
                Next
                .lngWarnPressMin = BitConverter.ToInt32(bytBuf, lngBinaryPos) : lngBinaryPos += 4         '圧力ワーニング範囲-下限値
                .lngWarnPressMax = BitConverter.ToInt32(bytBuf, lngBinaryPos) : lngBinaryPos += 4         '圧力ワーニング範囲-上限値
                For k As Long = 0 To 1
                    'ダミー(上・下)
                    .lngWarn2(k) = BitConverter.ToInt32(bytBuf, lngBinaryPos) : lngBinaryPos += 4
                Next
                .lngTimeMin = BitConverter.ToInt32(bytBuf, lngBinaryPos) : lngBinaryPos += 4             'TIMER範囲(累積値)-下限値
                .lngTimeMax = BitConverter.ToInt32(bytBuf, lngBinaryPos) : lngBinaryPos += 4             'TIMER範囲(累積値)-上限値
                ' lngDefSet is a bit field consulted throughout the function: &H1 gates the
                ' humidity messages and start check, &H2 affects the REF count, &H100 pressure,
                ' &H200 wall temperature, &H400 the soak display, and the other bits become the
                ' flags copied into g_PrgInit.
                .lngDefSet = BitConverter.ToInt32(bytBuf, lngBinaryPos) : lngBinaryPos += 4              'デフォルトSET
                .lngTS = BitConverter.ToInt32(bytBuf, lngBinaryPos) : lngBinaryPos += 4                     'CON.NO(タイムシェアリングSW設定)
                .lngRefMin = BitConverter.ToInt32(bytBuf, lngBinaryPos) : lngBinaryPos += 4               '冷凍機範囲-下限値
                .lngRefMax = BitConverter.ToInt32(bytBuf, lngBinaryPos) : lngBinaryPos += 4               '冷凍機範囲-上限値
                .lngHeaterMin = BitConverter.ToInt32(bytBuf, lngBinaryPos) : lngBinaryPos += 4            'ヒーター範囲-下限値
                .lngHeaterMax = BitConverter.ToInt32(bytBuf, lngBinaryPos) : lngBinaryPos += 4            'ヒーター範囲-上限値
                .lngWindMin = BitConverter.ToInt32(bytBuf, lngBinaryPos) : lngBinaryPos += 4             '送風機範囲-下限値
                .lngWindMax = BitConverter.ToInt32(bytBuf, lngBinaryPos) : lngBinaryPos += 4             '送風機範囲-上限値
                .lngDehuMin = BitConverter.ToInt32(bytBuf, lngBinaryPos) : lngBinaryPos += 4             '除湿範囲-下限値
                .lngDehuMax = BitConverter.ToInt32(bytBuf, lngBinaryPos) : lngBinaryPos += 4             '除湿範囲-上限値
                .lngSubHuMin = BitConverter.ToInt32(bytBuf, lngBinaryPos) : lngBinaryPos += 4              '加湿範囲-下限値
                .lngSubHuMax = BitConverter.ToInt32(bytBuf, lngBinaryPos) : lngBinaryPos += 4              '加湿範囲-上限値
                .lngRefCnt = BitConverter.ToInt32(bytBuf, lngBinaryPos) : lngBinaryPos += 4                'REF台数
                .lngTimeFormat = BitConverter.ToInt32(bytBuf, lngBinaryPos) : lngBinaryPos += 4            'TIMER定値設定
                ' lngType chooses many later branches: 1 and 4 use a different time limit, 3
                ' enables the wall-temperature checks and its own pressure defaults, and several
                ' checks skip types 0 and 5.
                .lngType = BitConverter.ToInt32(bytBuf, lngBinaryPos) : lngBinaryPos += 4                   '機種
                .lngTypeDet = BitConverter.ToInt32(bytBuf, lngBinaryPos) : lngBinaryPos += 4                   '機種詳細
                .lngWarnMax = BitConverter.ToInt32(bytBuf, lngBinaryPos) : lngBinaryPos += 4               '上限ワーニング設定
                .lngWarnMin = BitConverter.ToInt32(bytBuf, lngBinaryPos) : lngBinaryPos += 4               '下限ワーニング設定
                .lngWarnDevMax = BitConverter.ToInt32(bytBuf, lngBinaryPos) : lngBinaryPos += 4               '上限偏差ワーニング設定
                .lngWarnDevMin = BitConverter.ToInt32(bytBuf, lngBinaryPos) : lngBinaryPos += 4               '下限偏差ワーニング設定
                ' Bit &H1 of lngFuncCheck decides whether the warning masks and resolution below
                ' are taken from this file or replaced with per-type defaults.
                .lngFuncCheck = BitConverter.ToInt32(bytBuf, lngBinaryPos) : lngBinaryPos += 4                        '動作選択有効無効指定
                .lngSetResolu = BitConverter.ToInt32(bytBuf, lngBinaryPos) : lngBinaryPos += 4          '設定分解能
                .lngCngRateMin = BitConverter.ToInt32(bytBuf, lngBinaryPos) : lngBinaryPos += 4             '変化率範囲（下限）
                .lngCngRateMax = BitConverter.ToInt32(bytBuf, lngBinaryPos) : lngBinaryPos += 4             '変化率範囲（上限）
                ' 120 bytes are decoded as text, but the cursor moves by gc_lngHeadDBDumSize2, and
                ' the index block is read from that position.
                .strDummy2 = _
                    System.Text.Encoding.GetEncoding(932).GetString(bytBuf, lngBinaryPos, 120)        'ダミー

                lngBinaryPos += gc_lngHeadDBDumSize2
            End With

            ' High-quality programs (type value 1) get fixed wide limits before the correction
            ' pass. The temperature and humidity values sit exactly on the correction limits
            ' (-100000/800000, -110000/810000, 0/100000), so those checks leave them unchanged.
            ' The REF count is forced to 0.
            If (PgmData.HedDBInf.lngPrgDataType = 1) Then
                '高品質プログラムの場合
                With PgmData.HedDBInf
                    .lngTempMax = 800000 '800℃
                    .lngTempMin = -100000 '-100℃
                    .lngHumiMax = 100000
                    .lngHumiMin = 0
                    .lngWarnTempMax = 810000 '810℃
                    .lngWarnTempMin = -110000 '-110℃
                    .lngWarnHumiMax = 100000
                    .lngWarnHumiMin = 0
                    .lngRefCnt = 0
                    ' Resets the TS string of the shared settings; the high-quality branch near
                    ' the end sets the same field again in the same way.
                    g_PrgInit.PrgInit.strTS = TSIntToStr(0, True, 0)
                    .lngPressMax = (GetPressMax(.lngType)) * 1000
                    .lngPressMin = 0
                    ' The warning upper limit is the pressure maximum plus a margin:
                    ' gc_lngPressMaxMinDiffLimitCustom for type 3 and 10 for every other type,
                    ' both scaled by 1000. For example, if GetPressMax returned 110 for type 1,
                    ' the operating maximum would be 110000 and the warning maximum 120000.
                    .lngWarnPressMax = (GetPressMax(.lngType) + If(.lngType = 3, _
                                                                   gc_lngPressMaxMinDiffLimitCustom, 10)) * 1000
                    .lngWarnPressMin = 0
                    .lngWallTempMax = 800000 '800℃
                    .lngWallTempMin = -100000 '-100℃
                    .lngWarnWallTempMax = 810000 '810℃
                    .lngWarnWallTempMin = -110000 '-110℃
                End With
            End If

            ' Each quantity is corrected in the same order. First each bound is clamped, then both
            ' bounds are reset to the defaults if they are inverted, then they are reset if the
            ' range is too narrow. The warning range is corrected the same way and is then widened
            ' to contain the operating range. This order matters: the containment step needs
            ' ranges that have already been corrected.
            With PgmData.HedDBInf
                '読み込み時補正（運転範囲）
                '(旧仕様データを読み込んだ時値が異なっていた場合の補正)

                If .lngTempMin < -100000 Then
                    MessageBox.Show(MsgStrAdjustment(rm.getString("READ_TEMP") & " " & rm.getString("LOWER") & " " & _
                                    rm.getString("T_READ_ERR3")), rm.getString("TAITL"), _
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    .lngTempMin = -100000
                End If
                If .lngTempMax > 800000 Then
                    MessageBox.Show(MsgStrAdjustment(rm.getString("READ_TEMP") & " " & rm.getString("UPPER") & " " & _
                                    rm.getString("T_READ_ERR3")), rm.getString("TAITL"), _
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    .lngTempMax = 800000
                End If
                ' Inverted bounds are not swapped but replaced. For example, TempMin 50000 with
                ' TempMax 30000 becomes -100000 to 800000.
                If .lngTempMax < .lngTempMin Then
                    MessageBox.Show(MsgStrAdjustment(rm.getString("READ_TEMP") & " " & _
                                    rm.getString("T_READ_ERR3")), rm.getString("TAITL"), _
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    .lngTempMin = -100000
                    .lngTempMax = 800000
                End If
                '機能不全を防ぐため幅を10[℃]以上にする
                If .lngTempMax - .lngTempMin < 10000 Then
                    MessageBox.Show(MsgStrAdjustment(rm.getString("READ_TEMP") & " " & _
                                    rm.getString("T_READ_ERR3")), rm.getString("TAITL"), _
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    ' The minimum width is 10000 thousandths (10 ℃). A range such as 20000 to
                    ' 25000 (width 5000) is reset to the full default range and is not widened
                    ' around its centre.
                    .lngTempMin = -100000
                    .lngTempMax = 800000
                End If

                ' The warning temperature limits are 10000 wider on each side (-110000 to 810000)
                ' than the operating limits, which leaves room for the 5000 margin added below.
                If .lngWarnTempMin < -110000 Then
                    MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WARNTEMP") & " " & rm.getString("LOWER") & " " & _
                                    rm.getString("T_READ_ERR3")), rm.getString("TAITL"), _
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    .lngWarnTempMin = -110000
                End If

                If .lngWarnTempMax > 810000 Then
                    MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WARNTEMP") & " " & rm.getString("UPPER") & " " & _
                                    rm.getString("T_READ_ERR3")), rm.getString("TAITL"), _
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    .lngWarnTempMax = 810000
                End If
                If .lngWarnTempMax < .lngWarnTempMin Then
                    MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WARNTEMP") & " " & _
                                    rm.getString("T_READ_ERR3")), rm.getString("TAITL"), _
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    .lngWarnTempMin = -110000
                    .lngWarnTempMax = 810000
                End If

                '機能不全を防ぐため幅を10[℃]以上にする
                If .lngWarnTempMax - .lngWarnTempMin < 10000 Then
                    MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WARNTEMP") & " " & _
                                    rm.getString("T_READ_ERR3")), rm.getString("TAITL"), _
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    .lngWarnTempMin = -110000
                    .lngWarnTempMax = 810000
                End If

                If .lngTempMin < .lngWarnTempMin Then
                    MessageBox.Show(rm.getString("READ_WARNTEMP_LOWER"), rm.getString("TAITL"), _
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    ' The warning lower bound is moved 5000 below the operating lower bound. For
                    ' example, TempMin -100000 with WarnTempMin -90000 gives -105000. Because
                    ' TempMin is already at least -100000, the result stays within the -110000
                    ' limit.
                    .lngWarnTempMin = .lngTempMin - 5000
                End If

                If .lngTempMax > .lngWarnTempMax Then
                    MessageBox.Show(rm.getString("READ_WARNTEMP_UPPER"), rm.getString("TAITL"), _
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    ' The same rule on the upper side. TempMax is at most 800000, so the new
                    ' warning maximum is at most 805000 and stays inside the 810000 limit.
                    .lngWarnTempMax = .lngTempMax + 5000
                End If

                ' Time limits are whole seconds, as the hour split by 3600 below shows. A negative
                ' minimum becomes 0.
                If .lngTimeMin < 0 Then
                    MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_TIME_ERR2") & " " & rm.getString("LOWER") & " " & _
                                    rm.getString("T_READ_ERR3")), rm.getString("TAITL"), _
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    .lngTimeMin = 0
                End If
                Dim lngDefTimeMax As Long
                ' Types 1 and 4 use gc_lngTimeMax_VAC as the time ceiling, and every other type
                ' uses gc_lngTimeMax. The same ceiling is also used when an inverted range is
                ' reset.
                If .lngType = 1 Or .lngType = 4 Then
                    lngDefTimeMax = gc_lngTimeMax_VAC
                Else
                    lngDefTimeMax = gc_lngTimeMax
                End If

                If .lngTimeMax > lngDefTimeMax Then
                    MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_TIME_ERR2") & " " & rm.getString("UPPER") & " " & _
                                    rm.getString("T_READ_ERR3")), rm.getString("TAITL"), _
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    .lngTimeMax = lngDefTimeMax
                End If
                If .lngTimeMax < .lngTimeMin Then
                    MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_TIME_ERR2") & " " & _
                                    rm.getString("T_READ_ERR3")), rm.getString("TAITL"), _
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    .lngTimeMin = 0
                    .lngTimeMax = lngDefTimeMax
                End If

                ' The time limits are split for display: whole hours by 3600, then the remainder
                ' under one hour is divided by gc_lngStartHumiDef, and what is left of that
                ' division becomes the last part. The same split is used for each step's time
                ' further down.
                .lngTimeMax_Hour = .lngTimeMax \ 3600
                .lngTimeMax_Min = (.lngTimeMax Mod 3600) \ gc_lngStartHumiDef
                .lngTimeMax_Sec = (.lngTimeMax Mod 3600) Mod gc_lngStartHumiDef
                .lngTimeMin_Hour = .lngTimeMin \ 3600
                .lngTimeMin_Min = (.lngTimeMin Mod 3600) \ gc_lngStartHumiDef
                .lngTimeMin_Sec = (.lngTimeMin Mod 3600) Mod gc_lngStartHumiDef
                .strFormatMax = ""
                ' Builds a format string of zeros as long as the digit count of the maximum hour.
                ' A maximum of 123 hours gives "000", so every step's hour is later zero-padded to
                ' three digits, for example 5 becomes "005".
                For k As Long = 0 To PgmData.HedDBInf.lngTimeMax_Hour.ToString.Length - 1
                    .strFormatMax += "0"
                Next

                ' The REF range is clamped to 0 to 3. Each step's REF settings are later checked
                ' against this corrected range.
                If .lngRefMin < 0 Then
                    MessageBox.Show(MsgStrAdjustment(rm.getString("READ_REF") & " " & rm.getString("LOWER") & " " & _
                            rm.getString("T_READ_ERR3")), rm.getString("TAITL"), _
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    .lngRefMin = 0
                End If
                If .lngRefMax > 3 Then
                    MessageBox.Show(MsgStrAdjustment(rm.getString("READ_REF") & " " & rm.getString("UPPER") & " " & _
                            rm.getString("T_READ_ERR3")), rm.getString("TAITL"), _
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    .lngRefMax = 3
                End If
                If .lngRefMax < .lngRefMin Then
                    MessageBox.Show(MsgStrAdjustment(rm.getString("READ_REF") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), _
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    .lngRefMin = 0
                    .lngRefMax = 3
                End If

                ' The wind range is clamped to 1 to 4; an out-of-range step wind value is later
                ' replaced with lngWindMax.
                If .lngWindMin < 1 Then
                    MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WIND") & " " & rm.getString("LOWER") & " " & _
                            rm.getString("T_READ_ERR3")), rm.getString("TAITL"), _
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    .lngWindMin = 1
                End If
                If .lngWindMax > 4 Then
                    MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WIND") & " " & rm.getString("UPPER") & " " & _
                            rm.getString("T_READ_ERR3")), rm.getString("TAITL"), _
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    .lngWindMax = 4
                End If
                If .lngWindMax < .lngWindMin Then
                    MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WIND") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), _
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    .lngWindMin = 1
                    .lngWindMax = 4
                End If

                ' The REF count is clamped to 0 to 4; it also sets how many per-step REF values
                ' the display loop joins.
                If .lngRefCnt < 0 Then
                    MessageBox.Show(MsgStrAdjustment(rm.getString("READ_REFCNT") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), _
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    .lngRefCnt = 0
                End If
                If .lngRefCnt > 4 Then
                    MessageBox.Show(MsgStrAdjustment(rm.getString("READ_REFCNT") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), _
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    .lngRefCnt = 4
                End If
                ' If the REF bit &H2 is set in lngDefSet with a count of 0, the count becomes 1,
                ' so an enabled refrigerator control always shows at least one entry.
                If PgmData.HedDBInf.lngRefCnt = 0 AndAlso (PgmData.HedDBInf.lngDefSet And &H2) = &H2 Then
                    '台数0で制御ON時は1台とする
                    PgmData.HedDBInf.lngRefCnt = 1
                End If

                ' For type 3, a detail value of 1 becomes 0 before any detail-dependent check
                ' runs.
                If .lngType = 3 AndAlso .lngTypeDet = 1 Then .lngTypeDet = 0

                ' Pressure limits are corrected only for type 3 with the pressure bit &H100 set,
                ' or for type 1 with detail 0. For other types the pressure values read from the
                ' file stay as they are, but they still drive the step and start pressure checks.
                If (.lngType = 3 AndAlso (PgmData.HedDBInf.lngDefSet And &H100) = &H100) OrElse _
                    (.lngType = 1 AndAlso .lngTypeDet = 0) Then
                    '高低気圧試験機
                    If .lngPressMin < 0 Then
                        MessageBox.Show(MsgStrAdjustment(rm.getString("READ_PRESS") & " " & rm.getString("LOWER") & " " & _
                                rm.getString("T_READ_ERR3")), rm.getString("TAITL"), _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        .lngPressMin = 0
                    End If
                    ' The upper pressure limit comes from GetPressMax for the current type, scaled
                    ' by 1000, so the ceiling changes with lngType.
                    If .lngPressMax > GetPressMax(.lngType) * 1000 Then
                        MessageBox.Show(MsgStrAdjustment(rm.getString("READ_PRESS") & " " & rm.getString("UPPER") & " " & _
                                rm.getString("T_READ_ERR3")), rm.getString("TAITL"), _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        .lngPressMax = GetPressMax(.lngType) * 1000
                    End If
                    If .lngPressMax < .lngPressMin Then
                        MessageBox.Show(MsgStrAdjustment(rm.getString("READ_PRESS") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        .lngPressMin = 0
                        .lngPressMax = GetPressMax(.lngType) * 1000
                    End If
                    '機能不全を防ぐため幅を0.01[kPa]以上にする(一桁下まで入力可のため)
                    If .lngPressMax - .lngPressMin < 10000 Then
                        ' The minimum pressure width is 10000 thousandths; a narrower range is
                        ' reset to 0 up to the GetPressMax ceiling.
                        MessageBox.Show(MsgStrAdjustment(rm.getString("READ_PRESS") & " " & _
                                        rm.getString("T_READ_ERR3")), rm.getString("TAITL"), _
                                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        .lngPressMin = 0
                        .lngPressMax = GetPressMax(.lngType) * 1000
                    End If
                    If .lngWarnPressMin < 0 Then
                        MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WARNPRESS") & " " & rm.getString("LOWER") & " " & _
                                rm.getString("T_READ_ERR3")), rm.getString("TAITL"), _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        .lngWarnPressMin = 0
                    End If
                    ' The warning ceiling comes from GetWarnPressMax rather than GetPressMax; the
                    ' inverted-range reset below, however, uses GetPressMax.
                    If .lngWarnPressMax > GetWarnPressMax(.lngType) * 1000 Then
                        MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WARNPRESS") & " " & rm.getString("UPPER") & " " & _
                                rm.getString("T_READ_ERR3")), rm.getString("TAITL"), _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        .lngWarnPressMax = GetWarnPressMax(.lngType) * 1000
                    End If
                    If .lngWarnPressMax < .lngWarnPressMin Then
                        MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WARNPRESS") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        .lngWarnPressMin = 0
                        .lngWarnPressMax = GetPressMax(.lngType) * 1000
                    End If
                    '機能不全を防ぐため幅を0.01[kPa]以上にする(一桁下まで入力可のため)
                    If .lngWarnPressMax - .lngWarnPressMin < 10000 Then
                        MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WARNPRESS") & " " & _
                                        rm.getString("T_READ_ERR3")), rm.getString("TAITL"), _
                                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                        .lngWarnPressMin = 0
                        ' A too-narrow warning range is rebuilt with the same margin rule used in
                        ' the high-quality branch: the pressure maximum plus the custom limit for
                        ' type 3, or plus 10 otherwise, times 1000.
                        .lngWarnPressMax = (GetPressMax(.lngType) + If(.lngType = 3, _
                                                                        gc_lngPressMaxMinDiffLimitCustom, 10)) * 1000
                    End If
                    '運転範囲をワーニングに含める
                    '(旧仕様データを読み込んだ時値が異なっていた場合の補正)
                    If .lngPressMin < .lngWarnPressMin Then
                        ' Unlike temperature, pressure containment adds no margin: the warning
                        ' bound is set equal to the operating bound.
                        MessageBox.Show(rm.getString("READ_WARNPRESS_LOWER"), rm.getString("TAITL"), _
                                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        .lngWarnPressMin = .lngPressMin
                    End If
                    If .lngPressMax > .lngWarnPressMax Then
                        MessageBox.Show(rm.getString("READ_WARNPRESS_UPPER"), rm.getString("TAITL"), _
                                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        ' After this step the warning pressure range contains the operating
                        ' pressure range for the types handled in this block.
                        .lngWarnPressMax = .lngPressMax
                    End If
                End If

                ' Type 3 checks wall temperature (only when bit &H200 is set) and skips the
                ' heater, dehumidify and humidify limits. Every other type checks those three
                ' limits instead.
                If .lngType = 3 Then
                    '壁面温度
                    If (PgmData.HedDBInf.lngDefSet And &H200) = &H200 Then
                        ' The wall-temperature checks repeat the PV temperature rules with the
                        ' same numbers: -100000 to 800000 operating, -110000 to 810000 warning, a
                        ' minimum width of 10000 and a containment margin of 5000.
                        If .lngWallTempMin < -100000 Then
                            MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WALLTEMP") & " " & rm.getString("LOWER") & " " & _
                                            rm.getString("T_READ_ERR3")), rm.getString("TAITL"), _
                                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            .lngWallTempMin = -100000
                        End If
                        If .lngWallTempMax > 800000 Then
                            MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WALLTEMP") & " " & rm.getString("UPPER") & " " & _
                                            rm.getString("T_READ_ERR3")), rm.getString("TAITL"), _
                                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            .lngWallTempMax = 800000
                        End If
                        If .lngWallTempMax < .lngWallTempMin Then
                            MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WALLTEMP") & " " & _
                                            rm.getString("T_READ_ERR3")), rm.getString("TAITL"), _
                                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            .lngWallTempMin = -100000
                            .lngWallTempMax = 800000
                        End If
                        '機能不全を防ぐため幅を10[℃]以上にする
                        If .lngWallTempMax - .lngWallTempMin < 10000 Then
                            MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WALLTEMP") & " " & _
                                            rm.getString("T_READ_ERR3")), rm.getString("TAITL"), _
                                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            .lngWallTempMin = -100000
                            .lngWallTempMax = 800000
                        End If
                        If .lngWarnWallTempMin < -110000 Then
                            MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WARNWALLTEMP") & " " & rm.getString("LOWER") & " " & _
                                            rm.getString("T_READ_ERR3")), rm.getString("TAITL"), _
                                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            .lngWarnWallTempMin = -110000
                        End If
                        If .lngWarnWallTempMax > 810000 Then
                            MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WARNWALLTEMP") & " " & rm.getString("UPPER") & " " & _
                                            rm.getString("T_READ_ERR3")), rm.getString("TAITL"), _
                                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            .lngWarnWallTempMax = 810000
                        End If
                        If .lngWarnWallTempMax < .lngWarnWallTempMin Then
                            MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WARNWALLTEMP") & " " & _
                                            rm.getString("T_READ_ERR3")), rm.getString("TAITL"), _
                                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            .lngWarnWallTempMin = -110000
                            .lngWarnWallTempMax = 810000
                        End If
                        '機能不全を防ぐため幅を10[℃]以上にする
                        If .lngWarnWallTempMax - .lngWarnWallTempMin < 10000 Then
                            MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WARNWALLTEMP") & " " & _
                                            rm.getString("T_READ_ERR3")), rm.getString("TAITL"), _
                                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            .lngWarnWallTempMin = -110000
                            .lngWarnWallTempMax = 810000
                        End If
                        If .lngWallTempMin < .lngWarnWallTempMin Then
                            MessageBox.Show(rm.getString("READ_WARNWALLTEMP_LOWER"), rm.getString("TAITL"), _
                                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            ' Example: WallTempMin -50000 with WarnWallTempMin -40000 gives a
                            ' warning lower bound of -55000.
                            .lngWarnWallTempMin = .lngWallTempMin - 5000
                        End If
                        If .lngWallTempMax > .lngWarnWallTempMax Then
                            MessageBox.Show(rm.getString("READ_WARNWALLTEMP_UPPER"), rm.getString("TAITL"), _
                                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            .lngWarnWallTempMax = .lngWallTempMax + 5000
                        End If
                    End If
                Else
                    '恒温槽
                    If .lngHeaterMin < 0 Then
                        MessageBox.Show(MsgStrAdjustment(rm.getString("READ_HEATER") & " " & rm.getString("LOWER") & " " & _
                                rm.getString("T_READ_ERR3")), rm.getString("TAITL"), _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        .lngHeaterMin = 0
                    End If
                    ' An upper limit above 10 is replaced with 2, not with 10. An inverted range
                    ' also resets to 0 to 2, so both errors give the same result.
                    If .lngHeaterMax > 10 Then
                        MessageBox.Show(MsgStrAdjustment(rm.getString("READ_HEATER") & " " & rm.getString("UPPER") & " " & _
                                rm.getString("T_READ_ERR3")), rm.getString("TAITL"), _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        .lngHeaterMax = 2
                    End If
                    If .lngHeaterMax < .lngHeaterMin Then
                        MessageBox.Show(MsgStrAdjustment(rm.getString("READ_HEATER") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        .lngHeaterMin = 0
                        .lngHeaterMax = 2
                    End If

                    If .lngDehuMin < 0 Then
                        MessageBox.Show(MsgStrAdjustment(rm.getString("READ_DEHU") & " " & rm.getString("LOWER") & " " & _
                                rm.getString("T_READ_ERR3")), rm.getString("TAITL"), _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        .lngDehuMin = 0
                    End If
                    If .lngDehuMax > 10 Then
                        MessageBox.Show(MsgStrAdjustment(rm.getString("READ_DEHU") & " " & rm.getString("UPPER") & " " & _
                                rm.getString("T_READ_ERR3")), rm.getString("TAITL"), _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        ' Dehumidify uses the same scheme with a replacement ceiling of 3 instead
                        ' of the clamp value of 10.
                        .lngDehuMax = 3
                    End If
                    If .lngDehuMax < .lngDehuMin Then
                        MessageBox.Show(MsgStrAdjustment(rm.getString("READ_DEHU") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        .lngDehuMin = 0
                        .lngDehuMax = 3
                    End If

                    If .lngSubHuMin < 0 Then
                        MessageBox.Show(MsgStrAdjustment(rm.getString("READ_SUBHU") & " " & rm.getString("LOWER") & " " & _
                                rm.getString("T_READ_ERR3")), rm.getString("TAITL"), _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        .lngSubHuMin = 0
                    End If
                    If .lngSubHuMax > 10 Then
                        MessageBox.Show(MsgStrAdjustment(rm.getString("READ_SUBHU") & " " & rm.getString("UPPER") & " " & _
                                rm.getString("T_READ_ERR3")), rm.getString("TAITL"), _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        ' Humidify uses the same scheme with a replacement ceiling of 8.
                        .lngSubHuMax = 8
                    End If
                    If .lngSubHuMax < .lngSubHuMin Then
                        MessageBox.Show(MsgStrAdjustment(rm.getString("READ_SUBHU") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        .lngSubHuMin = 0
                        .lngSubHuMax = 8
                    End If
                End If
                ' Humidity limits are corrected for every type, including types where humidity
                ' appears only as NAS in the step display.
                If .lngHumiMin < 0 Then
                    MessageBox.Show(MsgStrAdjustment(rm.getString("READ_HUMI") & " " & rm.getString("LOWER") & " " & _
                                    rm.getString("T_READ_ERR3")), rm.getString("TAITL"), _
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    .lngHumiMin = 0
                End If
                If .lngHumiMax > 100000 Then
                    MessageBox.Show(MsgStrAdjustment(rm.getString("READ_HUMI") & " " & rm.getString("UPPER") & " " & _
                                    rm.getString("T_READ_ERR3")), rm.getString("TAITL"), _
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    .lngHumiMax = 100000
                End If
                If .lngHumiMax < .lngHumiMin Then
                    MessageBox.Show(MsgStrAdjustment(rm.getString("READ_HUMI") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), _
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    .lngHumiMin = 0
                    .lngHumiMax = 100000
                End If
                '機能不全を防ぐため幅を10%以上にする
                If .lngHumiMax - .lngHumiMin < 10000 Then
                    ' A humidity range narrower than 10000 is always reset to 0 to 100000, but the
                    ' warning is shown only when humidity bit &H1 is set, so programs without
                    ' humidity are corrected without a message.
                    If (.lngDefSet And &H1) = &H1 Then
                        MessageBox.Show(MsgStrAdjustment(rm.getString("READ_HUMI") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), _
                                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                    .lngHumiMin = 0
                    .lngHumiMax = 100000
                End If
                If .lngWarnHumiMin < 0 Then
                    MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WARNHUMI") & " " & rm.getString("LOWER") & " " & _
                            rm.getString("T_READ_ERR3")), rm.getString("TAITL"), _
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    .lngWarnHumiMin = 0
                End If
                If .lngWarnHumiMax > 100000 Then
                    MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WARNHUMI") & " " & rm.getString("UPPER") & " " & _
                            rm.getString("T_READ_ERR3")), rm.getString("TAITL"), _
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    .lngWarnHumiMax = 100000
                End If
                If .lngWarnHumiMax < .lngWarnHumiMin _
                    Then
                    MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WARNHUMI") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), _
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    .lngWarnHumiMin = 0
                    .lngWarnHumiMax = 100000
                End If
                '機能不全を防ぐため幅を10%以上にする
                If .lngWarnHumiMax - .lngWarnHumiMin < 10000 Then
                    If (.lngDefSet And &H1) = &H1 Then
                        MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WARNHUMI") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), _
                                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                    .lngWarnHumiMin = 0
                    .lngWarnHumiMax = 100000
                End If

                '運転範囲をワーニングに含める
                '(旧仕様データを読み込んだ時値が異なっていた場合の補正)
                If .lngHumiMin < .lngWarnHumiMin Then
                    MessageBox.Show(rm.getString("READ_WARNHUMI_LOWER"), rm.getString("TAITL"), _
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    ' Humidity containment, like pressure, sets the warning bound equal to the
                    ' operating bound with no margin.
                    .lngWarnHumiMin = .lngHumiMin
                End If
                If .lngHumiMax > .lngWarnHumiMax Then
                    MessageBox.Show(rm.getString("READ_WARNHUMI_UPPER"), rm.getString("TAITL"), _
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    .lngWarnHumiMax = .lngHumiMax
                End If

                'ｽﾃｯﾌﾟ時間と開始時間の上限値を分秒表示の場合に上位と下位の組み合わせが異なる場合は上位＋１に丸める
                If Not .lngType = 4 AndAlso .lngTimeMin - .lngTimeMin_Hour * 3600 - _
                    .lngTimeMin_Min * gc_lngStartHumiDef > 0 Then '00秒ならそのままにする
                    ' For every type except 4, if TimeMin has leftover seconds beyond its hour and
                    ' minute parts, the minute part is raised by one. The seconds of both the
                    ' minimum and the maximum are then cleared. lngTimeMin itself is not changed,
                    ' only its split parts.
                    .lngTimeMin_Min += 1
                    .lngTimeMin_Sec = 0
                    .lngTimeMax_Sec = 0
                End If

                'ワーニング設定とデフォルトセットの取得では対応が異なる
                'デフォルトセットの場合は機種により設定されていない場合が多かったため。
                Dim WarnMax As Long
                Dim WarnMin As Long
                Dim WarnDevMax As Long
                Dim WarnDevMin As Long
                Dim SetResolu As Long

                ' With lngFuncCheck bit &H1 set, the five masks and the resolution come straight
                ' from the file. Otherwise per-type defaults are chosen and written back into the
                ' header, so later reads of those fields see the defaults.
                If (.lngFuncCheck And &H1) = &H1 Then
                    WarnMax = .lngWarnMax
                    WarnMin = .lngWarnMin
                    WarnDevMax = .lngWarnDevMax
                    WarnDevMin = .lngWarnDevMin
                    SetResolu = .lngSetResolu
                Else
                    'ﾜｰﾆﾝｸﾞ範囲設定
                    If PgmData.HedDBInf.lngType = 1 AndAlso PgmData.HedDBInf.lngTypeDet = 0 Then
                        'PV温度のみ有効
                        WarnMax = 1
                        WarnMin = 0
                        WarnDevMax = 65
                        WarnDevMin = 65
                        SetResolu = 1
                    ElseIf PgmData.HedDBInf.lngType = 3 Then
                        'PV温度・湿度・壁面温度有効(全有効)
                        WarnMax = 71          '全有効
                        WarnMin = 71
                        WarnDevMax = gc_lngWarnDevMaxDef_Custom
                        WarnDevMin = 64
                        SetResolu = .lngSetResolu
                    Else
                        'PV温度・湿度有効
                        WarnMax = 3           '温度・湿度有効
                        WarnMin = 3
                        WarnDevMax = 1           '温度のみ有効
                        WarnDevMin = 0
                        SetResolu = 1
                    End If
                    ' The defaults by type: type 1 with detail 0 uses masks 1/0/65/65 and
                    ' resolution 1; type 3 uses 71/71/gc_lngWarnDevMaxDef_Custom/64 and keeps its
                    ' file resolution; every other type uses 3/3/1/0 with resolution 1.
                    .lngWarnMax = WarnMax
                    .lngWarnMin = WarnMin
                    .lngWarnDevMax = WarnDevMax
                    .lngWarnDevMin = WarnDevMin
                    .lngSetResolu = SetResolu

                End If

                ' Each mask bit turns on one warning channel: &H1 index 0 (PV temperature), &H2
                ' index 1 (humidity), &H4 index 2 (wall temperature) and &H40 index 6 (pressure).
                ' For example, 71 = &H47 turns on all four channels, and 65 = &H41 turns on
                ' indexes 0 and 6. Only indexes 0, 1, 2 and 6 are set here.
                .blnWarnMax(0) = (WarnMax And &H1) <> 0
                .blnWarnMin(0) = (WarnMin And &H1) <> 0
                .blnWarnDevMax(0) = (WarnDevMax And &H1) <> 0
                .blnWarnDevMin(0) = (WarnDevMin And &H1) <> 0

                .blnWarnMax(1) = (WarnMax And &H2) <> 0
                .blnWarnMin(1) = (WarnMin And &H2) <> 0
                .blnWarnDevMax(1) = (WarnDevMax And &H2) <> 0
                .blnWarnDevMin(1) = (WarnDevMin And &H2) <> 0

                .blnWarnMax(2) = (WarnMax And &H4) <> 0
                .blnWarnMin(2) = (WarnMin And &H4) <> 0
                .blnWarnDevMax(2) = (WarnDevMax And &H4) <> 0
                .blnWarnDevMin(2) = (WarnDevMin And &H4) <> 0
                .blnWarnMax(6) = (WarnMax And &H40) <> 0
                .blnWarnMin(6) = (WarnMin And &H40) <> 0
                .blnWarnDevMax(6) = (WarnDevMax And &H40) <> 0
                .blnWarnDevMin(6) = (WarnDevMin And &H40) <> 0

                ' Bit &H1 is tested before &H2, so if both are set the format has one decimal
                ' place. lngTempFormat (0, 1 or 2) always matches the number of decimals in
                ' strTempFormat.
                If (SetResolu And &H1) = 1 Then             '温度0.1
                    .lngTempFormat = 1
                    .strTempFormat = "#0.0"
                ElseIf (SetResolu And &H2) = 2 Then           '温度0.01
                    .lngTempFormat = 2
                    .strTempFormat = "#0.00"
                Else
                    .lngTempFormat = 0
                    .strTempFormat = "#0"
                End If

                ' Humidity resolution uses bits &H10 and &H20 with the same priority: the bit for
                ' one decimal place wins.
                If (SetResolu And &H10) = &H10 Then             '湿度0.1
                    .lngHumiFormat = 1
                    .strHumiFormat = "#0.0"
                ElseIf (SetResolu And &H20) = &H20 Then          '湿度0.01
                    .lngHumiFormat = 2
                    .strHumiFormat = "#0.00"
                Else
                    .lngHumiFormat = 0
                    .strHumiFormat = "#0"
                End If

                ' Pressure resolution follows the same pattern with the masks
                ' gc_lngSetResolu_PressOne and gc_lngSetResolu_PressTwo.
                If (SetResolu And gc_lngSetResolu_PressOne) = gc_lngSetResolu_PressOne Then             '圧力0.1
                    .lngPressFormat = 1
                    .strPressFormat = "#0.0"
                ElseIf (SetResolu And gc_lngSetResolu_PressTwo) = gc_lngSetResolu_PressTwo Then          '圧力0.01
                    .lngPressFormat = 2
                    .strPressFormat = "#0.00"
                Else
                    .lngPressFormat = 0
                    .strPressFormat = "#0"
                End If
            End With

            'プログラムデータエリア_インデックス情報:セル縦方向
            Dim d_LogicPVTMax As Double
            Dim d_LogicPVTMin As Double
            Dim d_LogicPressMax As Double
            Dim d_LogicPressMin As Double
            Dim d_LogicWallTempMax As Double
            Dim d_LogicWallTempMin As Double

            ' The extent trackers start inverted: the maximum takes the lower limit and the
            ' minimum takes the upper limit, in degrees or kPa. Any value seen later pulls both
            ' toward it, and if nothing is seen the maximum stays below the minimum. The
            ' display-range code at the end treats that case as no data.
            d_LogicPVTMax = PgmData.HedDBInf.lngTempMin / 1000
            d_LogicPVTMin = PgmData.HedDBInf.lngTempMax / 1000
            d_LogicPressMax = PgmData.HedDBInf.lngPressMin / 1000
            d_LogicPressMin = PgmData.HedDBInf.lngPressMax / 1000
            d_LogicWallTempMax = PgmData.HedDBInf.lngWallTempMin / 1000
            d_LogicWallTempMin = PgmData.HedDBInf.lngWallTempMax / 1000

            With PgmData.DataIdxInf

                ' From here the data area stores each Int32 in network (big-endian) byte order.
                ' Each value goes through NetworkToHostOrder, unlike the header fields above.
                .lngPgmNo = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bytBuf, lngBinaryPos)) : lngBinaryPos += 4        'ﾊﾟﾀｰﾝNO.
                .lngStepNum = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bytBuf, lngBinaryPos)) : lngBinaryPos += 4      'ｽﾃｯﾌﾟ数(有効)
                .lngState = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bytBuf, lngBinaryPos)) : lngBinaryPos += 4        'ﾊﾟﾀｰﾝ状態

                ' A set bit means off: pattern-state bit &H4 gives lngCountSet 0 for the first
                ' counter, and bit &H8 does the same for the second. A clear bit gives 1.
                If CBool(.lngState And &H4) = True Then                                       '繰り返し有無
                    .Count(0).lngCountSet = 0                                                 '無
                Else
                    .Count(0).lngCountSet = 1                                                 '有
                End If

                If CBool(.lngState And &H8) = True Then                                      'ＲＥＦ回数
                    .Count(1).lngCountSet = 0                                                  'ＯＦＦ
                Else
                    .Count(1).lngCountSet = 1                                                  '有効
                End If

                ' Eight absolute lower warning values are read. Only indexes 0, 1, 2 and 6 are
                ' checked; the values at 3, 4, 5 and 7 are kept as read. A value outside its
                ' warning range becomes that range's lower bound.
                For i As Long = 0 To 7
                    .lngWarnMin(i) = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bytBuf, lngBinaryPos)) : lngBinaryPos += 4      '下限ワーニング値
                    If i = 0 Then
                        ' The value is replaced even when the channel is disabled, but the dialog
                        ' appears only if the matching blnWarnMin flag is set, so disabled
                        ' channels are corrected without a message.
                        If .lngWarnMin(i) < PgmData.HedDBInf.lngWarnTempMin OrElse .lngWarnMin(i) > PgmData.HedDBInf.lngWarnTempMax Then
                            .lngWarnMin(i) = PgmData.HedDBInf.lngWarnTempMin
                            If PgmData.HedDBInf.blnWarnMin(0) = True Then
                                MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WARNTEMPABS") & " " &
                                    rm.getString("LOWER") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"),
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            End If
                        End If
                    ElseIf i = 1 Then
                        If PgmData.HedDBInf.lngType <> 1 Then
                            If (.lngWarnMin(i) < PgmData.HedDBInf.lngWarnHumiMin OrElse .lngWarnMin(i) > PgmData.HedDBInf.lngWarnHumiMax) Then
                                .lngWarnMin(i) = PgmData.HedDBInf.lngWarnHumiMin
                                If (PgmData.HedDBInf.blnWarnMin(1) = True) Then
                                    MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WARNHUMIABS") & " " &
                                        rm.getString("LOWER") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"),
                                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                End If
                            End If
                        End If
                    ElseIf i = 2 Then
                        If PgmData.HedDBInf.lngType = 3 Then
                            If (.lngWarnMin(i) < PgmData.HedDBInf.lngWarnWallTempMin OrElse .lngWarnMin(i) > PgmData.HedDBInf.lngWarnWallTempMax) Then
                                .lngWarnMin(i) = PgmData.HedDBInf.lngWarnWallTempMin
                                If (PgmData.HedDBInf.blnWarnMin(2) = True) Then
                                    MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WARNWALLTEMPABS") & " " &
                                        rm.getString("LOWER") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"),
                                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                End If
                            End If
                        End If
                    ElseIf i = 6 _
                        AndAlso PgmData.HedDBInf.lngType <> 0 And Not PgmData.HedDBInf.lngType = 5 _
                        Then
                        ' The pressure index is checked only for types other than 0 and 5. The
                        ' condition mixes AndAlso with And, which evaluates both sides, but the
                        ' result is the same.
                        If (.lngWarnMin(i) < PgmData.HedDBInf.lngWarnPressMin OrElse .lngWarnMin(i) > PgmData.HedDBInf.lngWarnPressMax) Then
                            .lngWarnMin(i) = PgmData.HedDBInf.lngWarnPressMin
                            If (PgmData.HedDBInf.blnWarnMin(6) = True) Then
                                MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WARNPRESSABS") & " " &
                                    rm.getString("LOWER") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"),
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            End If
                        End If
                    End If
                Next
                ' Upper absolute warnings use the same index and type rules as the lower ones, but
                ' an out-of-range value becomes the upper bound of the warning range.
                For i As Long = 0 To 7
                    .lngWarnMax(i) = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bytBuf, lngBinaryPos)) : lngBinaryPos += 4      '上限ワーニング値
                    If i = 0 Then
                        If .lngWarnMax(i) < PgmData.HedDBInf.lngWarnTempMin OrElse .lngWarnMax(i) > PgmData.HedDBInf.lngWarnTempMax Then
                            .lngWarnMax(i) = PgmData.HedDBInf.lngWarnTempMax
                            If PgmData.HedDBInf.blnWarnMax(0) = True Then
                                MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WARNTEMPABS") & " " &
                                    rm.getString("UPPER") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"),
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            End If
                        End If
                    ElseIf i = 1 Then
                        If PgmData.HedDBInf.lngType <> 1 Then
                            If (.lngWarnMax(i) < PgmData.HedDBInf.lngWarnHumiMin OrElse .lngWarnMax(i) > PgmData.HedDBInf.lngWarnHumiMax) Then
                                .lngWarnMax(i) = PgmData.HedDBInf.lngWarnHumiMax
                                If (PgmData.HedDBInf.blnWarnMax(1) = True) Then
                                    MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WARNHUMIABS") & " " &
                                        rm.getString("UPPER") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"),
                                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                End If
                            End If
                        End If
                    ElseIf i = 2 Then
                        If PgmData.HedDBInf.lngType = 3 Then
                            If (.lngWarnMax(i) < PgmData.HedDBInf.lngWarnWallTempMin OrElse .lngWarnMax(i) > PgmData.HedDBInf.lngWarnWallTempMax) Then
                                .lngWarnMax(i) = PgmData.HedDBInf.lngWarnWallTempMax
                                If (PgmData.HedDBInf.blnWarnMax(2) = True) Then
                                    MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WARNWALLTEMPABS") & " " &
                                        rm.getString("UPPER") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"),
                                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                End If
                            End If
                        End If
                    ElseIf i = 6 _
                        AndAlso PgmData.HedDBInf.lngType <> 0 And Not PgmData.HedDBInf.lngType = 5 _
                        Then
                        If (.lngWarnMax(i) < PgmData.HedDBInf.lngWarnPressMin OrElse .lngWarnMax(i) > PgmData.HedDBInf.lngWarnPressMax) Then
                            .lngWarnMax(i) = PgmData.HedDBInf.lngWarnPressMax
                            If (PgmData.HedDBInf.blnWarnMax(6) = True) Then
                                MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WARNPRESSABS") & " " &
                                    rm.getString("UPPER") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"),
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            End If
                        End If
                    End If
                Next
                For i As Long = 0 To 7
                    ' Deviation warnings must lie between 0 and 100000 for every checked channel;
                    ' a bad lower deviation becomes 0.
                    .lngWarnDevMin(i) = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bytBuf, lngBinaryPos)) : lngBinaryPos += 4      '下限偏差ワーニング値
                    If i = 0 Then
                        If .lngWarnDevMin(i) > 100000 OrElse .lngWarnDevMin(i) < 0 Then
                            .lngWarnDevMin(i) = 0
                            If PgmData.HedDBInf.blnWarnDevMin(0) = True Then
                                MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WARNTEMPDEV") & " " _
                                    & rm.getString("LOWER") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"),
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            End If
                        End If
                    ElseIf i = 1 Then
                        If PgmData.HedDBInf.lngType <> 1 Then
                            If (.lngWarnDevMin(i) > 100000 OrElse .lngWarnDevMin(i) < 0) Then
                                .lngWarnDevMin(i) = 0
                                If (PgmData.HedDBInf.blnWarnDevMin(1) = True) Then
                                    MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WARNHUMIDEV") & " " _
                                        & rm.getString("LOWER") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"),
                                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                End If
                            End If
                        End If
                    ElseIf i = 2 Then
                        If PgmData.HedDBInf.lngType = 3 Then
                            If (.lngWarnDevMin(i) > 100000 OrElse .lngWarnDevMin(i) < 0) Then
                                .lngWarnDevMin(i) = 0
                                If (PgmData.HedDBInf.blnWarnDevMin(2) = True) Then
                                    MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WARNWALLTEMPDEV") & " " _
                                        & rm.getString("LOWER") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"),
                                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                End If
                            End If
                        End If
                    ElseIf i = 6 _
                        AndAlso PgmData.HedDBInf.lngType <> 0 And Not PgmData.HedDBInf.lngType = 5 _
                        Then
                        If (.lngWarnDevMin(i) > 100000 OrElse .lngWarnDevMin(i) < 0) Then
                            .lngWarnDevMin(i) = 0
                            If (PgmData.HedDBInf.blnWarnDevMin(6) = True) Then
                                MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WARNPRESSDEV") & " " _
                                    & rm.getString("LOWER") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"),
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            End If
                        End If
                    End If
                Next
                For i As Long = 0 To 7
                    ' A bad upper deviation becomes 100000, the top of the allowed range, so the
                    ' correction always relaxes the warning.
                    .lngWarnDevMax(i) = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bytBuf, lngBinaryPos)) : lngBinaryPos += 4      '上限偏差ワーニング値
                    If i = 0 Then
                        If .lngWarnDevMax(i) > 100000 OrElse .lngWarnDevMax(i) < 0 Then
                            .lngWarnDevMax(i) = 100000
                            If PgmData.HedDBInf.blnWarnDevMax(0) = True Then
                                MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WARNTEMPDEV") _
                                       & " " & rm.getString("UPPER") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"),
                                       MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            End If
                        End If
                    ElseIf i = 1 Then
                        If PgmData.HedDBInf.lngType <> 1 Then
                            If (.lngWarnDevMax(i) > 100000 OrElse .lngWarnDevMax(i) < 0) Then
                                .lngWarnDevMax(i) = 100000
                                If (PgmData.HedDBInf.blnWarnDevMax(1) = True) Then
                                    MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WARNHUMIDEV") _
                                           & " " & rm.getString("UPPER") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"),
                                           MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                End If
                            End If
                        End If
                    ElseIf i = 2 Then
                        If PgmData.HedDBInf.lngType = 3 Then
                            If (.lngWarnDevMax(i) > 100000 OrElse .lngWarnDevMax(i) < 0) Then
                                .lngWarnDevMax(i) = 100000
                                If (PgmData.HedDBInf.blnWarnDevMax(2) = True) Then
                                    MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WARNWALLTEMPDEV") _
                                           & " " & rm.getString("UPPER") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"),
                                           MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                End If
                            End If
                        End If
                    ElseIf i = 6 _
                        AndAlso PgmData.HedDBInf.lngType <> 0 And Not PgmData.HedDBInf.lngType = 5 _
                        Then
                        If (.lngWarnDevMax(i) > 100000 OrElse .lngWarnDevMax(i) < 0) Then
                            .lngWarnDevMax(i) = 100000
                            If (PgmData.HedDBInf.blnWarnDevMax(6) = True) Then
                                MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WARNPRESSDEV") _
                                       & " " & rm.getString("UPPER") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"),
                                       MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            End If
                        End If
                    End If
                Next
                ' The pattern-end values are read in this order: end state, pattern number, step
                ' number and CON number. Only the pattern number and the CON number are checked
                ' below.
                .lngExit = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bytBuf, lngBinaryPos)) : lngBinaryPos += 4               'ﾊﾟﾀｰﾝ終了状態
                .lngExit_PGNo = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bytBuf, lngBinaryPos)) : lngBinaryPos += 4         'ﾊﾟﾀｰﾝ終了ﾊﾟﾀｰﾝNO.
                .lngExit_PGStep = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bytBuf, lngBinaryPos)) : lngBinaryPos += 4       'ﾊﾟﾀｰﾝ終了ｽﾃｯﾌﾟ№
                .lngExit_ConNo = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bytBuf, lngBinaryPos)) : lngBinaryPos += 4        'ﾊﾟﾀｰﾝ終了CONNo.
                ' The end pattern number must lie between 1 and lngPtnMax from the header; outside
                ' that, including 0, it becomes 1.
                If (.lngExit_PGNo > PgmData.HedDBInf.lngPtnMax Or .lngExit_PGNo < 1) Then
                    MessageBox.Show(MsgStrAdjustment(rm.getString("READ_EXITPGNo") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"),
                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    .lngExit_PGNo = 1
                End If

                ' The end CON number must be 1, 2 or 3; any other value becomes 1.
                If (.lngExit_ConNo > 3 Or .lngExit_ConNo < 1) Then
                    MessageBox.Show(MsgStrAdjustment(rm.getString("READ_EXITConNo") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"),
                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    .lngExit_ConNo = 1
                End If

                ' Message prefixes for the two repeat counters; index i in the loop below picks
                ' the matching label.
                Dim CountMsgEnum As String() =
                    {
                        rm.GetString("READ_CNT") & " " & rm.GetString("PG_CNT1"),
                        rm.GetString("READ_CNT") & " " & rm.GetString("PG_CNT2")
                    }
                For i As Long = 0 To 1
                    ' Each counter has a start step, an end step and a count. The start and end
                    ' must lie between 0 and gc_lngInertCntMax, and the count between 0 and 999. A
                    ' value outside its range is replaced with 1 after a warning.
                    .Count(i).lngFrom = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bytBuf, lngBinaryPos)) : lngBinaryPos += 4 '繰り返し範囲(開始STEP) / 空=999
                    .Count(i).lngTo = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bytBuf, lngBinaryPos)) : lngBinaryPos += 4 '繰り返し範囲(終了STEP) / 空=999
                    .Count(i).lngCount = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bytBuf, lngBinaryPos)) : lngBinaryPos += 4 '繰り返し回数 / 空=1000
                    If (.Count(i).lngFrom > gc_lngInertCntMax Or .Count(i).lngFrom < 0) Then
                        MessageBox.Show(MsgStrAdjustment(CountMsgEnum(i) & " " & rm.getString("READ_CNT_FROM") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"),
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        .Count(i).lngFrom = 1
                    End If

                    If (.Count(i).lngTo > gc_lngInertCntMax Or .Count(i).lngTo < 0) Then
                        MessageBox.Show(MsgStrAdjustment(CountMsgEnum(i) & " " & rm.getString("READ_CNT_TO") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"),
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        .Count(i).lngTo = 1
                    End If
                    If (.Count(i).lngCount > 999 Or .Count(i).lngCount < 0) Then
                        MessageBox.Show(MsgStrAdjustment(CountMsgEnum(i) & " " & rm.getString("READ_CNT_NUM") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"),
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        .Count(i).lngCount = 1
                    End If
                Next
                ' The update time is stored as read and is not checked.
                .lngUpdateTime = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bytBuf, lngBinaryPos)) : lngBinaryPos += 4           '更新時刻
                .strPgmName = _
                    System.Text.Encoding.GetEncoding(932).GetString(bytBuf, lngBinaryPos, g_intMaxTS) : lngBinaryPos += 16 'ﾊﾟﾀｰﾝ名称
                ' Each start-information mode is built from two bits of lngState: both bits give
                ' 2, only the low bit gives 1, and neither gives 0. Humidity uses &H200/&H20000,
                ' pressure &H4000/&H400000 and wall temperature &H400/&H40000. Mode 2 also feeds
                ' the display extents below.
                If (.lngState And &H100) = &H100 AndAlso (.lngState And &H10000) = &H10000 Then
                    .lngStartInfTemp = 2
                ElseIf (.lngState And &H100) = &H100 Then
                    .lngStartInfTemp = 1
                Else
                    .lngStartInfTemp = 0
                End If
                If (.lngState And &H200) = &H200 AndAlso (.lngState And &H20000) = &H20000 Then
                    .lngStartInfHumi = 2
                ElseIf (.lngState And &H200) = &H200 Then
                    .lngStartInfHumi = 1
                Else
                    .lngStartInfHumi = 0
                End If
                If (.lngState And &H4000) = &H4000 AndAlso (.lngState And &H400000) = &H400000 Then
                    .lngStartInfPress = 2
                ElseIf (.lngState And &H4000) = &H4000 Then
                    .lngStartInfPress = 1
                Else
                    .lngStartInfPress = 0
                End If

                If (.lngState And &H400) = &H400 AndAlso (.lngState And &H40000) = &H40000 Then
                    .lngStartInfWallTemp = 2
                ElseIf (.lngState And &H400) = &H400 Then
                    .lngStartInfWallTemp = 1
                Else
                    .lngStartInfWallTemp = 0
                End If
                For i As Long = 0 To 7
                    ' Eight start values are read. Indexes 0, 1, 2 and 6 are checked against the
                    ' corrected header ranges, and the rest are kept as read.
                    .lngStart(i) = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bytBuf, lngBinaryPos)) : lngBinaryPos += 4  '開始情報
                    If i = 0 Then
                        If .lngStart(i) > PgmData.HedDBInf.lngTempMax Or .lngStart(i) < PgmData.HedDBInf.lngTempMin Then '最大最小範囲外
                            MessageBox.Show(MsgStrAdjustment(rm.getString("READ_StartTemp") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"),
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                            ' An out-of-range start temperature becomes 23000 (23 ℃) if that lies
                            ' inside the operating range; otherwise it becomes TempMin.
                            If 23000 > PgmData.HedDBInf.lngTempMax OrElse 23000 < PgmData.HedDBInf.lngTempMin Then
                                .lngStart(i) = PgmData.HedDBInf.lngTempMin
                            Else
                                .lngStart(i) = 23000
                            End If
                        End If
                        ' With start mode 2 the corrected start temperature widens the PV
                        ' temperature extents, so the graph range covers the start point as well
                        ' as the step end points.
                        If .lngStartInfTemp = 2 Then  '最大最小値
                            If .lngStart(i) / 1000 > d_LogicPVTMax Then
                                d_LogicPVTMax = .lngStart(i) / 1000
                            End If
                            If .lngStart(i) / 1000 < d_LogicPVTMin Then
                                d_LogicPVTMin = .lngStart(i) / 1000
                            End If
                        End If
                    ElseIf i = 1 Then
                        ' The humidity start is skipped for type 1 with detail 0. For other types
                        ' it is checked only when humidity bit &H1 is set.
                        If PgmData.HedDBInf.lngType <> 1 OrElse PgmData.HedDBInf.lngTypeDet <> 0 Then '高低気圧以外
                            If (PgmData.HedDBInf.lngDefSet And &H1) = &H1 Then
                                If .lngStart(i) > PgmData.HedDBInf.lngHumiMax Or .lngStart(i) < PgmData.HedDBInf.lngHumiMin Then '最大最小範囲外
                                    MessageBox.Show(MsgStrAdjustment(rm.getString("READ_StartHumi") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"),
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                                    ' The fallback start humidity is 60000 if the humidity range
                                    ' contains it; otherwise it is HumiMin.
                                    If 60000 > PgmData.HedDBInf.lngHumiMax OrElse 60000 < PgmData.HedDBInf.lngHumiMin Then
                                        .lngStart(i) = PgmData.HedDBInf.lngHumiMin
                                    Else
                                        .lngStart(i) = 60000
                                    End If
                                End If
                            End If
                        End If
                    ElseIf i = 2 Then
                        ' The wall start value is checked only for type 3 with bit &H200 set. Its
                        ' fallback is 23000, like PV temperature, but it is not added to the wall
                        ' extents.
                        If PgmData.HedDBInf.lngType = 3 AndAlso (PgmData.HedDBInf.lngDefSet And &H200) = &H200 Then
                            If .lngStart(i) > PgmData.HedDBInf.lngWallTempMax Or .lngStart(i) < PgmData.HedDBInf.lngWallTempMin Then '最大最小範囲外
                                MessageBox.Show(MsgStrAdjustment(rm.getString("READ_StartWallTemp") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"),
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                                If 23000 > PgmData.HedDBInf.lngWallTempMax OrElse 23000 < PgmData.HedDBInf.lngWallTempMin Then
                                    .lngStart(i) = PgmData.HedDBInf.lngWallTempMin
                                Else
                                    .lngStart(i) = 23000
                                End If
                            End If
                        End If
                    ElseIf i = 6 _
                        AndAlso PgmData.HedDBInf.lngType <> 0 And Not PgmData.HedDBInf.lngType = 5 _
                        AndAlso (PgmData.HedDBInf.lngDefSet And &H100) = &H100 Then
                        If .lngStart(i) > PgmData.HedDBInf.lngPressMax Or .lngStart(i) < PgmData.HedDBInf.lngPressMin Then '最大最小範囲外
                            MessageBox.Show(MsgStrAdjustment(rm.getString("READ_StartPress") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"),
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            ' The fallback start pressure depends on the type: 101300 for type 3,
                            ' 1013000 for type 1, and HumiMin-style fallback to PressMin when that
                            ' value lies outside the range. For any other type that reaches this
                            ' branch, the warning appears but the value stays out of range.
                            If PgmData.HedDBInf.lngType = 3 Then
                                If 101300 > PgmData.HedDBInf.lngPressMax _
                                   OrElse 101300 < PgmData.HedDBInf.lngPressMin _
                                   Then
                                    .lngStart(i) = PgmData.HedDBInf.lngPressMin
                                Else
                                    .lngStart(i) = 101300
                                End If
                            ElseIf PgmData.HedDBInf.lngType = 1 Then
                                If 1013000 > PgmData.HedDBInf.lngPressMax _
                                   OrElse 1013000 < PgmData.HedDBInf.lngPressMin _
                                   Then
                                    .lngStart(i) = PgmData.HedDBInf.lngPressMin
                                Else
                                    .lngStart(i) = 1013000
                                End If
                            End If
                        End If
                        ' With pressure start mode 2 the start pressure widens the pressure
                        ' extents, divided by 1000 like the step values.
                        If .lngStartInfPress = 2 Then  '最大最小値
                            If .lngStart(i) / 1000 > d_LogicPressMax Then
                                d_LogicPressMax = .lngStart(i) / 1000
                            End If
                            If .lngStart(i) / 1000 < d_LogicPressMin Then
                                d_LogicPressMin = .lngStart(i) / 1000
                            End If
                        End If
                    End If

                Next

                ' Two fixed 64-byte code page 932 text fields close the index block; the cursor
                ' then points at step 1.
                .strMemo = _
                    System.Text.Encoding.GetEncoding(932).GetString(bytBuf, lngBinaryPos, 64) : lngBinaryPos += 64 'ﾒﾓ
                .strFileName = _
                    System.Text.Encoding.GetEncoding(932).GetString(bytBuf, lngBinaryPos, 64) : lngBinaryPos += 64 'ﾌｧｲﾙ名

            End With
            Dim d_PVHumi As Double

            'プログラムデータエリア_ステップデータ
            For i As Long = 1 To gc_lngInertCntMax
                With PgmData.DataStepInf(i)
                    .lngStepNo = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bytBuf, lngBinaryPos)) : lngBinaryPos += 4               'ｽﾃｯﾌﾟNo.
                    .lngState = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bytBuf, lngBinaryPos)) : lngBinaryPos += 4                 'ｽﾃｯﾌﾟ状態
                    .lngStepInf = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bytBuf, lngBinaryPos)) : lngBinaryPos += 4              'ｽﾃｯﾌﾟ情報
                    .lngTimeSec = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bytBuf, lngBinaryPos)) : lngBinaryPos += 4       'ｽﾃｯﾌﾟ時間 (秒)
                    ' The step time is clamped to the corrected header time range without any
                    ' message. Step-level corrections in this loop never show a dialog.
                    If .lngTimeSec > PgmData.HedDBInf.lngTimeMax Then
                        .lngTimeSec = PgmData.HedDBInf.lngTimeMax
                    ElseIf .lngTimeSec < PgmData.HedDBInf.lngTimeMin Then
                        .lngTimeSec = PgmData.HedDBInf.lngTimeMin
                    End If
                    For j As Long = 0 To 7
                        .lngStartInf(j) = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bytBuf, lngBinaryPos)) : lngBinaryPos += 4 '開始ﾃﾞｰﾀ
                    Next
                    For j As Long = 0 To 7
                        .lngEndInf(j) = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bytBuf, lngBinaryPos)) : lngBinaryPos += 4   '終了ﾃﾞｰﾀ
                    Next
                    .lngTS = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bytBuf, lngBinaryPos)) : lngBinaryPos += 4
                    ' The TS value is kept only when step-state bit &H100 is set; otherwise it
                    ' becomes 0.
                    If (.lngState And &H100) <> &H100 Then
                        .lngTS = 0
                    End If
                    .lngRef = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bytBuf, lngBinaryPos)) : lngBinaryPos += 4             '冷凍機制御
                    For j As Long = 0 To 3
                        .lngRefMan(j) = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bytBuf, lngBinaryPos)) : lngBinaryPos += 4 'REF回数設定値
                        ' Each of the four REF values must lie within the header REF range;
                        ' otherwise it becomes lngRefMin.
                        If .lngRefMan(j) < PgmData.HedDBInf.lngRefMin OrElse .lngRefMan(j) > PgmData.HedDBInf.lngRefMax Then
                            .lngRefMan(j) = PgmData.HedDBInf.lngRefMin
                        End If
                    Next
                    .lngTemp = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bytBuf, lngBinaryPos)) : lngBinaryPos += 4             '振動
                    .lngTempMax = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bytBuf, lngBinaryPos)) : lngBinaryPos += 4          '上限値
                    .lngTempMin = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bytBuf, lngBinaryPos)) : lngBinaryPos += 4          '下限値
                    .lngSoakTime = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bytBuf, lngBinaryPos)) : lngBinaryPos += 4        'SO値
                    .lngDummy1 = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bytBuf, lngBinaryPos)) : lngBinaryPos += 4           '送風
                    ' An out-of-range wind value becomes lngWindMax, not the minimum.
                    If (.lngDummy1 < PgmData.HedDBInf.lngWindMin OrElse .lngDummy1 > PgmData.HedDBInf.lngWindMax) Then                                  '最大最小範囲外
                        .lngDummy1 = PgmData.HedDBInf.lngWindMax
                    End If
                    .lngDummy2 = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bytBuf, lngBinaryPos)) : lngBinaryPos += 4           '除湿
                    .lngDummy3 = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bytBuf, lngBinaryPos)) : lngBinaryPos += 4           '除湿設定値
                    ' A dehumidify mode of 0 is kept as is. A nonzero mode with an out-of-range
                    ' setting resets both mode and setting to 0, which the display shows as
                    ' automatic.
                    If .lngDummy2 <> 0 Then
                        '除湿(自動／オフ以外)
                        If .lngDummy3 < PgmData.HedDBInf.lngDehuMin OrElse .lngDummy3 > PgmData.HedDBInf.lngDehuMax Then                                  '最大最小範囲外
                            .lngDummy2 = 0
                            .lngDummy3 = 0
                        End If
                    End If
                    .lngDummy4 = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bytBuf, lngBinaryPos)) : lngBinaryPos += 4           '空気露光
                    .lngDummy5 = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bytBuf, lngBinaryPos)) : lngBinaryPos += 4           '繰り返し回数
                    ' The repeat value must lie between 1 and gc_lngInertCntMax; otherwise it
                    ' becomes 10.
                    If (.lngDummy5 < 1 OrElse .lngDummy5 > gc_lngInertCntMax) Then                                  '最大最小範囲外
                        .lngDummy5 = 10
                    End If
                    .lngDummy6 = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bytBuf, lngBinaryPos)) : lngBinaryPos += 4           '加湿
                    .lngDummy7 = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bytBuf, lngBinaryPos)) : lngBinaryPos += 4           '加湿設定値
                    ' Humidify follows the dehumidify rule: an invalid setting with a nonzero mode
                    ' resets both to 0.
                    If (.lngDummy6 <> 0) Then
                        '加湿(自動／オフ以外)
                        If (.lngDummy7 < PgmData.HedDBInf.lngSubHuMin OrElse .lngDummy7 > PgmData.HedDBInf.lngSubHuMax) Then                                  '最大最小範囲外
                            .lngDummy6 = 0
                            .lngDummy7 = 0
                        End If
                    End If
                    .lngDummy8 = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bytBuf, lngBinaryPos)) : lngBinaryPos += 4           'ヒーター
                    ' An out-of-range heater value becomes lngHeaterMin.
                    If (.lngDummy8 < PgmData.HedDBInf.lngHeaterMin OrElse .lngDummy8 > PgmData.HedDBInf.lngHeaterMax) Then                                  '最大最小範囲外
                        .lngDummy8 = PgmData.HedDBInf.lngHeaterMin
                    End If
                    .lngDummy9 = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bytBuf, lngBinaryPos)) : lngBinaryPos += 4           '自動排出
                    .strDummy10_12 = _
                        System.Text.Encoding.GetEncoding(932).GetString(bytBuf, lngBinaryPos, 12) : lngBinaryPos += 12         'ﾀﾞﾐｰ
                    .lngDummy13 = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bytBuf, lngBinaryPos)) : lngBinaryPos += 4          '圧力設定値
                    .lngDummy14 = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bytBuf, lngBinaryPos)) : lngBinaryPos += 4          '加圧値

                    ' These checks run for every type. A bad pressure setting becomes 1013000 if
                    ' the header range contains it, otherwise lngPressMax. With a range of 0 to 0,
                    ' a bad value becomes 0.
                    If (.lngDummy13 < PgmData.HedDBInf.lngPressMin OrElse .lngDummy13 > PgmData.HedDBInf.lngPressMax) Then                                  '最大最小範囲外
                        If PgmData.HedDBInf.lngPressMin <= 1013000 AndAlso 1013000 <= PgmData.HedDBInf.lngPressMax Then
                            .lngDummy13 = 1013000
                        Else
                            .lngDummy13 = PgmData.HedDBInf.lngPressMax
                        End If
                    End If
                    ' A bad pressurize value becomes 3000 if the range contains it, otherwise
                    ' lngPressMin.
                    If (.lngDummy14 < PgmData.HedDBInf.lngPressMin OrElse .lngDummy14 > PgmData.HedDBInf.lngPressMax) Then                                  '最大最小範囲外
                        If PgmData.HedDBInf.lngPressMin <= 3000 AndAlso 3000 <= PgmData.HedDBInf.lngPressMax Then
                            .lngDummy14 = 3000
                        Else
                            .lngDummy14 = PgmData.HedDBInf.lngPressMin
                        End If
                    End If

                    .lngDummy15 = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bytBuf, lngBinaryPos)) : lngBinaryPos += 4          '真空排気流調設定値
                    ' The vacuum exhaust flow setting must lie between 100 and 30000; otherwise it
                    ' becomes 1000, which displays as 1 after the division by 1000 below.
                    If .lngDummy15 < 100 OrElse .lngDummy15 > 30000 Then
                        .lngDummy15 = 1000
                    End If
                    .lngDummy16 = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bytBuf, lngBinaryPos)) : lngBinaryPos += 4      'ﾀﾞﾐｰ

                    ' Display strings are built only for steps numbered up to lngStepNum whose
                    ' state has bit &H10000 set. Other steps keep whatever str_Data held before;
                    ' NewPrg was not called for temporary loads.
                    If (i <= PgmData.DataIdxInf.lngStepNum) And CBool((.lngState And &H10000)) = True Then
                        '■テーブルの設定はステップ数と繰り返し数を考慮する

                        '終了温度(画面表示とする)
                        If CBool((.lngStepInf And &H1)) = True Then             '恒温槽制御有りの場合
                            ' Raw thousandths are converted to units, passed through
                            ' GetRoundDownVal with the decimal setting chosen earlier, and
                            ' formatted with the matching format string. The end temperature also
                            ' widens the PV extents.
                            d_PVHumi = .lngEndInf(0) / 1000
                            PgmData.str_Data(i, 1) = Format(GetRoundDownVal(d_PVHumi, PgmData.HedDBInf.lngTempFormat),
                                         PgmData.HedDBInf.strTempFormat)
                            If d_PVHumi > d_LogicPVTMax Then
                                d_LogicPVTMax = d_PVHumi
                            End If
                            If d_PVHumi < d_LogicPVTMin Then
                                d_LogicPVTMin = d_PVHumi
                            End If
                        Else

                            ' When temperature control is off, types 1/0, 0/1, 5/1 (type/detail)
                            ' and every type 3 show the NAS text. All other types show 0 in the
                            ' temperature format.
                            If PgmData.HedDBInf.lngType = 1 AndAlso PgmData.HedDBInf.lngTypeDet = 0 _
                            OrElse PgmData.HedDBInf.lngType = 0 AndAlso PgmData.HedDBInf.lngTypeDet = 1 _
                            OrElse PgmData.HedDBInf.lngType = 5 AndAlso PgmData.HedDBInf.lngTypeDet = 1 _
                            OrElse PgmData.HedDBInf.lngType = 3 Then
                                PgmData.str_Data(i, 1) = rm.getString("NAS")
                            Else
                                PgmData.str_Data(i, 1) = Format(0, PgmData.HedDBInf.strTempFormat)
                            End If

                        End If

                        '終了湿度
                        If CBool((.lngStepInf And &H2)) = True Then         '湿度制御有りの場合
                            ' The end humidity is formatted like temperature but does not feed any
                            ' display extent.
                            d_PVHumi = .lngEndInf(1) / 1000
                            PgmData.str_Data(i, 2) = Format(GetRoundDownVal(d_PVHumi, PgmData.HedDBInf.lngHumiFormat),
                                         PgmData.HedDBInf.strHumiFormat)
                        Else
                            PgmData.str_Data(i, 2) = rm.getString("NAS")
                        End If

                        '終了圧力
                        If CBool((.lngStepInf And &H40)) = True Then '圧力制御有りの場合
                            ' The end pressure widens the pressure extents used for the graph
                            ' range at the end.
                            d_PVHumi = .lngEndInf(6) / 1000
                            PgmData.str_Data(i, 3) = Format(GetRoundDownVal(d_PVHumi, PgmData.HedDBInf.lngPressFormat),
                                         PgmData.HedDBInf.strPressFormat)
                            If d_PVHumi > d_LogicPressMax Then
                                d_LogicPressMax = d_PVHumi
                            End If
                            If d_PVHumi < d_LogicPressMin Then
                                d_LogicPressMin = d_PVHumi
                            End If
                        Else
                            PgmData.str_Data(i, 3) = rm.getString("NAS")
                        End If

                        '終了壁面温度
                        If CBool((.lngStepInf And &H4)) = True Then '壁面温度制御有りの場合
                            ' The end wall temperature uses the temperature format and widens the
                            ' wall extents.
                            d_PVHumi = .lngEndInf(2) / 1000
                            PgmData.str_Data(i, 4) = Format(GetRoundDownVal(d_PVHumi, PgmData.HedDBInf.lngTempFormat),
                                         PgmData.HedDBInf.strTempFormat)
                            If d_PVHumi > d_LogicWallTempMax Then
                                d_LogicWallTempMax = d_PVHumi
                            End If
                            If d_PVHumi < d_LogicWallTempMin Then
                                d_LogicWallTempMin = d_PVHumi
                            End If
                        Else
                            PgmData.str_Data(i, 4) = rm.getString("NAS")
                        End If

                        ' 時間
                        Dim lngTimeHour As Long
                        Dim lngTimeMin As Long
                        Dim lngTimeSec As Long
                        If CBool((.lngState And &H1)) = True Then        '時間設定ありの場合
                            ' Step-state bit &H1 decides whether a time is shown; without it the
                            ' column shows zeros. The hour, middle and last parts use the same
                            ' split as the header limits.
                            lngTimeHour = .lngTimeSec \ 3600
                            lngTimeMin = (.lngTimeSec Mod 3600) \ gc_lngStartHumiDef
                            lngTimeSec = (.lngTimeSec Mod 3600) Mod gc_lngStartHumiDef
                            ' For every type except 4 and type 1 with detail 0, leftover seconds
                            ' round the middle part up by one, but only if the rounded time still
                            ' fits within lngTimeMax. The last part is then always shown as 00.
                            If Not (PgmData.HedDBInf.lngType = 4 OrElse (PgmData.HedDBInf.lngType = 1 AndAlso PgmData.HedDBInf.lngTypeDet = 0)) Then
                                '「常温高低湿」・高低気圧試験機以外は分単位にする
                                If .lngTimeSec Mod 3600 Mod gc_lngStartHumiDef > 0 AndAlso
                                    lngTimeHour * 3600 +
                                    (lngTimeMin + 1) * gc_lngStartHumiDef <= PgmData.HedDBInf.lngTimeMax _
                                    Then
                                    'ｽﾃｯﾌﾟ時間と開始時間の上限値を分秒表示の場合に上位と下位の組み合わせが異なる場合は上位＋１に丸める
                                    lngTimeMin += 1
                                End If
                                lngTimeSec = 0
                            End If
                        Else
                            lngTimeHour = 0
                            lngTimeMin = 0
                            lngTimeSec = 0
                        End If
                        ' The hour is padded with strFormatMax, so every row has the same hour
                        ' width as the header maximum; the other two parts always have two digits.
                        PgmData.str_Data(i, 7) = lngTimeHour.ToString(PgmData.HedDBInf.strFormatMax) & ":" & lngTimeMin.ToString("00") & ":" & lngTimeSec.ToString("00")

                        ' Column 11 shows ON_F for bit &H100, and the ON_CR text replaces it when
                        ' bit &H10000 is also set.
                        If CBool((.lngStepInf And &H100)) = True Then
                            PgmData.str_Data(i, 11) = rm.getString("ON_F")
                            If CBool((.lngStepInf And &H10000)) = True Then
                                PgmData.str_Data(i, 11) = rm.getString("ON_CR")
                            End If
                        Else
                            PgmData.str_Data(i, 11) = rm.getString("OFF_F")
                        End If
                        If CBool((.lngStepInf And &H200)) = True Then
                            PgmData.str_Data(i, 13) = rm.getString("ON_F")
                        Else
                            PgmData.str_Data(i, 13) = rm.getString("OFF_F")
                        End If
                        If CBool((.lngStepInf And &H4000)) = True Then 'ﾒﾝﾃ
                            PgmData.str_Data(i, 14) = rm.getString("ON_F")
                        Else
                            PgmData.str_Data(i, 14) = rm.getString("OFF_F")
                        End If
                        If CBool((.lngStepInf And &H400)) = True Then '壁面保護
                            PgmData.str_Data(i, 15) = rm.getString("ON_F")
                        Else
                            PgmData.str_Data(i, 15) = rm.getString("OFF_F")
                        End If
                        'REF制御
                        Select Case .lngRef
                            Case 0
                                PgmData.str_Data(i, 22) = rm.getString("AUTO_F")
                            Case Else
                                For j As Long = 0 To PgmData.HedDBInf.lngRefCnt - 1
                                    If j <> 0 Then
                                        PgmData.str_Data(i, 22) += ","
                                    Else
                                        PgmData.str_Data(i, 22) = ""
                                    End If
                                    Select Case .lngRefMan(j)
                                        Case 0
                                            PgmData.str_Data(i, 22) = PgmData.str_Data(i, 22) & rm.getString("OFF_F")  'REF回数設定値=0の場合
                                        Case Else
                                            PgmData.str_Data(i, 22) = PgmData.str_Data(i, 22) & .lngRefMan(j).ToString
                                    End Select
                                Next
                        End Select
                        ' For a soak-enabled step with lngDefSet bit &H400 set, the low two bits
                        ' of lngSoakTime choose the text: 0 or 1 gives ON_AIR and 2 gives
                        ' ON_SAMPLE. The value 3 leaves the column unchanged.
                        If (.lngState And &H40) = &H40 Then
                            If (PgmData.HedDBInf.lngDefSet And &H400) = &H400 Then
                                Select Case .lngSoakTime And 3
                                    Case 0, 1
                                        PgmData.str_Data(i, 19) = rm.getString("ON_AIR")
                                    Case 2
                                        PgmData.str_Data(i, 19) = rm.getString("ON_SAMPLE")
                                End Select
                            Else
                                PgmData.str_Data(i, 19) = rm.getString("ON_F")
                            End If
                        Else
                            PgmData.str_Data(i, 19) = rm.getString("OFF_F")
                        End If

                        Dim lngDefTS As Long

                        ' A header TS of 0 means the default gc_lngTS_All is passed to TSIntToStr;
                        ' otherwise the header value is used.
                        If PgmData.HedDBInf.lngTS = 0 Then
                            lngDefTS = gc_lngTS_All
                        Else
                            lngDefTS = PgmData.HedDBInf.lngTS
                        End If
                        'TS
                        PgmData.str_Data(i, 27) = TSIntToStr(.lngTS, True, lngDefTS)
                        ' The same step TS is stored twice: column 27 gets the True-flag
                        ' conversion and column g_intPGData the False-flag one.
                        PgmData.str_Data(i, g_intPGData) = TSIntToStr(.lngTS, False, lngDefTS)

                        '動作選択
                        If .lngTemp = 1 Then
                            PgmData.str_Data(i, 8) = rm.getString("ON_F")
                        Else
                            PgmData.str_Data(i, 8) = rm.getString("OFF_F")
                        End If
                        '上限値
                        d_PVHumi = .lngTempMax / 1000
                        ' The step's upper and lower values always use the temperature format,
                        ' whatever the quantity.
                        PgmData.str_Data(i, 9) = Format(GetRoundDownVal(d_PVHumi, PgmData.HedDBInf.lngTempFormat),
                                         PgmData.HedDBInf.strTempFormat)

                        '下限値
                        d_PVHumi = .lngTempMin / 1000
                        PgmData.str_Data(i, 10) = Format(GetRoundDownVal(d_PVHumi, PgmData.HedDBInf.lngTempFormat),
                                         PgmData.HedDBInf.strTempFormat)

                        'VAC制御
                        If CBool((.lngState And &H20000)) = True Then
                            PgmData.str_Data(i, 20) = rm.getString("ON_F")
                        Else
                            PgmData.str_Data(i, 20) = rm.getString("OFF_F")
                        End If
                        '送風
                        PgmData.str_Data(i, 21) = .lngDummy1.ToString

                        'ヒーター
                        PgmData.str_Data(i, 23) = .lngDummy8.ToString

                        '除湿
                        Select Case .lngDummy2
                            ' Display mapping: mode 0 shows automatic, a nonzero mode with setting
                            ' 0 shows off, and otherwise the setting number is shown.
                            Case 0
                                PgmData.str_Data(i, 24) = rm.getString("AUTO_F")
                            Case Else
                                Select Case .lngDummy3
                                    Case 0
                                        PgmData.str_Data(i, 24) = rm.getString("OFF_F")
                                    Case Else
                                        PgmData.str_Data(i, 24) = .lngDummy3.ToString
                                End Select
                        End Select
                        '空気露光
                        If (.lngDummy4 And 1) = 1 Then
                            ' The air-exposure bits are tested from lowest to highest, so the
                            ' first set bit among 1, 2, 4 and 8 decides the text. For example, a
                            ' value of 6 shows AIREXPOSURE.
                            PgmData.str_Data(i, 5) = rm.getString("USUALCTRL")
                        ElseIf (.lngDummy4 And 2) = 2 Then
                            PgmData.str_Data(i, 5) = rm.getString("AIREXPOSURE")
                        ElseIf (.lngDummy4 And 4) = 4 Then
                            PgmData.str_Data(i, 5) = rm.getString("VACUUMING")
                        ElseIf (.lngDummy4 And 8) = 8 Then
                            PgmData.str_Data(i, 5) = rm.getString("INERT")
                        Else
                            PgmData.str_Data(i, 5) = rm.getString("OFF_F")
                        End If
                        '自動排出
                        If (.lngDummy4 And &H100) = &H100 Then
                            ' Column 6 uses bit &H100 of lngDummy4, while column 26 below uses
                            ' lngDummy9 = 1; the two columns are filled from different fields.
                            PgmData.str_Data(i, 6) = rm.getString("ON_F")
                        Else
                            PgmData.str_Data(i, 6) = rm.getString("OFF_F")
                        End If
                        '繰り返し
                        PgmData.str_Data(i, g_intMaxTS) = .lngDummy5.ToString
                        '加湿
                        Select Case .lngDummy6
                            ' Humidify uses the same three-way mapping as dehumidify, written to
                            ' column 25.
                            Case 0
                                PgmData.str_Data(i, 25) = rm.getString("AUTO_F")
                            Case Else
                                Select Case .lngDummy7
                                    Case 0
                                        PgmData.str_Data(i, 25) = rm.getString("OFF_F")
                                    Case Else
                                        PgmData.str_Data(i, 25) = .lngDummy7.ToString
                                End Select
                        End Select
                        '自動排出
                        If .lngDummy9 = 1 Then
                            PgmData.str_Data(i, 26) = rm.getString("ON_F")
                        Else
                            PgmData.str_Data(i, 26) = rm.getString("OFF_F")
                        End If
                        '圧力設定値
                        d_PVHumi = .lngDummy13 / 1000
                        ' The pressure setting and the pressurize value are shown in units, with
                        ' the pressure resolution chosen in the header.
                        PgmData.str_Data(i, 17) = Format(GetRoundDownVal(d_PVHumi, PgmData.HedDBInf.lngPressFormat),
                                     PgmData.HedDBInf.strPressFormat)

                        '加圧値
                        d_PVHumi = .lngDummy14 / 1000
                        PgmData.str_Data(i, 18) = Format(GetRoundDownVal(d_PVHumi, PgmData.HedDBInf.lngPressFormat),
                                     PgmData.HedDBInf.strPressFormat)

                        '真空排気流調設定値
                        d_PVHumi = .lngDummy15 / 1000
                        ' The vacuum flow value is shown by plain Double.ToString after the
                        ' division by 1000, with no rounding or resolution format.
                        PgmData.str_Data(i, 12) = d_PVHumi.ToString
                    End If
                End With
            Next

            ' Copies the corrected header into the shared settings object, converting thousandths
            ' to units by dividing by 1000.
            With g_PrgInit.PrgInit
                .lngPrgDataType = PgmData.HedDBInf.lngPrgDataType
                .lngTempMax = PgmData.HedDBInf.lngTempMax / 1000
                .lngTempMin = PgmData.HedDBInf.lngTempMin / 1000
                .lngHumiMax = PgmData.HedDBInf.lngHumiMax / 1000
                .lngHumiMin = PgmData.HedDBInf.lngHumiMin / 1000
                .sngWarnTempMax = PgmData.HedDBInf.lngWarnTempMax / 1000
                .sngWarnTempMin = PgmData.HedDBInf.lngWarnTempMin / 1000
                .lngWarnHumiMax = PgmData.HedDBInf.lngWarnHumiMax / 1000
                .lngWarnHumiMin = PgmData.HedDBInf.lngWarnHumiMin / 1000
                ' Each lngDefSet bit becomes a 0/1 flag. Sample, wind, REF, heater, dehumidify,
                ' humidify and auto drain are then set again by the branch below.
                If (PgmData.HedDBInf.lngDefSet And &H1) _
                    = &H1 Then .lngHumi = 1 Else .lngHumi = 0
                If (PgmData.HedDBInf.lngDefSet And &H2) _
                    = &H2 Then .lngRef = 1 Else .lngRef = 0
                .lngRefCnt = PgmData.HedDBInf.lngRefCnt
                If (PgmData.HedDBInf.lngDefSet And &H4) _
                    = &H4 Then .lngSample = 1 Else .lngSample = 0
                If (PgmData.HedDBInf.lngDefSet And &H8) _
                    = &H8 Then .lngWind = 1 Else .lngWind = 0
                If (PgmData.HedDBInf.lngDefSet And &H40) _
                    = &H40 Then .lngHeater = 1 Else .lngHeater = 0
                If (PgmData.HedDBInf.lngDefSet And &H10) _
                    = &H10 Then .lngDehu = 1 Else .lngDehu = 0
                If (PgmData.HedDBInf.lngDefSet And &H20) _
                    = &H20 Then .lngSubHu = 1 Else .lngSubHu = 0
                If (PgmData.HedDBInf.lngDefSet And &H80) _
                    = &H80 Then .lngAutoDrain = 1 Else .lngAutoDrain = 0
                If (PgmData.HedDBInf.lngDefSet And &H100) _
                    = &H100 Then .lngPress = 1 Else .lngPress = 0
                If (PgmData.HedDBInf.lngDefSet And &H800) _
                   = &H800 Then .lngAtReturn = 1 Else .lngAtReturn = 0
                If (PgmData.HedDBInf.lngDefSet And &H1000) _
                   = &H1000 Then .lngHumiPressCtrl = 1 Else .lngHumiPressCtrl = 0
                If (PgmData.HedDBInf.lngDefSet And &H200) _
                    = &H200 Then .lngWallTemp = 1 Else .lngWallTemp = 0

                .lngPressMax = PgmData.HedDBInf.lngPressMax / 1000
                .lngPressMin = PgmData.HedDBInf.lngPressMin / 1000
                .lngWarnPressMax = PgmData.HedDBInf.lngWarnPressMax / 1000
                .lngWarnPressMin = PgmData.HedDBInf.lngWarnPressMin / 1000

                .lngWallTempMax = PgmData.HedDBInf.lngWallTempMax / 1000
                .lngWallTempMin = PgmData.HedDBInf.lngWallTempMin / 1000
                .lngWarnWallTempMax = PgmData.HedDBInf.lngWarnWallTempMax / 1000
                .lngWarnWallTempMin = PgmData.HedDBInf.lngWarnWallTempMin / 1000

                ' For a high-quality program the equipment flags and product-temperature
                ' monitoring are forced to 0 and TS is reset; otherwise each flag is taken again
                ' from lngDefSet, and product-temperature monitoring from bit &H400.
                If PgmData.HedDBInf.lngPrgDataType = 1 Then
                    '高品質データの場合
                    .lngRef = 0
                    .lngSample = 0
                    .lngWind = 0
                    .lngHeater = 0
                    .lngDehu = 0
                    .lngSubHu = 0
                    .lngAutoDrain = 0
                    .lngProdTempMon = 0
                    .strTS = TSIntToStr(0, True, 0)
                Else
                    'サンプル制御有無設定
                    If (PgmData.HedDBInf.lngDefSet And &H4) _
                        = &H4 Then .lngSample = 1 Else .lngSample = 0
                    '静風機制御有無設定
                    If (PgmData.HedDBInf.lngDefSet And &H8) _
                        = &H8 Then .lngWind = 1 Else .lngWind = 0
                    '冷凍機制御有無設定
                    If (PgmData.HedDBInf.lngDefSet And &H2) _
                        = &H2 Then .lngRef = 1 Else .lngRef = 0
                    '自動過熱制御有無設定
                    If (PgmData.HedDBInf.lngDefSet And &H40) _
                        = &H40 Then .lngHeater = 1 Else .lngHeater = 0
                    '自動除湿制御有無設定
                    If (PgmData.HedDBInf.lngDefSet And &H10) _
                        = &H10 Then .lngDehu = 1 Else .lngDehu = 0
                    '自動加湿制御有無設定
                    If (PgmData.HedDBInf.lngDefSet And &H20) _
                        = &H20 Then .lngSubHu = 1 Else .lngSubHu = 0

                    'ATO DRAIN制御有無設定
                    If (PgmData.HedDBInf.lngDefSet And &H80) _
                        = &H80 Then .lngAutoDrain = 1 Else .lngAutoDrain = 0
                    '製品PV TEMP監視有無設定
                    If (PgmData.HedDBInf.lngDefSet And &H400) _
                        = &H400 Then .lngProdTempMon = 1 Else .lngProdTempMon = 0

                    ' In the normal branch the header TS is passed both as the value and as the
                    ' default to TSIntToStr.
                    .strTS = TSIntToStr(PgmData.HedDBInf.lngTS, True, PgmData.HedDBInf.lngTS)

                End If
                .lngType = PgmData.HedDBInf.lngType
                ' Type 1 with detail 0 overrides the flags set above: pressure on, and humidity
                ' and every equipment flag off. This override runs after the high-quality branch,
                ' so it applies in both cases.
                If PgmData.HedDBInf.lngType = 1 AndAlso PgmData.HedDBInf.lngTypeDet = 0 Then
                    '高低気圧試験機
                    .lngPress = 1
                    .lngHumi = 0
                    .lngSample = 0
                    .lngWind = 0
                    .lngRef = 0
                    .lngHeater = 0
                    .lngDehu = 0
                    .lngSubHu = 0
                    .lngAutoDrain = 0
                    .lngProdTempMon = 0
                End If
                'コンパクト設定
                If (PgmData.HedDBInf.lngType = 0 Or PgmData.HedDBInf.lngType = 5) AndAlso PgmData.HedDBInf.lngTypeDet = 1 Then
                    ' Compact is set only for types 0 and 5 with detail 1.
                    .lngCompact = 1
                Else
                    .lngCompact = 0
                End If

                ' If any start or end temperature was recorded, the graph range is the rounded-out
                ' extent plus 10 on each side. For example, a single end temperature of 85 gives
                ' 75 to 95. Otherwise the inverted seeds fail the test and the operating range is
                ' used.
                If d_LogicPVTMax >= d_LogicPVTMin Then
                    .lngDspTempMax = Math.Ceiling(d_LogicPVTMax) + 10
                    .lngDspTempMin = Math.Floor(d_LogicPVTMin) - 10
                Else
                    .lngDspTempMax = .lngTempMax
                    .lngDspTempMin = .lngTempMin
                End If

                .lngDspHumiMax = .lngHumiMax
                .lngDspHumiMin = .lngHumiMin
                PgmData.str_GTempMin = .lngDspTempMin.ToString
                PgmData.str_GTempMax = .lngDspTempMax.ToString

                ' Pressure follows the same rule. If the operating range is 0 to 0, the seeds are
                ' equal, the test passes, and the graph range becomes -10 to 10.
                If d_LogicPressMax >= d_LogicPressMin Then
                    .lngDspPressMax = Math.Ceiling(d_LogicPressMax) + 10
                    .lngDspPressMin = Math.Floor(d_LogicPressMin) - 10
                Else
                    .lngDspPressMax = .lngPressMax
                    .lngDspPressMin = .lngPressMin
                End If
                PgmData.str_GPressMin = .lngDspPressMin.ToString
                PgmData.str_GPressMax = .lngDspPressMax.ToString

                ' Wall temperature follows the same rule, fed only by step end values.
                If d_LogicWallTempMax >= d_LogicWallTempMin Then
                    .lngDspWallTempMax = Math.Ceiling(d_LogicWallTempMax) + 10
                    .lngDspWallTempMin = Math.Floor(d_LogicWallTempMin) - 10
                Else
                    .lngDspWallTempMax = .lngWallTempMax
                    .lngDspWallTempMin = .lngWallTempMin
                End If
                PgmData.str_GWallTempMin = .lngDspWallTempMin.ToString
                PgmData.str_GWallTempMax = .lngDspWallTempMax.ToString
            End With

            'File拡張子チェック
            If asm.GetName().Name.ToString() = gc_strPInspector Then     'P-Inspectorの場合
                ' The check depends on the running assembly's name. When it equals
                ' gc_strPInspector, a name without the g_strPgmx extension gets a warning, and the
                ' stored name becomes strFileName with that extension; this happens for temporary
                ' loads too.
                If Path.GetExtension(PgmData.strPgmNameFull).ToLower() <> g_strPgmx.ToLower Then                                    '拡張子が異なる場合
                    MessageBox.Show(MsgStrAdjustment(rm.getString("T_READ_PATTERN1")),
                                    rm.getString("TAITL"),
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    PgmData.strPgmNameFull = Path.ChangeExtension(strFileName, g_strPgmx)
                End If
            Else
                ' Otherwise the expected extension is g_strPrg. On a mismatch, non-temporary loads
                ' get a warning and blnPgmSave is set False; temporary loads pass without a
                ' message.
                If Path.GetExtension(PgmData.strPgmNameFull).ToLower() <> g_strPrg.ToLower Then 'P-editor
                    '拡張子が異なる場合
                    If Not flgTmp Then
                        MessageBox.Show(MsgStrAdjustment(rm.getString("T_READ_PATTERN2")),
                                        rm.getString("TAITL"),
                                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        PgmData.blnPgmSave = False
                    End If
                End If
            End If

            ' The snapshot is taken only after every field of PrgInit has been set, so
            ' PrgInitOrign holds the settings exactly as loaded.
            g_PrgInit.PrgInitOrign = g_PrgInit.PrgInit.Clone

            ' Success is reached only when the whole buffer parsed without an exception; earlier
            ' returns carry their own error codes.
            Load_Binnay_PRG = enmPGREAD.Success

        Catch ex As Exception

            ' The stream is closed again here. On most paths it was already closed right after the
            ' read, and closing a FileStream twice has no effect.
            fs.Close()
            ' The exception text is shown in a plain dialog, and the function returns the default
            ' Other set at the start.
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try

    End Function

End Module
