' Saves an in-memory program record to disk as a fixed-layout binary file of five sections: file
' header, device header, base-information header, index block and step block. SaveProgramV chooses
' the route by file extension. A non-JSON target is written directly. For a JSON target, the
' binary is written to a temporary file, read back by Load_Binnay_PRG into a fresh record,
' deleted, and that record is passed to g_Json.Write_Json_PRG. Header numbers use host byte order,
' while index and step numbers use network (big-endian) order, and text is code page 932.
' SaveProgram_HeadDB and SaveProgram_DataStep write derived values back into the ByRef record, so
' the caller's data changes.
Option Explicit On

Imports System.IO

Partial Public Module Module1

    ''
    '' なんか移動
    ''
    '' ヘッダファイル ダミー長

    '' 状態監視　何ステップを有効にするか

    '' 状態監視　１ピクチャーボックスの範囲分を有効にするか

    '' 運転時間の算出開始日時

    '' プログラムの名称最大値（Byte）



    ''
    ''	 関数名　        ：　SaveProgramV
    ''	 機能            ：　プログラムデータセーブ
    ''
    ''   引数            ：　
    ''   リターン値      ： 
    ''
    ''   機能説明        ：
    ''
    ''   備考            ：
    ''
    ''
    Public Function SaveProgramV(ByRef PgmData As g_StruPgmData) As Boolean

        ' The result stays False until every section has been written and, for JSON, the JSON
        ' writer has returned; any exception leaves it False.
        SaveProgramV = False

        ' This outer Try catches failures that happen before either inner Try starts, such as the
        ' FileStream constructor failing on a bad path or a denied open. In that case nothing has
        ' been created, so there is nothing to delete.
        Try
            '******************************************************************************************
            '2015/02/13 OPENしっぱなしだったので修正　↓
            '******************************************************************************************
            ' データをチェックして
            If String.Compare(Path.GetExtension(PgmData.strPgmNameFull.Trim()), g_strJson, True) <> 0 Then


                ' FileMode.Create truncates an existing file of the same name. The open happens
                ' before the inner Try, so an open failure goes straight to the outer Catch.
                Dim textfile As New FileStream(PgmData.strPgmNameFull.Trim, FileMode.Create, IO.FileAccess.Write)

                Try



                    ' Scans from gc_lngInertCntMax down to 1 for the last row whose column 1 (end
                    ' temperature) is non-empty, and stores that row number as the step count. For
                    ' example, if rows 1 to 5 are filled and the rest are empty, the count is 5.
                    ' If every row is empty, lngStepNum keeps its previous value.
                    ' SaveProgram_DataIdx and SaveProgram_DataStep both depend on this count.
                    Dim i3 As Long
                    For i3 = gc_lngInertCntMax To 1 Step -1
                        If (PgmData.str_Data(CInt(i3), 1) <> "") Then
                            PgmData.DataIdxInf.lngStepNum = i3
                            Exit For
                        End If
                    Next i3


                    '' ヘッダファイル
                    SaveProgram_HeadFile(textfile, PgmData)

                    '' 機器情報
                    SaveProgram_HeadDev(textfile, PgmData)

                    '' 基本情報
                    SaveProgram_HeadDB(textfile, PgmData)

                    '' インデックス情報
                    SaveProgram_DataIdx(textfile, PgmData)

                    '' データ情報
                    SaveProgram_DataStep(textfile, PgmData)

                    ' Close flushes the buffered writes. If any Write throws before this line, the
                    ' Catch below closes the stream instead.
                    textfile.Close()

                    ' True is set only after the stream has closed without error.
                    SaveProgramV = True

                Catch excpt As Exception
                    ' The handle must be released before File.Delete, or the partial file could
                    ' not be removed.
                    textfile.Close()
                    ' Deletion errors are swallowed so that the user still sees the original write
                    ' error rather than a secondary one.
                    Try
                        File.Delete(PgmData.strPgmNameFull.Trim)
                    Catch
                        '握りつぶす
                    End Try
                    ' The message combines the localized FILE_WRITE_ERR text with the exception
                    ' text, and the function returns False.
                    MessageBox.Show(rm.getString("FILE_WRITE_ERR") & vbCrLf & excpt.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End Try
                '' Txt または、バイナリ
            Else


                '' .jsonの場合は、バイナリでセーブして、読み込み
                Dim strTmp_FileName As String = Now.ToString("yyyyMMddHHmmss") & g_strPrg
                ' Pgminit is a separate record that receives the binary read back from the
                ' temporary file. It goes through PgmClser before it is filled.
                Dim Pgminit As g_StruPgmData
                Pgminit = New g_StruPgmData
                PgmClser(Pgminit)
                ' The temporary name is built from the time to the second and is relative, so it
                ' lands in the current working directory. If the name is already taken, a
                ' timestamp plus "_.pgm" is tried. The loop repeats until a free name is found,
                ' which may take until the clock moves on.
                Do
                    If File.Exists(strTmp_FileName) = False Then
                        Exit Do
                    End If
                    strTmp_FileName = Now.ToString("yyyyMMddHHmmss") & "_" & ".pgm"
                Loop

                ' Same open rule as the direct path: an open failure reaches the outer Catch, and
                ' no temporary file exists to delete.
                Dim textfile As New FileStream(strTmp_FileName, FileMode.Create, IO.FileAccess.Write)
                Try
                    ' The step count must be recomputed here too, because the index and step
                    ' sections written below read it.
                    Dim i3 As Long
                    For i3 = gc_lngInertCntMax To 1 Step -1
                        If (PgmData.str_Data(CInt(i3), 1) <> "") Then
                            PgmData.DataIdxInf.lngStepNum = i3
                            Exit For
                        End If
                    Next i3

                    '' ヘッダファイル
                    SaveProgram_HeadFile(textfile, PgmData)

                    '' 機器情報
                    SaveProgram_HeadDev(textfile, PgmData)

                    '' 基本情報
                    SaveProgram_HeadDB(textfile, PgmData)

                    '' インデックス情報
                    SaveProgram_DataIdx(textfile, PgmData)

                    '' データ情報
                    SaveProgram_DataStep(textfile, PgmData)

                    ' The temporary file must be closed before Load_Binnay_PRG opens it and before
                    ' File.Delete removes it.
                    textfile.Close()

                    'バイナリで読み込み(ファイル名は仮のもの。StruPgmに入っているデータは使わないため。)
                    Load_Binnay_PRG(PgmData, strTmp_FileName, Pgminit, True)

                    '読み込んだ一時ファイルを削除
                    File.Delete(strTmp_FileName)

                    'JSONでプログラムデータを書いてくれる筈
                    g_Json.Write_Json_PRG(PgmData.strPgmNameFull.Trim, Pgminit)

                    ' Reached only after the temporary file has been read back and deleted and the
                    ' JSON writer has returned.
                    SaveProgramV = True
                Catch excpt As Exception
                    ' The stream may already be closed if the failure came after the read-back;
                    ' closing a FileStream twice does no harm.
                    textfile.Close()
                    Try
                        ' Only the temporary file is deleted here; the JSON target path is not
                        ' touched by this Catch.
                        File.Delete(strTmp_FileName)
                    Catch
                        '握りつぶす
                    End Try
                    MessageBox.Show(rm.getString("FILE_WRITE_ERR") & vbCrLf & excpt.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End Try

            End If
            '************************************************************************************************
            '2015/02/13 修正　end
            '************************************************************************************************
        Catch excpt As Exception
            ' Reports failures that no inner Catch handled, and leaves the result False.
            MessageBox.Show(rm.getString("FILE_WRITE_ERR") & vbCrLf & excpt.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Function





    ''
    ''	 関数名　        ：　SaveProgram_HeadFile
    ''	 機能            ：　プログラムデータセーブ
    ''
    ''   引数            ：　
    ''   リターン値      ：   
    ''
    ''   機能説明        ：
    ''
    ''   備考            ：
    ''
    ''
    Private Sub SaveProgram_HeadFile(ByRef textfile As FileStream, ByRef PgmData As g_StruPgmData)
        ' Writes the file header: three numbers of 4, 4 and 2 bytes, 2 bytes of text, a 4-byte
        ' number, then g_intMaxTS bytes of text. That totals 16 + g_intMaxTS bytes, all taken
        ' unchanged from HedFileInf.
        Dim bytData() As Byte
        With PgmData.HedFileInf
            ''
            bytData = BitConverter.GetBytes(.lngFileSize)
            ' BitConverter gives 8 bytes for a Long. Only the first 4 are written, which on a
            ' little-endian host are the low 32 bits; the same holds for every 4-byte header
            ' number below.
            textfile.Write(bytData, 0, 4)

            ''
            bytData = BitConverter.GetBytes(.lngHeaderSize)
            textfile.Write(bytData, 0, 4)

            '' 
            bytData = BitConverter.GetBytes(.intFileVer)
            ' Only the first 2 bytes of the version value are written.
            textfile.Write(bytData, 0, 2)

            ''
            bytData = System.Text.Encoding.GetEncoding(932).GetBytes(LSet(.strFileVerDummy, 2))
            ' LSet pads or cuts the text to exactly 2 characters. Each character encodes to at
            ' least one byte, so the array always holds the 2 bytes requested; double-byte
            ' characters beyond that are cut off.
            textfile.Write(bytData, 0, 2)

            ''
            bytData = BitConverter.GetBytes(.lngFileKind)
            textfile.Write(bytData, 0, 4)

            ''
            bytData = System.Text.Encoding.GetEncoding(932).GetBytes(LSet(.strDummy, g_intMaxTS))
            ' Filler field whose width is g_intMaxTS bytes, padded with spaces by LSet.
            textfile.Write(bytData, 0, g_intMaxTS)
        End With

    End Sub  ''''''''''''''''' SaveProgram_HeadFile ''''''''''''''''''''''''''''''''''''''


    ''
    ''	 関数名　        ：　SaveProgram_HeadDev
    ''	 機能            ：　プログラムデータセーブ
    ''
    ''   引数            ：　
    ''   リターン値      ：   
    ''
    ''   機能説明        ：
    ''
    ''   備考            ：
    ''
    ''
    Private Sub SaveProgram_HeadDev(ByRef textfile As FileStream, ByRef PgmData As g_StruPgmData)
        ' Writes the device header: three 4-byte numbers, 4 bytes of text, then five text fields
        ' of g_intMaxTS bytes each. That is 16 + 5 × g_intMaxTS bytes, copied unchanged from
        ' HedDevInf.
        Dim bytData() As Byte
        With PgmData.HedDevInf

            ''
            bytData = BitConverter.GetBytes(.lngType)
            textfile.Write(bytData, 0, 4)

            ''
            bytData = BitConverter.GetBytes(.lngNo_1)
            textfile.Write(bytData, 0, 4)

            ''
            bytData = BitConverter.GetBytes(.lngNo_2)
            textfile.Write(bytData, 0, 4)

            ''
            bytData = System.Text.Encoding.GetEncoding(932).GetBytes(LSet(.strDummy1, 4))
            ' LSet to 4 characters guarantees at least 4 encoded bytes, so Write never reads past
            ' the array.
            textfile.Write(bytData, 0, 4)

            ''
            bytData = System.Text.Encoding.GetEncoding(932).GetBytes(LSet(.strDisp_SW_DS, g_intMaxTS))
            textfile.Write(bytData, 0, g_intMaxTS)

            ''
            bytData = System.Text.Encoding.GetEncoding(932).GetBytes(LSet(.strTemp_SW, g_intMaxTS))
            textfile.Write(bytData, 0, g_intMaxTS)

            ''
            bytData = System.Text.Encoding.GetEncoding(932).GetBytes(LSet(.strLadder_SW, g_intMaxTS))
            textfile.Write(bytData, 0, g_intMaxTS)

            ''
            bytData = System.Text.Encoding.GetEncoding(932).GetBytes(LSet(.strDisp_SW_DD, g_intMaxTS))
            textfile.Write(bytData, 0, g_intMaxTS)

            ''
            bytData = System.Text.Encoding.GetEncoding(932).GetBytes(LSet(.strDummy2, g_intMaxTS))
            textfile.Write(bytData, 0, g_intMaxTS)
        End With

    End Sub  ''''''''''''''''' SaveProgram_HeadDev ''''''''''''''''''''''''''''''''''''''


    ''
    ''	 関数名　        ：　SaveProgram_HeadDB
    ''	 機能            ：　プログラムデータセーブ
    ''
    ''   引数            ：　
    ''   リターン値      ：   
    ''
    ''   機能説明        ：
    ''
    ''   備考            ：
    ''
    ''
    Private Sub SaveProgram_HeadDB(ByRef textfile As FileStream, ByRef PgmData As g_StruPgmData)
        ' Writes the base-information header. When g_PrgInit's lngPrgDataType is not 1, the
        ' ranges, warning limits, TS, REF count and feature bitmask are first refreshed from
        ' g_PrgInit and stored back into HedDBInf. When it is 1, those fields are written as the
        ' record already holds them, except for the bitmask rules below.
        Dim bytData() As Byte
        Dim i As Long
        Dim Sec As Long
        Dim TSDispCtrl As Object
        ' The TS bitmask is computed once from g_PrgInit's TS text, with gc_lngTS_All as the
        ' second argument. It is stored into the record only for data types other than 1.
        TSDispCtrl = TSStrToInt(g_PrgInit.PrgInit.strTS, gc_lngTS_All)
        With PgmData.HedDBInf
            ''
            bytData = BitConverter.GetBytes(.lngPtnMax)
            ' The four size fields are written unchanged from the record.
            textfile.Write(bytData, 0, 4)

            ''
            bytData = BitConverter.GetBytes(.lngStepMax)
            textfile.Write(bytData, 0, 4)

            ''
            bytData = BitConverter.GetBytes(.lngIdxSize)
            textfile.Write(bytData, 0, 4)

            ''
            bytData = BitConverter.GetBytes(.lngStepSize)
            textfile.Write(bytData, 0, 4)

            ''2015/03/11
            ''
            If (g_PrgInit.PrgInit.lngPrgDataType = 1) Then
                ' The data-type word written to the file is 1 only when g_PrgInit says 1. The
                ' record is set to match so that the caller and the JSON path see the same value.
                bytData = BitConverter.GetBytes(1L)
                textfile.Write(bytData, 0, 4)
                .lngPrgDataType = 1

                '' ユーザー
            Else
                ' Any other data-type value, including 0 or an unexpected number, is written and
                ' stored as 0.
                bytData = BitConverter.GetBytes(0L)
                textfile.Write(bytData, 0, 4)
                .lngPrgDataType = 0
            End If


            ''
            bytData = System.Text.Encoding.GetEncoding(932).GetBytes(LSet(.strDummy1, 12))
            ' 12 bytes of text filler.
            textfile.Write(bytData, 0, 12)

            '' 2015/05/29　↓
            If (g_PrgInit.PrgInit.lngPrgDataType <> 1) Then

                ' Ranges are stored as fixed-point integers scaled by 1000, with CLng rounding to
                ' the nearest integer. For example, 85.5 becomes 85500.
                .lngTempMin = CLng(g_PrgInit.PrgInit.lngTempMin * 1000)
                .lngTempMax = CLng(g_PrgInit.PrgInit.lngTempMax * 1000)

                ' The humidity, pressure and wall-temperature ranges are refreshed only when their
                ' feature flag is 1. Otherwise the values already in the record are written.
                If g_PrgInit.PrgInit.lngHumi = 1 Then
                    .lngHumiMin = CLng(g_PrgInit.PrgInit.lngHumiMin * 1000)
                    .lngHumiMax = CLng(g_PrgInit.PrgInit.lngHumiMax * 1000)
                End If

                If (g_PrgInit.PrgInit.lngPress = 1) Then
                    .lngPressMin = CLng(g_PrgInit.PrgInit.lngPressMin * 1000)
                    ' The pressure maximum is capped at GetPressMax(). For example, with an init
                    ' value of 120 and a cap of 100, 100000 is stored.
                    If g_PrgInit.PrgInit.lngPressMax > GetPressMax() Then
                        .lngPressMax = CLng(GetPressMax() * 1000)
                    Else
                        .lngPressMax = CLng(g_PrgInit.PrgInit.lngPressMax * 1000)
                    End If
                End If

                If (g_PrgInit.PrgInit.lngWallTemp = 1) Then
                    .lngWallTempMin = CLng(g_PrgInit.PrgInit.lngWallTempMin * 1000)
                    .lngWallTempMax = CLng(g_PrgInit.PrgInit.lngWallTempMax * 1000)
                End If
                '**********************************************************************************
                '2015.05.09　数値保存追加
                '**********************************************************************************
            End If


            ' This order is the file layout: temperature, humidity and wall-temperature pairs, six
            ' lngData1 values, the pressure pair, then two lngData2 values. Pressure does not sit
            ' beside the other ranges.
            bytData = BitConverter.GetBytes(.lngTempMin)
            textfile.Write(bytData, 0, 4)
            bytData = BitConverter.GetBytes(.lngTempMax)
            textfile.Write(bytData, 0, 4)
            bytData = BitConverter.GetBytes(.lngHumiMin)
            textfile.Write(bytData, 0, 4)
            bytData = BitConverter.GetBytes(.lngHumiMax)
            textfile.Write(bytData, 0, 4)
            bytData = BitConverter.GetBytes(.lngWallTempMin)
            textfile.Write(bytData, 0, 4)
            bytData = BitConverter.GetBytes(.lngWallTempMax)
            textfile.Write(bytData, 0, 4)
            ' Six reserved 4-byte values, written as the record holds them.
            For i = 0 To 5
                bytData = BitConverter.GetBytes(.lngData1(CInt(i)))
                textfile.Write(bytData, 0, 4)
            Next
            bytData = BitConverter.GetBytes(.lngPressMin)
            textfile.Write(bytData, 0, 4)
            bytData = BitConverter.GetBytes(.lngPressMax)
            textfile.Write(bytData, 0, 4)

            ' Two more reserved values follow the pressure pair.
            For i = 0 To 1
                bytData = BitConverter.GetBytes(.lngData2(CInt(i)))
                textfile.Write(bytData, 0, 4)
            Next

            '' 2015/05/29　↓
            If (g_PrgInit.PrgInit.lngPrgDataType <> 1) Then

                ' Warning limits follow the same ×1000 rule and flag gating as the ranges above.
                ' The temperature pair is read from the single-precision init fields.
                .lngWarnTempMin = CLng(g_PrgInit.PrgInit.sngWarnTempMin * 1000)
                .lngWarnTempMax = CLng(g_PrgInit.PrgInit.sngWarnTempMax * 1000)

                If g_PrgInit.PrgInit.lngHumi = 1 Then
                    .lngWarnHumiMin = CLng(g_PrgInit.PrgInit.lngWarnHumiMin * 1000)
                    .lngWarnHumiMax = CLng(g_PrgInit.PrgInit.lngWarnHumiMax * 1000)
                End If
                If (g_PrgInit.PrgInit.lngPress = 1) Then
                    .lngWarnPressMin = CLng(g_PrgInit.PrgInit.lngWarnPressMin * 1000)
                    .lngWarnPressMax = CLng(g_PrgInit.PrgInit.lngWarnPressMax * 1000)
                End If
                If (g_PrgInit.PrgInit.lngWallTemp = 1) Then
                    .lngWarnWallTempMin = CLng(g_PrgInit.PrgInit.lngWarnWallTempMin * 1000)
                    .lngWarnWallTempMax = CLng(g_PrgInit.PrgInit.lngWarnWallTempMax * 1000)
                End If

                '**********************************************************************************
                '2015.05.09　数値保存追加
                '**********************************************************************************
            End If

            ' Warning block layout mirrors the range block: three pairs, six lngWarn1 values, the
            ' pressure pair, then two lngWarn2 values.
            bytData = BitConverter.GetBytes(.lngWarnTempMin)
            textfile.Write(bytData, 0, 4)
            bytData = BitConverter.GetBytes(.lngWarnTempMax)
            textfile.Write(bytData, 0, 4)
            bytData = BitConverter.GetBytes(.lngWarnHumiMin)
            textfile.Write(bytData, 0, 4)
            bytData = BitConverter.GetBytes(.lngWarnHumiMax)
            textfile.Write(bytData, 0, 4)
            bytData = BitConverter.GetBytes(.lngWarnWallTempMin)
            textfile.Write(bytData, 0, 4)
            bytData = BitConverter.GetBytes(.lngWarnWallTempMax)
            textfile.Write(bytData, 0, 4)
            For i = 0 To 5
                bytData = BitConverter.GetBytes(.lngWarn1(CInt(i)))
                textfile.Write(bytData, 0, 4)
            Next
            bytData = BitConverter.GetBytes(.lngWarnPressMin)
            textfile.Write(bytData, 0, 4)
            bytData = BitConverter.GetBytes(.lngWarnPressMax)
            textfile.Write(bytData, 0, 4)
            For i = 0 To 1
                bytData = BitConverter.GetBytes(.lngWarn2(CInt(i)))
                textfile.Write(bytData, 0, 4)
            Next

            ''
            bytData = BitConverter.GetBytes(.lngTimeMin)
            ' The time limits are not refreshed from g_PrgInit for either data type.
            textfile.Write(bytData, 0, 4)

            ''
            bytData = BitConverter.GetBytes(.lngTimeMax)
            textfile.Write(bytData, 0, 4)

            '' 新規追加分
            Sec = 0
            ' Builds the feature bitmask from zero. Bits 0, 8, 9, 11, 12 and 13 always come from
            ' g_PrgInit flags, whatever the data type.
            If (g_PrgInit.PrgInit.lngHumi = 1) Then
                Sec = Sec Or 1   ''Shift 0
            End If

            If (g_PrgInit.PrgInit.lngPress = 1) Then
                Sec = Sec Or &H100   ''Shift 8
            End If

            If g_PrgInit.PrgInit.lngWallTemp = 1 Then
                Sec = Sec Or &H200   ''Shift 9
            End If

            If (g_PrgInit.PrgInit.lngAtReturn = 1) Then
                Sec = Sec Or &H800   ''Shift 11
            End If

            If (g_PrgInit.PrgInit.lngHumiPressCtrl = 1) Then
                Sec = Sec Or &H1000   ''Shift 12
            End If

            ' 室温変化率　ON/OFF の init.datのON/OFF確認
            If (g_PrgInit.PrgInit.lngCngRate <> 1) Then
                Sec = Sec And (Not &H2000)   ''Shift Bit 取り消し
            Else
                Sec = Sec Or &H2000   ''Shift 13
            End If

            ' For data type 1, bits 1 to 7 are copied from the bitmask already in the record. Bit
            ' 10 is not copied. For example, a stored &H4A with humidity on in g_PrgInit gives
            ' &H4B.
            If (g_PrgInit.PrgInit.lngPrgDataType = 1) Then    ''提供PRG 20150310 本来はPRGフォルダ読込で決定
                '' 機器情報
                Sec = Sec Or (.lngDefSet And &H2)         ''Shift 1
                Sec = Sec Or (.lngDefSet And &H4)         ''Shift 2
                Sec = Sec Or (.lngDefSet And &H8)         ''Shift 3
                Sec = Sec Or (.lngDefSet And &H40)        ''Shift 6
                Sec = Sec Or (.lngDefSet And &H10)        ''Shift 4
                Sec = Sec Or (.lngDefSet And &H20)        ''Shift 5
                Sec = Sec Or (.lngDefSet And &H80)        ''Shift 7

            Else      ''USER PRG
                '' 機器情報
                If (g_PrgInit.PrgInit.lngRef = 1) Then
                    Sec = Sec Or &H2         ''Shift 1
                End If

                If (g_PrgInit.PrgInit.lngSample = 1) Then
                    Sec = Sec Or &H4         ''Shift 2
                End If

                If (g_PrgInit.PrgInit.lngWind = 1) Then
                    Sec = Sec Or &H8         ''Shift 3
                End If

                If (g_PrgInit.PrgInit.lngHeater = 1) Then
                    Sec = Sec Or &H40        ''Shift 6
                End If

                If (g_PrgInit.PrgInit.lngDehu = 1) Then
                    Sec = Sec Or &H10        ''Shift 4
                End If

                If (g_PrgInit.PrgInit.lngSubHu = 1) Then
                    Sec = Sec Or &H20        ''Shift 5
                End If

                If (g_PrgInit.PrgInit.lngAutoDrain = 1) Then
                    Sec = Sec Or &H80        ''Shift 7
                End If

                If (g_PrgInit.PrgInit.lngProdTempMon = 1) Then
                    Sec = Sec Or &H400       ''Shift 10
                End If

            End If
            ' The rebuilt bitmask replaces the record's value, so a later save of a type-1 program
            ' copies bits 1 to 7 from this result.
            .lngDefSet = Sec


            ' Only the low 4 bytes of the Long are written.
            bytData = BitConverter.GetBytes(Sec)
            textfile.Write(bytData, 0, 4)

            '' 2015/05/29　↓
            If (g_PrgInit.PrgInit.lngPrgDataType <> 1) Then
                '**********************************************************************************
                '2015.05.09　数値保存追加
                '**********************************************************************************
                .lngTS = TSDispCtrl
            End If


            ''
            bytData = BitConverter.GetBytes(.lngTS)
            ' SaveProgram_DataStep later reads HedDBInf.lngTS as its default TS, so this header
            ' must be written first. SaveProgramV's call order ensures that.
            textfile.Write(bytData, 0, 4)

            ''
            bytData = BitConverter.GetBytes(.lngRefMin)
            ' The REF, heater, wind, dehumidifier and sub-humidifier pairs are written unchanged
            ' from the record.
            textfile.Write(bytData, 0, 4)

            ''
            bytData = BitConverter.GetBytes(.lngRefMax)
            textfile.Write(bytData, 0, 4)
            '' 2015/06/24　先に書いてから↓
            bytData = BitConverter.GetBytes(.lngHeaterMin)
            textfile.Write(bytData, 0, 4)

            bytData = BitConverter.GetBytes(.lngHeaterMax)
            textfile.Write(bytData, 0, 4)

            bytData = BitConverter.GetBytes(.lngWindMin)
            textfile.Write(bytData, 0, 4)

            bytData = BitConverter.GetBytes(.lngWindMax)
            textfile.Write(bytData, 0, 4)

            bytData = BitConverter.GetBytes(.lngDehuMin)
            textfile.Write(bytData, 0, 4)

            bytData = BitConverter.GetBytes(.lngDehuMax)
            textfile.Write(bytData, 0, 4)

            bytData = BitConverter.GetBytes(.lngSubHuMin)
            textfile.Write(bytData, 0, 4)

            bytData = BitConverter.GetBytes(.lngSubHuMax)
            textfile.Write(bytData, 0, 4)

            '' 2015/05/29　↓
            If (g_PrgInit.PrgInit.lngPrgDataType <> 1) Then
                ' For data types other than 1, the REF count comes from g_PrgInit.
                .lngRefCnt = g_PrgInit.PrgInit.lngRefCnt
            End If
            '' 2015/06/24　先に書いてから↓
            bytData = BitConverter.GetBytes(.lngRefCnt)
            textfile.Write(bytData, 0, 4)

            bytData = BitConverter.GetBytes(.lngTimeFormat)
            textfile.Write(bytData, 0, 4)

            ''
            bytData = BitConverter.GetBytes(CLng(g_PrgInit.PrgInit.lngType))
            ' The type is written from g_PrgInit, not from the record, and the record is not
            ' updated with it.
            textfile.Write(bytData, 0, 4)


            ''
            bytData = BitConverter.GetBytes(.lngTypeDet)
            ' The following warning, check and resolution fields are written unchanged from the
            ' record.
            textfile.Write(bytData, 0, 4)

            ''
            bytData = BitConverter.GetBytes(.lngWarnMax)
            textfile.Write(bytData, 0, 4)

            ''
            bytData = BitConverter.GetBytes(.lngWarnMin)
            textfile.Write(bytData, 0, 4)

            ''
            bytData = BitConverter.GetBytes(.lngWarnDevMax)
            textfile.Write(bytData, 0, 4)

            ''
            bytData = BitConverter.GetBytes(.lngWarnDevMin)
            textfile.Write(bytData, 0, 4)

            ''
            bytData = BitConverter.GetBytes(.lngFuncCheck)
            textfile.Write(bytData, 0, 4)

            '' 設定分解能
            bytData = BitConverter.GetBytes(.lngSetResolu)
            textfile.Write(bytData, 0, 4)

            ' Holds the extra filler length: 8 bytes when the two change-rate limits are absent, 0
            ' when they are written. The section therefore has the same total length either way.
            Dim lngCngRateFlag As Object
            lngCngRateFlag = 8

            ' The change-rate limits are written only when the type is 4 and change rate is on.
            ' They are fixed at 100 and 30000 and stored into the record as well.
            If g_PrgInit.PrgInit.lngType = 4 Then
                '' 室温変化率のチェック
                If g_PrgInit.PrgInit.lngCngRate = 1 Then
                    .lngCngRateMin = 100
                    .lngCngRateMax = 30000

                    ''
                    bytData = BitConverter.GetBytes(.lngCngRateMin)
                    textfile.Write(bytData, 0, 4)

                    ''
                    bytData = BitConverter.GetBytes(.lngCngRateMax)
                    textfile.Write(bytData, 0, 4)

                    ' The two 4-byte limits took the place of 8 filler bytes, so no extra filler
                    ' is added.
                    lngCngRateFlag = 0
                End If
            End If

            ''
            bytData = System.Text.Encoding.GetEncoding(932).GetBytes(LSet(.strDummy2, gc_lngHeadDBDumSize2 + lngCngRateFlag))
            ' Final filler of gc_lngHeadDBDumSize2 bytes plus the 0 or 8 extra bytes decided
            ' above.
            textfile.Write(bytData, 0, gc_lngHeadDBDumSize2 + lngCngRateFlag)

        End With

    End Sub  ''''''''''''''''' SaveProgram_HeadDB ''''''''''''''''''''''''''''''''''''''

    ''
    ''	 関数名　        ：　SaveProgram_DataIdx
    ''	 機能            ：　プログラムデータセーブ
    ''
    ''   引数            ：　
    ''   リターン値      ：
    ''
    ''   機能説明        ：
    ''
    ''   備考            ：
    ''
    ''
    Private Sub SaveProgram_DataIdx(ByRef textfile As FileStream, ByRef PgmData As g_StruPgmData)
        ' Writes the index block. Every number passes through HostToNetworkOrder(CInt(...)), so it
        ' is stored big-endian. CInt throws on values outside the Int32 range, which ends the save
        ' through SaveProgramV's Catch.
        Dim Count As Long
        Dim bytData() As Byte
        Dim stateTmp As Long
        With PgmData.DataIdxInf
            ''
            bytData = BitConverter.GetBytes(System.Net.IPAddress.HostToNetworkOrder(CInt(.lngPgmNo)))
            textfile.Write(bytData, 0, 4)

            ''
            bytData = BitConverter.GetBytes(System.Net.IPAddress.HostToNetworkOrder(CInt(.lngStepNum)))
            textfile.Write(bytData, 0, 4)

            ''
            stateTmp = .lngState And &H80
            stateTmp = stateTmp Or (.lngState And &HBC00)
            stateTmp = stateTmp Or (.lngState And gc_lngIdxState_Str2Other)

            ''
            stateTmp = stateTmp Or &H1

            ' Bit 2 marks the first count entry as unset, and bit 3 does the same for the second.
            If .Count(0).lngCountSet = 0 Then
                stateTmp = stateTmp Or &H4
            End If
            If .Count(1).lngCountSet = 0 Then
                stateTmp = stateTmp Or &H8
            End If

            '' P-Inspectorの場合 lngState(16) = 1
            '' ローカル変数に入れたいが、他のところで参照先が無い
            If asm.GetName().Name.ToString = gc_strPInspector Then
                ' Bit 4 is set when the running assembly's name equals gc_strPInspector.
                stateTmp = stateTmp Or &H10

            End If
            ' For type 4 only, rows 0 to lngStepNum are scanned. Bit 5 is set at the first row
            ' whose column 11 is ON_CR, and the scan stops there. Bit 6 is set when an earlier
            ' row's time has non-zero seconds.
            Dim s_No1 As Long
            'G18保存のための仮の形
            If g_PrgInit.PrgInit.lngType = 4 Then


                ' Rows after the ON_CR row are not checked for seconds because of Exit For.
                s_No1 = PgmData.DataIdxInf.lngStepNum
                For Count = 0 To s_No1
                    '終了ステップを選んでいるのかどうか算出
                    If PgmData.str_Data(CInt(Count), 11) = rm.getString("ON_CR") Then
                        stateTmp = stateTmp Or &H20
                        Exit For
                    End If

                    '運転時間の設定があるのかを算出
                    If Not (IsNothing(PgmData.str_Data(CInt(Count), 7))) Then
                        ''↓PgmData.HedDBInf.lngTimeMax_Hourの文字数が通常の場合
                        ''//PgmData.HedDBInf.lngTimeMax_Hour.ToString.Length+4でPgmData.str_data(Count,7)の秒数の位置を示す
                        If CLng(PgmData.str_Data(CInt(Count), 7).Substring((PgmData.HedDBInf.lngTimeMax_Hour.ToString().Length + 4), "00".Length)) <> 0 Then
                            ' The seconds start after the hour digits plus ":mm:", hence the
                            ' offset of hour-width + 4. For example, with lngTimeMax_Hour 999 and
                            ' the time "999:59:30", the start is 3 + 4 = 7, the two characters are
                            ' 30, and bit 6 is set.
                            stateTmp = stateTmp Or &H40
                        End If
                    End If
                Next
            End If

            ''
            If (.lngStartInfTemp = 2) Then
                stateTmp = stateTmp Or &H100

                stateTmp = stateTmp Or &H10000

                ''ハーフモード   '' 下位→上位
            ElseIf (.lngStartInfTemp = 1) Then
                stateTmp = stateTmp Or &H100
            End If

            ''
            If (.lngStartInfHumi = 2) Then
                stateTmp = stateTmp Or &H200

                stateTmp = stateTmp Or &H20000

                ''ハーフモード   '' 下位→上位
            ElseIf (.lngStartInfHumi = 1) Then
                stateTmp = stateTmp Or &H200
            End If

            If (.lngStartInfPress = 2) Then
                stateTmp = stateTmp Or &H4000

                stateTmp = stateTmp Or &H400000

                ''ハーフモード   '' 下位→上位
            ElseIf (.lngStartInfPress = 1) Then
                stateTmp = stateTmp Or &H4000
            End If

            ''
            If (.lngStartInfWallTemp = 2) Then
                stateTmp = stateTmp Or &H400

                stateTmp = stateTmp Or &H40000

                ''ハーフモード   '' 下位→上位
            ElseIf (.lngStartInfWallTemp = 1) Then
                stateTmp = stateTmp Or &H400
            End If


            ''
            bytData = BitConverter.GetBytes(System.Net.IPAddress.HostToNetworkOrder(CInt(stateTmp)))
            ' The assembled state word is written after all the adjustments above.
            textfile.Write(bytData, 0, 4)

            ''
            For Count = 0 To 7
                ' Four arrays of 8 values each follow in a fixed order: warning minimums, warning
                ' maximums, deviation minimums, deviation maximums.
                bytData = BitConverter.GetBytes(System.Net.IPAddress.HostToNetworkOrder(CInt(.lngWarnMin(CInt(Count)))))
                textfile.Write(bytData, 0, 4)
            Next

            For Count = 0 To 7
                bytData = BitConverter.GetBytes(System.Net.IPAddress.HostToNetworkOrder(CInt(.lngWarnMax(CInt(Count)))))
                textfile.Write(bytData, 0, 4)
            Next

            For Count = 0 To 7
                bytData = BitConverter.GetBytes(System.Net.IPAddress.HostToNetworkOrder(CInt(.lngWarnDevMin(CInt(Count)))))
                textfile.Write(bytData, 0, 4)
            Next

            For Count = 0 To 7
                bytData = BitConverter.GetBytes(System.Net.IPAddress.HostToNetworkOrder(CInt(.lngWarnDevMax(CInt(Count)))))
                textfile.Write(bytData, 0, 4)
            Next

            ''
            bytData = BitConverter.GetBytes(System.Net.IPAddress.HostToNetworkOrder(CInt(.lngExit)))
            textfile.Write(bytData, 0, 4)

            ''
            bytData = BitConverter.GetBytes(System.Net.IPAddress.HostToNetworkOrder(CInt(.lngExit_PGNo)))
            textfile.Write(bytData, 0, 4)

            ''
            bytData = BitConverter.GetBytes(System.Net.IPAddress.HostToNetworkOrder(CInt(.lngExit_PGStep)))
            textfile.Write(bytData, 0, 4)

            ''
            bytData = BitConverter.GetBytes(System.Net.IPAddress.HostToNetworkOrder(CInt(.lngExit_ConNo)))
            textfile.Write(bytData, 0, 4)

            ' Two count entries are written, each as from, to and count.
            For Count = 0 To 1

                ''
                bytData = BitConverter.GetBytes(System.Net.IPAddress.HostToNetworkOrder(CInt(.Count(CInt(Count)).lngFrom)))
                textfile.Write(bytData, 0, 4)

                ''
                bytData = BitConverter.GetBytes(System.Net.IPAddress.HostToNetworkOrder(CInt(.Count(CInt(Count)).lngTo)))
                textfile.Write(bytData, 0, 4)

                ''
                bytData = BitConverter.GetBytes(System.Net.IPAddress.HostToNetworkOrder(CInt(.Count(CInt(Count)).lngCount)))
                textfile.Write(bytData, 0, 4)

            Next

            ''
            .lngUpdateTime = DateDiff("s", gc_strStrTotalSec, Date.Now)
            bytData = BitConverter.GetBytes(System.Net.IPAddress.HostToNetworkOrder(CInt(.lngUpdateTime)))
            textfile.Write(bytData, 0, 4)

            ''
            bytData = System.Text.Encoding.GetEncoding(932).GetBytes(LSet(.strPgmName, g_intMaxTS))
            Count = System.Text.Encoding.GetEncoding(932).GetByteCount(.strPgmName.Trim())
            While Count <= gc_lngPrgNameMax
                ' Nothing assigned to a Byte stores 0.
                bytData(CInt(Count)) = Nothing
                Count = Count + 1
            End While

            ''ユーザー名と説明の文字の間に0x00を入れる

            textfile.Write(bytData, 0, g_intMaxTS)

            ''
            For Count = 0 To 7
                ' Eight start values follow the name.
                bytData = BitConverter.GetBytes(System.Net.IPAddress.HostToNetworkOrder(CInt(.lngStart(CInt(Count)))))
                textfile.Write(bytData, 0, 4)
            Next

            ''
            bytData = System.Text.Encoding.GetEncoding(932).GetBytes(LSet(.strMemo, 64))
            Count = System.Text.Encoding.GetEncoding(932).GetByteCount(.strMemo.Trim())
            While Count <= 63
                bytData(CInt(Count)) = Nothing
                Count = Count + 1
            End While

            textfile.Write(bytData, 0, 64)

            ''
            bytData = System.Text.Encoding.GetEncoding(932).GetBytes(LSet(.strFileName, 64))
            ' The file name is 64 space-padded bytes with no 0 fill.
            textfile.Write(bytData, 0, 64)

        End With


    End Sub  ''''''''''''''''' SaveProgram_DataIdx ''''''''''''''''''''''''''''''''''''''

    ''
    ''	 関数名　        ：　SaveProgram_DataStep
    ''	 機能            ：　プログラムデータセーブ
    ''
    ''   引数            ：　
    ''   リターン値      ：
    ''
    ''   機能説明        ：
    ''
    ''   備考            ：
    ''
    ''
    Private Sub SaveProgram_DataStep(ByRef textfile As FileStream, ByRef PgmData As g_StruPgmData)
        ' Step section: gc_lngInertCntMax records of 184 bytes, laid out field by field as
        ' Load_Binnay_PRG reads them, every number big-endian like the index section. Rows 1 to
        ' lngStepNum are rebuilt from the table (str_Data), the inverse of what the reader shows
        ' there; the fields and bits the table does not show keep their DataStepInf values, and
        ' later rows are written from DataStepInf as they are. On return, DataStepInf holds the
        ' records that were written.
        Dim bytData() As Byte
        ' The header TS is taken as the default for each step's TS text. When the header TS is 0,
        ' gc_lngTS_All is used instead.
        Dim i As Integer
        Dim j As Integer
        Dim lngDefTS As Long
        Dim strTime() As String
        Dim strRef() As String

        ' The reader's default for TSIntToStr. SaveProgram_HeadDB has already stored the header TS.
        If PgmData.HedDBInf.lngTS = 0 Then
            lngDefTS = gc_lngTS_All
        Else
            lngDefTS = PgmData.HedDBInf.lngTS
        End If

        ' Every one of the gc_lngInertCntMax records is written, used or not, so the block length
        ' is always gc_lngInertCntMax × 184 bytes.
        For i = 1 To gc_lngInertCntMax
            With PgmData.DataStepInf(i)
                If i <= PgmData.DataIdxInf.lngStepNum Then
                    ' The step number is always set to the row index for rows within the count.
                    .lngStepNo = i
                    ' The reader fills a table row only for a step whose state has &H10000.
                    .lngState = (.lngState And Not (gc_lngStepState_Time Or gc_lngStepState_Soak Or gc_lngStepState_TS Or gc_lngStepState_Pause)) Or gc_lngStepState_Step
                    ' The loop and K bits are cleared first, so a cell that is now empty turns its
                    ' feature off. The matching values are only overwritten when a cell holds a
                    ' number.
                    .lngStepInf = .lngStepInf And Not (gc_lngStepLoop_Temp Or gc_lngStepLoop_Humi Or gc_lngStepLoop_WallTemp Or gc_lngStepLoop_Press Or _
                        gc_lngStepLoop_TempK Or gc_lngStepLoop_HumiK Or gc_lngStepLoop_WallTempK Or gc_lngStepLoop_PressK Or gc_lngStepLoop_TempRate)

                    '終了温度・湿度・圧力・壁面温度(NASは制御無し)
                    If IsNumeric(PgmData.str_Data(i, 1)) Then
                        ' A numeric cell sets the loop bit and stores the value ×1000; for
                        ' example, "25.5" becomes 25500. Pressure goes to lngEndInf(6) and wall
                        ' temperature to lngEndInf(2).
                        .lngStepInf = .lngStepInf Or gc_lngStepLoop_Temp
                        .lngEndInf(0) = CLng(CDbl(PgmData.str_Data(i, 1)) * 1000)
                    End If
                    If IsNumeric(PgmData.str_Data(i, 2)) Then
                        .lngStepInf = .lngStepInf Or gc_lngStepLoop_Humi
                        .lngEndInf(1) = CLng(CDbl(PgmData.str_Data(i, 2)) * 1000)
                    End If
                    If IsNumeric(PgmData.str_Data(i, 3)) Then
                        .lngStepInf = .lngStepInf Or gc_lngStepLoop_Press
                        .lngEndInf(6) = CLng(CDbl(PgmData.str_Data(i, 3)) * 1000)
                    End If
                    If IsNumeric(PgmData.str_Data(i, 4)) Then
                        .lngStepInf = .lngStepInf Or gc_lngStepLoop_WallTemp
                        .lngEndInf(2) = CLng(CDbl(PgmData.str_Data(i, 4)) * 1000)
                    End If

                    '時間 "時:分:秒"
                    strTime = Split(PgmData.str_Data(i, 7), ":")
                    ' A blank or malformed cell yields fewer than three numeric parts, so the time
                    ' bit stays clear and lngTimeSec keeps its old value. "1:30:15" gives 1 ×
                    ' gc_intHourToSec + 30 × gc_intMinToSec + 15.
                    If strTime.Length = 3 AndAlso IsNumeric(strTime(0)) AndAlso IsNumeric(strTime(1)) AndAlso IsNumeric(strTime(2)) Then
                        .lngState = .lngState Or gc_lngStepState_Time
                        .lngTimeSec = CLng(strTime(0)) * gc_intHourToSec + CLng(strTime(1)) * gc_intMinToSec + CLng(strTime(2))
                    End If

                    ' ON_CR is ON_F with the rate bit.
                    If PgmData.str_Data(i, 11) = rm.getString("ON_CR") Then
                        ' Column 11 takes priority for ON_CR. Any other text in that column leaves
                        ' the temperature K and rate bits cleared.
                        .lngStepInf = .lngStepInf Or gc_lngStepLoop_TempK Or gc_lngStepLoop_TempRate
                    ElseIf PgmData.str_Data(i, 11) = rm.getString("ON_F") Then
                        .lngStepInf = .lngStepInf Or gc_lngStepLoop_TempK
                    End If
                    If PgmData.str_Data(i, 13) = rm.getString("ON_F") Then .lngStepInf = .lngStepInf Or gc_lngStepLoop_HumiK
                    If PgmData.str_Data(i, 14) = rm.getString("ON_F") Then .lngStepInf = .lngStepInf Or gc_lngStepLoop_PressK
                    If PgmData.str_Data(i, 15) = rm.getString("ON_F") Then .lngStepInf = .lngStepInf Or gc_lngStepLoop_WallTempK

                    'REF制御 (AUTO_F、またはREF毎の回数設定値をカンマ区切りで、0はOFF_F)
                    If PgmData.str_Data(i, 22) = rm.getString("AUTO_F") Then
                        ' AUTO_F selects automatic REF control and leaves the manual counts as
                        ' they were.
                        .lngRef = 0
                    ElseIf PgmData.str_Data(i, 22) <> "" Then
                        ' Any other non-empty text is read as a comma list of counts. For example,
                        ' "3,OFF_F,5" sets lngRefMan to 3, 0 and 5, and the fourth entry keeps its
                        ' old value. An empty cell changes neither lngRef nor lngRefMan.
                        .lngRef = 1
                        strRef = Split(PgmData.str_Data(i, 22), ",")
                        For j = 0 To strRef.Length - 1
                            If strRef(j) = rm.getString("OFF_F") Then
                                .lngRefMan(j) = 0
                            Else
                                .lngRefMan(j) = CLng(strRef(j))
                            End If
                        Next
                    End If

                    ' Soak ON_AIR and ON_SAMPLE are 1 and 2 in the low two bits of lngSoakTime.
                    If PgmData.str_Data(i, 19) = rm.getString("ON_SAMPLE") Then
                        ' The Soak state bit itself was cleared at 880, so only these three texts
                        ' set it again.
                        .lngState = .lngState Or gc_lngStepState_Soak
                        .lngSoakTime = (.lngSoakTime And Not 3) Or 2
                    ElseIf PgmData.str_Data(i, 19) = rm.getString("ON_AIR") Then
                        .lngState = .lngState Or gc_lngStepState_Soak
                        .lngSoakTime = (.lngSoakTime And Not 3) Or 1
                    ElseIf PgmData.str_Data(i, 19) = rm.getString("ON_F") Then
                        ' Plain ON_F sets the soak bit but keeps the low two bits of lngSoakTime
                        ' unchanged.
                        .lngState = .lngState Or gc_lngStepState_Soak
                    End If

                    'TS (the step's TS is kept only under state &H100)
                    .lngTS = TSStrToInt(PgmData.str_Data(i, 27), lngDefTS)
                    ' When the cell is read as 0, the TS state bit stays clear.
                    If .lngTS <> 0 Then .lngState = .lngState Or gc_lngStepState_TS

                    '動作選択・上限値・下限値
                    If PgmData.str_Data(i, 8) = rm.getString("ON_F") Then .lngTemp = 1 Else .lngTemp = 0
                    ' The limit cells are scaled ×1000 only when numeric; otherwise the old limits
                    ' stay.
                    If IsNumeric(PgmData.str_Data(i, 9)) Then .lngTempMax = CLng(CDbl(PgmData.str_Data(i, 9)) * 1000)
                    If IsNumeric(PgmData.str_Data(i, 10)) Then .lngTempMin = CLng(CDbl(PgmData.str_Data(i, 10)) * 1000)

                    '一時停止
                    If PgmData.str_Data(i, 20) = rm.getString("ON_F") Then .lngState = .lngState Or gc_lngStepState_Pause
                    '送風・ヒーター
                    If IsNumeric(PgmData.str_Data(i, 21)) Then .lngDummy1 = CLng(PgmData.str_Data(i, 21))
                    If IsNumeric(PgmData.str_Data(i, 23)) Then .lngDummy8 = CLng(PgmData.str_Data(i, 23))

                    '除湿・加湿 (AUTO_F = 0、OFF_F = 1と0、数値 = 1と設定値)
                    If PgmData.str_Data(i, 24) = rm.getString("AUTO_F") Then
                        ' Dehumidify uses lngDummy2 and lngDummy3, humidify uses lngDummy6 and
                        ' lngDummy7. AUTO_F gives 0 and 0, OFF_F gives 1 and 0, and a number n
                        ' gives 1 and n. Any other text leaves both fields unchanged.
                        .lngDummy2 = 0 : .lngDummy3 = 0
                    ElseIf PgmData.str_Data(i, 24) = rm.getString("OFF_F") Then
                        .lngDummy2 = 1 : .lngDummy3 = 0
                    ElseIf IsNumeric(PgmData.str_Data(i, 24)) Then
                        .lngDummy2 = 1 : .lngDummy3 = CLng(PgmData.str_Data(i, 24))
                    End If
                    If PgmData.str_Data(i, 25) = rm.getString("AUTO_F") Then
                        .lngDummy6 = 0 : .lngDummy7 = 0
                    ElseIf PgmData.str_Data(i, 25) = rm.getString("OFF_F") Then
                        .lngDummy6 = 1 : .lngDummy7 = 0
                    ElseIf IsNumeric(PgmData.str_Data(i, 25)) Then
                        .lngDummy6 = 1 : .lngDummy7 = CLng(PgmData.str_Data(i, 25))
                    End If

                    '圧力制御・ベント
                    .lngDummy4 = .lngDummy4 And Not (gc_lngPressCtrl_UsualCtrl Or gc_lngPressCtrl_AirExposure Or gc_lngPressCtrl_Vacuuming Or gc_lngPressCtrl_Inert Or gc_lngPressCtrl_Vent)
                    ' The five pressure-control bits are cleared before one is chosen. Cell text
                    ' matching none of the four localized strings leaves every mode bit clear.
                    Select Case PgmData.str_Data(i, 5)
                        Case rm.getString("USUALCTRL")
                            .lngDummy4 = .lngDummy4 Or gc_lngPressCtrl_UsualCtrl
                        Case rm.getString("AIREXPOSURE")
                            .lngDummy4 = .lngDummy4 Or gc_lngPressCtrl_AirExposure
                        Case rm.getString("VACUUMING")
                            .lngDummy4 = .lngDummy4 Or gc_lngPressCtrl_Vacuuming
                        Case rm.getString("INERT")
                            .lngDummy4 = .lngDummy4 Or gc_lngPressCtrl_Inert
                    End Select
                    ' Vent is independent of the mode, so it can combine with any mode bit.
                    If PgmData.str_Data(i, 6) = rm.getString("ON_F") Then .lngDummy4 = .lngDummy4 Or gc_lngPressCtrl_Vent

                    '繰り返し・自動排出・圧力設定値・加圧値・真空排気流調設定値
                    If IsNumeric(PgmData.str_Data(i, g_intMaxTS)) Then .lngDummy5 = CLng(PgmData.str_Data(i, g_intMaxTS))
                    ' Repeat count is taken from column g_intMaxTS, and the auto-drain flag
                    ' becomes 0 for any text other than ON_F.
                    If PgmData.str_Data(i, 26) = rm.getString("ON_F") Then .lngDummy9 = 1 Else .lngDummy9 = 0
                    ' The pressure set value, pressurize value and vacuum flow value are scaled
                    ' ×1000 only when numeric.
                    If IsNumeric(PgmData.str_Data(i, 17)) Then .lngDummy13 = CLng(CDbl(PgmData.str_Data(i, 17)) * 1000)
                    If IsNumeric(PgmData.str_Data(i, 18)) Then .lngDummy14 = CLng(CDbl(PgmData.str_Data(i, 18)) * 1000)
                    If IsNumeric(PgmData.str_Data(i, 12)) Then .lngDummy15 = CLng(CDbl(PgmData.str_Data(i, 12)) * 1000)
                End If

                ' 184 bytes: 4 numbers, 8 start and 8 end values, TS, REF and 4 REF counts, 13
                ' numbers, 12 dummy bytes and 4 numbers.
                SaveProgram_NetLong(textfile, .lngStepNo)
                ' Field order here is the record layout. Adding, removing or reordering a field
                ' changes the 184-byte size and shifts every later record.
                SaveProgram_NetLong(textfile, .lngState)
                SaveProgram_NetLong(textfile, .lngStepInf)
                SaveProgram_NetLong(textfile, .lngTimeSec)
                For j = 0 To 7
                    SaveProgram_NetLong(textfile, .lngStartInf(j))
                Next
                For j = 0 To 7
                    SaveProgram_NetLong(textfile, .lngEndInf(j))
                Next
                SaveProgram_NetLong(textfile, .lngTS)
                SaveProgram_NetLong(textfile, .lngRef)
                For j = 0 To 3
                    SaveProgram_NetLong(textfile, .lngRefMan(j))
                Next
                SaveProgram_NetLong(textfile, .lngTemp)
                SaveProgram_NetLong(textfile, .lngTempMax)
                SaveProgram_NetLong(textfile, .lngTempMin)
                SaveProgram_NetLong(textfile, .lngSoakTime)
                SaveProgram_NetLong(textfile, .lngDummy1)
                SaveProgram_NetLong(textfile, .lngDummy2)
                SaveProgram_NetLong(textfile, .lngDummy3)
                SaveProgram_NetLong(textfile, .lngDummy4)
                SaveProgram_NetLong(textfile, .lngDummy5)
                SaveProgram_NetLong(textfile, .lngDummy6)
                SaveProgram_NetLong(textfile, .lngDummy7)
                SaveProgram_NetLong(textfile, .lngDummy8)
                SaveProgram_NetLong(textfile, .lngDummy9)
                ' 12 bytes of dummy text sit between the 4-byte fields; padding and truncation
                ' follow the same LSet rule as the headers.
                bytData = System.Text.Encoding.GetEncoding(932).GetBytes(LSet(.strDummy10_12, 12))
                textfile.Write(bytData, 0, 12)
                SaveProgram_NetLong(textfile, .lngDummy13)
                SaveProgram_NetLong(textfile, .lngDummy14)
                SaveProgram_NetLong(textfile, .lngDummy15)
                SaveProgram_NetLong(textfile, .lngDummy16)
            End With
        Next

    End Sub  ''''''''''''''''' SaveProgram_DataStep ''''''''''''''''''''''''''''''''''''''

    ''' <summary>
    ''' Writes one number as 4 bytes in network (big-endian) order, as the index and step sections
    ''' store them.
    ''' </summary>
    Private Sub SaveProgram_NetLong(ByRef textfile As FileStream, ByVal lngData As Long)
        ' CInt throws OverflowException outside the Int32 range before any byte of this number is
        ' written.
        Dim bytData() As Byte = BitConverter.GetBytes(System.Net.IPAddress.HostToNetworkOrder(CInt(lngData)))
        textfile.Write(bytData, 0, 4)
    End Sub


    ''
    ''	 関数名　        ：　TSIntToStr
    ''	 機能            ：　TS設定をIntからStrへ
    ''
    ''   引数            ：　
    ''   リターン値      ：   
    ''
    ''   機能説明        ：
    ''
    ''   備考            ：
    ''
    ''
    Public Function TSIntToStr(ByVal intData As Long, ByVal blnChk As Boolean, ByVal lngTS As Long) As String
        ' Lists, comma-separated, the 1-based positions among the low g_intMaxTS bits where
        ' intData's bit equals blnChk and lngTS also has the bit set. For example, intData 5,
        ' lngTS 7 and blnChk True give "1,3", while blnChk False gives "2".
        Dim strRtn As String = ""
        Dim Count As Long
        Dim chk_buf As Long

        chk_buf = 1
        For Count = 1 To g_intMaxTS
            ' Bits that lngTS does not enable are never listed, whatever intData holds.
            If ((intData And chk_buf) = chk_buf) = blnChk AndAlso ((lngTS And chk_buf) = chk_buf) Then
                ' Each match is prefixed with a comma, so the string always starts with one extra
                ' comma.
                strRtn = strRtn & "," & Count.ToString
            End If
            ' The mask moves to the next bit each pass: 1, 2, 4 and so on up to bit g_intMaxTS −
            ' 1.
            chk_buf = chk_buf << 1
        Next

        If strRtn.Length > 0 Then
            ' Substring(1) drops the leading comma. With no matches, an empty string is returned.
            TSIntToStr = strRtn.Substring(1)
        Else
            TSIntToStr = ""
        End If

    End Function      '' TSIntToStr ''''''''''''''''''''''''''''''''
End Module
