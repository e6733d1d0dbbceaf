Option Strict Off
Option Explicit On

Imports System.Net
Imports System.Reflection
Imports VB = Microsoft.VisualBasic
Imports System.IO

Partial Public Module Module1

    ''' <summary>
    ''' DBから読み込んだ値をバイナリに変換して代入
    ''' </summary>
    ''' <param name="strFileName">ファイル名</param>
    Public Function Load_Binnay_PRG_TEMP(ByVal strFileName As String, _
            ByRef PgmData As g_StruPgmData) As enmPGREAD
        ' The stream is opened before the Try, so a missing or locked file raises to the caller
        ' instead of showing the error box below.
        Dim fs As New FileStream(strFileName, FileMode.Open, FileAccess.Read, FileShare.Read)
        ' fs.Length is a Long, but lngFileSize is an Integer. With Option Strict Off the narrowing
        ' is implicit, so a length beyond the Integer range raises an OverflowException here. That
        ' happens outside the Try, so the exception goes straight to the caller with no message
        ' box.
        Dim lngFileSize As Integer = fs.Length
        ' lngPoint is the one read cursor for the whole layout. Each field read adds that field's
        ' fixed width to it, so every later offset depends on each earlier step adding exactly the
        ' right amount.
        Dim lngPoint As Long = 0
        ' Holds the size stored inside the data. It is compared with gc_lngPGFileSize separately
        ' from the real length.
        Dim lngPGFileSize As Long
        Dim lngHeaderSize As Long
        Dim intFileVer As Integer
        ' lngCnt1 drives the arrays inside each record and the step loop. lngCnt2 is the inner
        ' index within one step.
        Dim lngCnt1 As Long
        Dim lngCnt2 As Long
        Dim lngFileKind As Long
        Dim strFileVerDummy As String

        ' Stays as the result if an exception is caught below, because the Catch block does not
        ' set a return value.
        Load_Binnay_PRG_TEMP = enmPGREAD.Other

        ' Everything from the buffer read to the final return runs inside this Try. For example, a
        ' read past the end of the buffer throws from BitConverter, lands in the Catch, and gives
        ' the result Other.
        Try
            'バイナリ読込
            Dim bin_PgDate1(lngFileSize) As Byte
            ' A VB array declared with bound lngFileSize has lngFileSize + 1 slots, so the buffer
            ' is one byte longer than the data read into it. That last slot stays zero.
            fs.Read(bin_PgDate1, 0, lngFileSize)
            ' The stream is closed as soon as the bytes are in memory. Every check and message box
            ' after this works on the array, and the data file is already released.
            fs.Close()

            'バイナリファイルサイズチェック
            If lngFileSize <> gc_lngPGFileSize Then
                ' The real length is compared before any byte is interpreted. A truncated or
                ' padded file therefore returns FileSizeErr without its stored size or version
                ' ever being looked at.
                Load_Binnay_PRG_TEMP = enmPGREAD.FileSizeErr
                Exit Function
            End If

            ' The size stored in the first four bytes must also equal gc_lngPGFileSize. The same
            ' file-size error is returned whether the stored size or the real length disagrees.
            lngPGFileSize = BitConverter.ToInt32(bin_PgDate1, lngPoint) : lngPoint = lngPoint + 4
            'FileSizeチェック
            If lngPGFileSize <> gc_lngPGFileSize Then
                ' Reached only when the real length already matched, so this exit means the first
                ' four bytes disagree with the expected size.
                Load_Binnay_PRG_TEMP = enmPGREAD.FileSizeErr
                Exit Function
            End If
            ' Bytes 4 to 7. The header size is only stored. Parsing never uses it to find where
            ' the next section starts, because every offset comes from the fixed widths added to
            ' lngPoint.
            lngHeaderSize = BitConverter.ToInt32(bin_PgDate1, lngPoint) : lngPoint = lngPoint + 4
            ' Bytes 8 and 9 hold the version as a 16-bit value, so the cursor moves by 2 here
            ' rather than 4.
            intFileVer = BitConverter.ToInt16(bin_PgDate1, lngPoint) : lngPoint = lngPoint + 2
            'ファイルバージョンチェック
            If intFileVer <> 1 Then
                ' Only version 1 is accepted. Any other value returns FileVerErr before the editor
                ' is reset.
                Load_Binnay_PRG_TEMP = enmPGREAD.FileVerErr
                Exit Function
            End If
            ' Text fields are decoded as Shift-JIS (code page 932).
            strFileVerDummy = System.Text.Encoding.GetEncoding(932).GetString(bin_PgDate1, lngPoint, 2) : lngPoint = lngPoint + 2
            ' Bytes 10 and 11 are the two-character text just above, so the kind field sits at
            ' bytes 12 to 15.
            lngFileKind = BitConverter.ToInt32(bin_PgDate1, lngPoint) : lngPoint = lngPoint + 4
            'ファイル種類チェック
            If lngFileKind <> 16 Then
                ' Only kind 16 is accepted. Data whose size and version both match but whose kind
                ' differs still stops here.
                Load_Binnay_PRG_TEMP = enmPGREAD.FileKindErr
                Exit Function
            End If
            ' Runs only after the size, version and kind checks pass. Any earlier exit leaves
            ' PgmData and the editor as they were.
            Call FrmEdit.NewPrg()
            ' Keeps the path exactly as passed in. The extension check at the end may later give
            ' this name a different extension.
            PgmData.strPgmNameFull = strFileName
            ' Starts as saved. The extension check at the end can turn it back to False.
            PgmData.blnPgmSave = True
            ' The stored size copied here is the value already known to equal gc_lngPGFileSize,
            ' because both size checks passed.
            PgmData.HedFileInf.lngFileSize = lngPGFileSize
            PgmData.HedFileInf.lngHeaderSize = lngHeaderSize
            PgmData.HedFileInf.intFileVer = intFileVer
            PgmData.HedFileInf.strFileVerDummy = strFileVerDummy
            PgmData.HedFileInf.lngFileKind = lngFileKind
            ' Bytes 16 to 31. The decode takes g_intMaxTS bytes while the cursor moves by a fixed
            ' 16, so the next field always starts at byte 32 whatever g_intMaxTS holds.
            PgmData.HedFileInf.strDummy = System.Text.Encoding.GetEncoding(932).GetString(bin_PgDate1, lngPoint, g_intMaxTS) : lngPoint = lngPoint + 16

            ' The device block runs from byte 32 to byte 127. It holds three 4-byte integers, a
            ' 4-byte text and five 16-byte texts.
            With PgmData.HedDevInf
                ' This lngType belongs to the device block. The pressure-type test used throughout
                ' the load reads HedDBInf.lngType, which is a different field.
                .lngType = BitConverter.ToInt32(bin_PgDate1, lngPoint) : lngPoint = lngPoint + 4
                .lngNo_1 = BitConverter.ToInt32(bin_PgDate1, lngPoint) : lngPoint = lngPoint + 4
                .lngNo_2 = BitConverter.ToInt32(bin_PgDate1, lngPoint) : lngPoint = lngPoint + 4
                ' Bytes 44 to 47, decoded as four characters of Shift-JIS text.
                .strDummy1 = System.Text.Encoding.GetEncoding(932).GetString(bin_PgDate1, lngPoint, 4) : lngPoint = lngPoint + 4
                ' Bytes 48 to 63. Like the other 16-byte texts here, it decodes g_intMaxTS bytes
                ' but steps the cursor by 16.
                .strDisp_SW_DS = System.Text.Encoding.GetEncoding(932).GetString(bin_PgDate1, lngPoint, g_intMaxTS) : lngPoint = lngPoint + 16
                .strTemp_SW = System.Text.Encoding.GetEncoding(932).GetString(bin_PgDate1, lngPoint, g_intMaxTS) : lngPoint = lngPoint + 16
                .strLadder_SW = System.Text.Encoding.GetEncoding(932).GetString(bin_PgDate1, lngPoint, g_intMaxTS) : lngPoint = lngPoint + 16
                .strDisp_SW_DD = System.Text.Encoding.GetEncoding(932).GetString(bin_PgDate1, lngPoint, g_intMaxTS) : lngPoint = lngPoint + 16
                ' After this text the cursor stands at byte 128, where the database block begins.
                .strDummy2 = System.Text.Encoding.GetEncoding(932).GetString(bin_PgDate1, lngPoint, g_intMaxTS) : lngPoint = lngPoint + 16
            End With

            ' The database block starts at byte 128. lngPtnMax is at 128, lngPrgDataType at 144,
            ' the 12-byte text at 148, and the temperature limits at 160 and 164.
            With PgmData.HedDBInf
                ' lngPtnMax is the upper bound used further on to check the end pattern number.
                .lngPtnMax = BitConverter.ToInt32(bin_PgDate1, lngPoint) : lngPoint = lngPoint + 4
                .lngStepMax = BitConverter.ToInt32(bin_PgDate1, lngPoint) : lngPoint = lngPoint + 4
                ' lngIdxSize and lngStepSize are stored as read. The step records below are still
                ' read at their fixed width.
                .lngIdxSize = BitConverter.ToInt32(bin_PgDate1, lngPoint) : lngPoint = lngPoint + 4
                .lngStepSize = BitConverter.ToInt32(bin_PgDate1, lngPoint) : lngPoint = lngPoint + 4
                ' Decides at the end whether the editor gets fixed default limits (value 1) or the
                ' limits from this header (any other value).
                .lngPrgDataType = BitConverter.ToInt32(bin_PgDate1, lngPoint) : lngPoint = lngPoint + 4
                .strDummy1 = System.Text.Encoding.GetEncoding(932).GetString(bin_PgDate1, lngPoint, 12) : lngPoint = lngPoint + 12
                ' Temperature limits are stored in thousandths of the display unit, so -100000 and
                ' 800000 show as -100 and 800. Each end is clamped first. If the pair is then
                ' reversed or less than 10000 apart, both ends reset to the defaults. Example:
                ' 50000 and 55000 are only 5000 apart, so they become -100000 and 800000.
                .lngTempMin = BitConverter.ToInt32(bin_PgDate1, lngPoint) : lngPoint = lngPoint + 4
                ' Bytes 164 to 167, read before either temperature limit is checked.
                .lngTempMax = BitConverter.ToInt32(bin_PgDate1, lngPoint) : lngPoint = lngPoint + 4
                'チェック 温度
                If .lngTempMin < -100000 Then
                    ' Each correction shows its own modal warning built from resource strings, and
                    ' loading waits until the box is closed. One damaged record can therefore
                    ' raise several boxes in a row.
                    MessageBox.Show(MsgStrAdjustment(rm.getString("READ_TEMP") & " " & rm.getString("LOWER") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    .lngTempMin = -100000
                End If
                If .lngTempMax > 800000 Then
                    MessageBox.Show(MsgStrAdjustment(rm.getString("READ_TEMP") & " " & rm.getString("UPPER") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    .lngTempMax = 800000
                End If
                ' The reversed test runs after both clamps. Example: min 900000 and max 900000.
                ' Max is first cut to 800000 with one box. Then 800000 < 900000 resets both to
                ' -100000 and 800000 with a second box, and the span test passes.
                If .lngTempMax < .lngTempMin Then
                    MessageBox.Show(MsgStrAdjustment(rm.getString("READ_TEMP") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    .lngTempMin = -100000
                    .lngTempMax = 800000
                End If
                ' Runs last, so after a reset the defaults span 900000 and this test cannot fire
                ' again for the same pair.
                If .lngTempMax - .lngTempMin < 10000 Then
                    MessageBox.Show(MsgStrAdjustment(rm.getString("READ_TEMP") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    .lngTempMin = -100000
                    .lngTempMax = 800000
                End If

                ' The humidity limits at bytes 168 to 175 are only read here. Their checks wait
                ' until lngType is known, because the pressure type skips them.
                .lngHumiMin = BitConverter.ToInt32(bin_PgDate1, lngPoint) : lngPoint = lngPoint + 4
                .lngHumiMax = BitConverter.ToInt32(bin_PgDate1, lngPoint) : lngPoint = lngPoint + 4
                ' Eight integers at bytes 176 to 207, stored without any check.
                For lngCnt1 = 0 To 7
                    .lngData1(lngCnt1) = BitConverter.ToInt32(bin_PgDate1, lngPoint) : lngPoint = lngPoint + 4
                Next lngCnt1
                ' The pressure limits at bytes 208 to 215 are checked later, and only for the
                ' pressure type.
                .lngPressMin = BitConverter.ToInt32(bin_PgDate1, lngPoint) : lngPoint = lngPoint + 4
                .lngPressMax = BitConverter.ToInt32(bin_PgDate1, lngPoint) : lngPoint = lngPoint + 4
                ' Two integers at bytes 216 to 223, stored as read.
                For lngCnt1 = 0 To 1
                    .lngData2(lngCnt1) = BitConverter.ToInt32(bin_PgDate1, lngPoint) : lngPoint = lngPoint + 4
                Next lngCnt1
                ' The warning temperature limits follow the same rules as the temperature limits,
                ' with defaults 10000 wider on each side (-110000 and 810000).
                .lngWarnTempMin = BitConverter.ToInt32(bin_PgDate1, lngPoint) : lngPoint = lngPoint + 4
                ' The warning temperature limits sit at bytes 224 to 231. They are checked before
                ' the time fields are even read.
                .lngWarnTempMax = BitConverter.ToInt32(bin_PgDate1, lngPoint) : lngPoint = lngPoint + 4
                'チェック 警報温度
                If .lngWarnTempMin < -110000 Then
                    MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WARNTEMP") & " " & rm.getString("LOWER") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    .lngWarnTempMin = -110000
                End If
                If .lngWarnTempMax > 810000 Then
                    MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WARNTEMP") & " " & rm.getString("UPPER") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    .lngWarnTempMax = 810000
                End If
                ' Example: warning min 500000 and max 400000 are both inside the clamps, so no
                ' clamp box appears. The reversed test then resets them to -110000 and 810000.
                If .lngWarnTempMax < .lngWarnTempMin Then
                    MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WARNTEMP") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    .lngWarnTempMin = -110000
                    .lngWarnTempMax = 810000
                End If
                If .lngWarnTempMax - .lngWarnTempMin < 10000 Then
                    MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WARNTEMP") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    .lngWarnTempMin = -110000
                    .lngWarnTempMax = 810000
                End If

                ' The warning humidity limits at bytes 232 to 239 are checked only once the type
                ' is known, like the plain humidity limits.
                .lngWarnHumiMin = BitConverter.ToInt32(bin_PgDate1, lngPoint) : lngPoint = lngPoint + 4
                .lngWarnHumiMax = BitConverter.ToInt32(bin_PgDate1, lngPoint) : lngPoint = lngPoint + 4
                ' Eight integers at bytes 240 to 271, stored as read.
                For lngCnt1 = 0 To 7
                    .lngWarn1(lngCnt1) = BitConverter.ToInt32(bin_PgDate1, lngPoint) : lngPoint = lngPoint + 4
                Next lngCnt1
                ' The warning pressure limits at bytes 272 to 279 are checked only in the
                ' pressure-type branch.
                .lngWarnPressMin = BitConverter.ToInt32(bin_PgDate1, lngPoint) : lngPoint = lngPoint + 4
                .lngWarnPressMax = BitConverter.ToInt32(bin_PgDate1, lngPoint) : lngPoint = lngPoint + 4
                ' Two integers at bytes 280 to 287, stored as read.
                For lngCnt1 = 0 To 1
                    .lngWarn2(lngCnt1) = BitConverter.ToInt32(bin_PgDate1, lngPoint) : lngPoint = lngPoint + 4
                Next lngCnt1
                ' Time limits are clamped to 0 and gc_lngTimeMax, and a reversed pair resets both.
                ' Unlike temperature, there is no minimum span.
                .lngTimeMin = BitConverter.ToInt32(bin_PgDate1, lngPoint) : lngPoint = lngPoint + 4
                ' The time limits at bytes 288 to 295, in seconds.
                .lngTimeMax = BitConverter.ToInt32(bin_PgDate1, lngPoint) : lngPoint = lngPoint + 4
                'チェック ステップ時間
                If .lngTimeMin < 0 Then
                    MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_TIME_ERR2") & " " & rm.getString("LOWER") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    .lngTimeMin = 0
                End If
                If .lngTimeMax > gc_lngTimeMax Then
                    MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_TIME_ERR2") & " " & rm.getString("UPPER") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    .lngTimeMax = gc_lngTimeMax
                End If
                ' Example: min 5000 and max 3000 pass both clamps. The reversed test then resets
                ' them to 0 and gc_lngTimeMax.
                If .lngTimeMax < .lngTimeMin Then
                    MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_TIME_ERR2") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    .lngTimeMin = 0
                    .lngTimeMax = gc_lngTimeMax
                End If
                'チェック
                .lngTimeMax_Hour = .lngTimeMax \ 3600
                ' The hour split is done on the line above: 7384 seconds gives hour 2 with 184
                ' left over. That remainder is split here into minutes and seconds using
                ' gc_lngStartHumiDef as the divisor.
                .lngTimeMax_Min = (.lngTimeMax Mod 3600) \ gc_lngStartHumiDef
                ' By this point the minimum is at least 0 and the maximum is not below it. The
                ' integer division and Mod here therefore never see a negative time.
                .lngTimeMax_Sec = (.lngTimeMax Mod 3600) Mod gc_lngStartHumiDef
                ' The same split for the minimum. These fields only feed display, and lngTimeMin
                ' itself stays in seconds.
                .lngTimeMin_Hour = .lngTimeMin \ 3600
                .lngTimeMin_Min = (.lngTimeMin Mod 3600) \ gc_lngStartHumiDef
                .lngTimeMin_Sec = (.lngTimeMin Mod 3600) Mod gc_lngStartHumiDef

                ' One "0" per digit of the largest hour count, so hour text in the step table has
                ' a fixed width. Example: a maximum of 999 hours gives "000", and 5 hours then
                ' shows as "005".
                .strFormatMax = ""
                ' ToString of the hour count gives its digit count. An hour count of 0 still gives
                ' "0", so the format always has at least one digit.
                For lngCnt1 = 0 To (PgmData.HedDBInf.lngTimeMax_Hour.ToString.Length - 1)
                    .strFormatMax = .strFormatMax & "0"
                Next lngCnt1

                ' lngDefSet at byte 296 is read here, before the refrigerator-count and
                ' humidity-span checks further on, because both of those test its bits.
                .lngDefSet = BitConverter.ToInt32(bin_PgDate1, lngPoint) : lngPoint = lngPoint + 4
                ' The header lngTS at byte 300 is later passed to TSIntToStr as the mask, both for
                ' the step table and for the editor defaults.
                .lngTS = BitConverter.ToInt32(bin_PgDate1, lngPoint) : lngPoint = lngPoint + 4
                ' Each control limit is clamped separately. A reversed pair resets to its
                ' defaults: refrigerator 0 to 3, heater 0 to 2, wind 1 to 4. An upper bound over
                ' 10 resets to that default maximum, not to 10. A negative wind minimum becomes 1,
                ' not 0.
                .lngRefMin = BitConverter.ToInt32(bin_PgDate1, lngPoint) : lngPoint = lngPoint + 4
                ' The six refrigerator, heater and wind limits occupy bytes 304 to 327. All six
                ' are read before any of them is checked.
                .lngRefMax = BitConverter.ToInt32(bin_PgDate1, lngPoint) : lngPoint = lngPoint + 4
                .lngHeaterMin = BitConverter.ToInt32(bin_PgDate1, lngPoint) : lngPoint = lngPoint + 4
                .lngHeaterMax = BitConverter.ToInt32(bin_PgDate1, lngPoint) : lngPoint = lngPoint + 4
                .lngWindMin = BitConverter.ToInt32(bin_PgDate1, lngPoint) : lngPoint = lngPoint + 4
                .lngWindMax = BitConverter.ToInt32(bin_PgDate1, lngPoint) : lngPoint = lngPoint + 4
                'チェック 制御パラメータ
                If .lngRefMin < 0 Then
                    MessageBox.Show(MsgStrAdjustment(rm.getString("READ_REF") & " " & rm.getString("LOWER") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    .lngRefMin = 0
                End If
                If .lngRefMax > 10 Then
                    MessageBox.Show(MsgStrAdjustment(rm.getString("READ_REF") & " " & rm.getString("UPPER") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    ' Example: min 5 and max 12. Max first becomes 3. Then 3 < 5 resets the pair
                    ' to 0 and 3, giving two boxes.
                    .lngRefMax = 3
                End If
                If .lngRefMax < .lngRefMin Then
                    MessageBox.Show(MsgStrAdjustment(rm.getString("READ_REF") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    .lngRefMin = 0
                    .lngRefMax = 3
                End If
                If .lngHeaterMin < 0 Then
                    MessageBox.Show(MsgStrAdjustment(rm.getString("READ_HEATER") & " " & rm.getString("LOWER") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    .lngHeaterMin = 0
                End If
                If .lngHeaterMax > 10 Then
                    MessageBox.Show(MsgStrAdjustment(rm.getString("READ_HEATER") & " " & rm.getString("UPPER") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    ' A heater maximum over 10 becomes 2, which is also the reset value for a
                    ' reversed heater pair.
                    .lngHeaterMax = 2
                End If
                If .lngHeaterMax < .lngHeaterMin Then
                    MessageBox.Show(MsgStrAdjustment(rm.getString("READ_HEATER") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    .lngHeaterMin = 0
                    .lngHeaterMax = 2
                End If
                If .lngWindMin < 0 Then
                    MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WIND") & " " & rm.getString("LOWER") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    ' Example: min -1 and max 0. Min becomes 1, then 0 < 1 resets the pair to 1
                    ' and 4.
                    .lngWindMin = 1
                End If
                If .lngWindMax > 10 Then
                    MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WIND") & " " & rm.getString("UPPER") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    .lngWindMax = 4
                End If
                If .lngWindMax < .lngWindMin Then
                    MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WIND") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    .lngWindMin = 1
                    .lngWindMax = 4
                End If
                ' The dehumidifier limits are at bytes 328 to 335 and the sub-humidifier limits at
                ' 336 to 343.
                .lngDehuMin = BitConverter.ToInt32(bin_PgDate1, lngPoint) : lngPoint = lngPoint + 4
                .lngDehuMax = BitConverter.ToInt32(bin_PgDate1, lngPoint) : lngPoint = lngPoint + 4
                .lngSubHuMin = BitConverter.ToInt32(bin_PgDate1, lngPoint) : lngPoint = lngPoint + 4
                .lngSubHuMax = BitConverter.ToInt32(bin_PgDate1, lngPoint) : lngPoint = lngPoint + 4

                ' lngRefCnt at byte 344 is read before the dehumidifier checks. Only the cursor
                ' order matters here, since the checks work on fields already in memory.
                .lngRefCnt = BitConverter.ToInt32(bin_PgDate1, lngPoint) : lngPoint = lngPoint + 4
                ' The dehumidifier limits default to 0 to 3 and the sub-humidifier limits to 0 to
                ' 8, with the same clamp-then-reset order as the other control limits.
                If .lngDehuMin < 0 Then
                    MessageBox.Show(MsgStrAdjustment(rm.getString("READ_DEHU") & " " & rm.getString("LOWER") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    .lngDehuMin = 0
                End If
                If .lngDehuMax > 10 Then
                    MessageBox.Show(MsgStrAdjustment(rm.getString("READ_DEHU") & " " & rm.getString("UPPER") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    ' A dehumidifier maximum over 10 becomes 3.
                    .lngDehuMax = 3
                End If
                If .lngDehuMax < .lngDehuMin Then
                    MessageBox.Show(MsgStrAdjustment(rm.getString("READ_DEHU") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    .lngDehuMin = 0
                    .lngDehuMax = 3
                End If
                If .lngSubHuMin < 0 Then
                    MessageBox.Show(MsgStrAdjustment(rm.getString("READ_SUBHU") & " " & rm.getString("LOWER") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    .lngSubHuMin = 0
                End If
                If .lngSubHuMax > 10 Then
                    MessageBox.Show(MsgStrAdjustment(rm.getString("READ_SUBHU") & " " & rm.getString("UPPER") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    ' A sub-humidifier maximum over 10 becomes 8.
                    .lngSubHuMax = 8
                End If
                If .lngSubHuMax < .lngSubHuMin Then
                    MessageBox.Show(MsgStrAdjustment(rm.getString("READ_SUBHU") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    .lngSubHuMin = 0
                    .lngSubHuMax = 8
                End If
                ' lngRefCnt is kept within 0 to 4. It sets how many manual refrigerator values are
                ' listed in column 22 of the step table.
                If .lngRefCnt < 0 Then
                    MessageBox.Show(MsgStrAdjustment(rm.getString("READ_REFCNT") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    ' Unlike the pair checks, the count is clamped to the nearer end: -2 becomes 0
                    ' and 9 becomes 4.
                    .lngRefCnt = 0
                End If
                If .lngRefCnt > 4 Then
                    MessageBox.Show(MsgStrAdjustment(rm.getString("READ_REFCNT") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    .lngRefCnt = 4
                End If
                ' When bit 2 of lngDefSet is on, the count is raised to at least 1. The same bit
                ' turns on lngRef further below, and the count keeps at least one manual value
                ' listed.
                If PgmData.HedDBInf.lngRefCnt = 0 AndAlso _
                   (PgmData.HedDBInf.lngDefSet And 2) = 2 Then
                    PgmData.HedDBInf.lngRefCnt = 1
                End If

                ' Bytes 348 to 359 hold lngTimeFormat, lngType and lngTypeDet. lngTimeFormat is
                ' stored as read.
                .lngTimeFormat = BitConverter.ToInt32(bin_PgDate1, lngPoint) : lngPoint = lngPoint + 4
                ' lngType and lngTypeDet decide, for the rest of the load, which fields are
                ' checked and how the table text and editor options are set. That is why the
                ' pressure and humidity limits read much earlier are checked only after this
                ' point.
                .lngType = BitConverter.ToInt32(bin_PgDate1, lngPoint) : lngPoint = lngPoint + 4
                .lngTypeDet = BitConverter.ToInt32(bin_PgDate1, lngPoint) : lngPoint = lngPoint + 4
                ' The pressure type (lngType 1 with lngTypeDet 0) checks the pressure and warning
                ' pressure limits. Every other type checks the humidity limits and the time
                ' rounding instead. Fields of the branch that is not taken are kept as read.
                ' GetPressMax is multiplied by 1000 to compare it with the stored thousandths.
                If PgmData.HedDBInf.lngType = 1 And PgmData.HedDBInf.lngTypeDet = 0 Then
                    'チェック 圧力
                    If .lngPressMin < 0 Then
                        MessageBox.Show(MsgStrAdjustment(rm.getString("READ_PRESS") & " " & rm.getString("LOWER") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        .lngPressMin = 0
                    End If
                    ' The bound scales with GetPressMax. For example, if GetPressMax returned 200,
                    ' a stored maximum above 200000 would be cut to 200000.
                    If .lngPressMax > GetPressMax() * 1000 Then
                        MessageBox.Show(MsgStrAdjustment(rm.getString("READ_PRESS") & " " & rm.getString("UPPER") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        .lngPressMax = GetPressMax() * 1000
                    End If
                    If .lngPressMax < .lngPressMin Then
                        MessageBox.Show(MsgStrAdjustment(rm.getString("READ_PRESS") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        .lngPressMin = 0
                        .lngPressMax = GetPressMax() * 1000
                    End If
                    ' As with temperature, the span test runs last. A pair narrower than 10000
                    ' returns to 0 and the scaled maximum.
                    If .lngPressMax - .lngPressMin < 10000 Then
                        MessageBox.Show(MsgStrAdjustment(rm.getString("READ_PRESS") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        .lngPressMin = 0
                        .lngPressMax = GetPressMax() * 1000
                    End If
                    If .lngWarnPressMin < 0 Then
                        MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WARNPRESS") & " " & rm.getString("LOWER") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        ' A warning pressure minimum below 0 becomes 0.
                        .lngWarnPressMin = 0
                    End If
                    If .lngWarnPressMax > GetWarnPressMax() * 1000 Then
                        MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WARNPRESS") & " " & rm.getString("UPPER") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        .lngWarnPressMax = GetPressMax() * 1000
                    End If
                    If .lngWarnPressMax < .lngWarnPressMin Then
                        MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WARNPRESS") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        .lngWarnPressMin = 0
                        .lngWarnPressMax = GetPressMax() * 1000
                    End If
                    If .lngWarnPressMax - .lngWarnPressMin < 10000 Then
                        MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WARNPRESS") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        .lngWarnPressMin = 0
                        .lngWarnPressMax = GetPressMax() * 1000
                    End If
                Else
                    'チェック 湿度
                    If .lngHumiMin < 0 Then
                        MessageBox.Show(MsgStrAdjustment(rm.getString("READ_HUMI") & " " & rm.getString("LOWER") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        .lngHumiMin = 0
                    End If
                    ' A stored 100000 stands for 100 in display units, the top of the humidity
                    ' scale.
                    If .lngHumiMax > 100000 Then
                        MessageBox.Show(MsgStrAdjustment(rm.getString("READ_HUMI") & " " & rm.getString("UPPER") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        .lngHumiMax = 100000
                    End If
                    If .lngHumiMax < .lngHumiMin Then
                        MessageBox.Show(MsgStrAdjustment(rm.getString("READ_HUMI") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        .lngHumiMin = 0
                        .lngHumiMax = 100000
                    End If
                    If .lngHumiMax - .lngHumiMin < 10000 Then
                        ' A humidity span under 10000 always resets to 0 to 100000, but the
                        ' message appears only when bit 1 of lngDefSet is on. The same bit sets
                        ' lngHumi further below.
                        If (.lngDefSet And 1) = 1 Then
                            MessageBox.Show(MsgStrAdjustment(rm.getString("READ_HUMI") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                        .lngHumiMin = 0
                        .lngHumiMax = 100000
                    End If
                    If .lngWarnHumiMin < 0 Then
                        MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WARNHUMI") & " " & rm.getString("LOWER") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        .lngWarnHumiMin = 0
                    End If
                    If .lngWarnHumiMax > 100000 Then
                        MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WARNHUMI") & " " & rm.getString("UPPER") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        .lngWarnHumiMax = 100000
                    End If
                    If .lngWarnHumiMax < .lngWarnHumiMin Then
                        MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WARNHUMI") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        .lngWarnHumiMin = 0
                        .lngWarnHumiMax = 100000
                    End If
                    If .lngWarnHumiMax - .lngWarnHumiMin < 10000 Then
                        ' Same rule as the plain humidity span: with bit 1 of lngDefSet off, the
                        ' reset still happens but without a message.
                        If (.lngDefSet And 1) = 1 Then
                            MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WARNHUMI") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                        .lngWarnHumiMin = 0
                        .lngWarnHumiMax = 100000
                    End If
                    ' For types other than pressure, the minimum time is shown in whole minutes
                    ' with leftover seconds rounded up. The maximum time just drops its seconds.
                    If .lngTimeMin - (.lngTimeMin_Hour * 3600) - (.lngTimeMin_Min * gc_lngStartHumiDef) > 0 Then
                        ' Only the display minute of the minimum changes. lngTimeMin keeps its
                        ' value in seconds, and the step times below are clamped against the
                        ' unrounded limits.
                        .lngTimeMin_Min += 1
                    End If
                    ' Both second fields are cleared for these types, so the limits show as hours
                    ' and minutes only.
                    .lngTimeMin_Sec = 0
                    .lngTimeMax_Sec = 0
                End If
                ' The five fields at bytes 360 to 379 are stored as read. Whether they take effect
                ' depends on bit 1 of lngFuncCheck just below.
                .lngWarnMax = BitConverter.ToInt32(bin_PgDate1, lngPoint) : lngPoint = lngPoint + 4
                .lngWarnMin = BitConverter.ToInt32(bin_PgDate1, lngPoint) : lngPoint = lngPoint + 4
                .lngWarnDevMax = BitConverter.ToInt32(bin_PgDate1, lngPoint) : lngPoint = lngPoint + 4
                .lngWarnDevMin = BitConverter.ToInt32(bin_PgDate1, lngPoint) : lngPoint = lngPoint + 4
                .lngFuncCheck = BitConverter.ToInt32(bin_PgDate1, lngPoint) : lngPoint = lngPoint + 4
                ' The resolution bits pick the decimal places. For temperature, bit 1 gives one
                ' place and bit 2 gives two; for humidity, bit 16 gives one and bit 32 gives two.
                ' The lower bit wins if both are set. The default of 1 gives "#0.0" for
                ' temperature and "#0" for humidity.
                .lngSetResolu = BitConverter.ToInt32(bin_PgDate1, lngPoint) : lngPoint = lngPoint + 4

                ' When bit 1 of lngFuncCheck is set, the file's own warning masks and resolution
                ' are used. Otherwise, fixed defaults are chosen by type.
                Dim lngWarnMax As Long
                Dim lngWarnMin As Long
                Dim lngWarnDevMax As Long
                Dim lngWarnDevMin As Long
                Dim lngSetResolu As Long
                '上位設定があるバージョンの場合は、上位の値を採用
                If (.lngFuncCheck And 1) = 1 Then
                    ' The header fields keep what was read in both branches. Only these local
                    ' copies decide the flag arrays and the number formats.
                    lngWarnMax = .lngWarnMax
                    lngWarnMin = .lngWarnMin
                    lngWarnDevMax = .lngWarnDevMax
                    lngWarnDevMin = .lngWarnDevMin
                    lngSetResolu = .lngSetResolu
                Else
                    If PgmData.HedDBInf.lngType = 1 And PgmData.HedDBInf.lngTypeDet = 0 Then
                        ' Pressure-type defaults: 1 flags only the temperature upper warning, 0
                        ' flags no lower warning, and 65 flags temperature and pressure for both
                        ' deviations.
                        lngWarnMax = 1
                        lngWarnMin = 0
                        lngWarnDevMax = 65
                        lngWarnDevMin = 65
                    Else
                        ' Defaults for other types: 3 flags temperature and humidity for the upper
                        ' and lower warnings, 1 flags only the temperature upper deviation, and 0
                        ' flags no lower deviation.
                        lngWarnMax = 3
                        lngWarnMin = 3
                        lngWarnDevMax = 1
                        lngWarnDevMin = 0
                    End If
                    ' A resolution of 1 selects one temperature decimal and no humidity decimals.
                    lngSetResolu = 1
                End If
                'ステップデータ保持用
                .blnWarnMax(0) = ((lngWarnMax And 1) <> 0)
                ' Mask bits 1, 2, 4 and 64 map to indices 0, 1, 2 and 6, the same indices the
                ' start and warning arrays below use for temperature, humidity, wall temperature
                ' and pressure. Example: the pressure-type default of 65 for lngWarnDevMax is 64 +
                ' 1, so indices 0 and 6 become True. The other indices are not written here.
                .blnWarnMin(0) = ((lngWarnMin And 1) <> 0)
                .blnWarnDevMax(0) = ((lngWarnDevMax And 1) <> 0)
                .blnWarnDevMin(0) = ((lngWarnDevMin And 1) <> 0)
                .blnWarnMax(1) = ((lngWarnMax And 2) <> 0)
                .blnWarnMin(1) = ((lngWarnMin And 2) <> 0)
                .blnWarnDevMax(1) = ((lngWarnDevMax And 2) <> 0)
                .blnWarnDevMin(1) = ((lngWarnDevMin And 2) <> 0)
                .blnWarnMax(2) = ((lngWarnMax And 4) <> 0)
                .blnWarnMin(2) = ((lngWarnMin And 4) <> 0)
                .blnWarnDevMax(2) = ((lngWarnDevMax And 4) <> 0)
                .blnWarnDevMin(2) = ((lngWarnDevMin And 4) <> 0)
                .blnWarnMax(6) = ((lngWarnMax And 64) <> 0)
                .blnWarnMin(6) = ((lngWarnMin And 64) <> 0)
                .blnWarnDevMax(6) = ((lngWarnDevMax And 64) <> 0)
                .blnWarnDevMin(6) = ((lngWarnDevMin And 64) <> 0)
                'チェック 設定分解能
                If (lngSetResolu And 1) = 1 Then
                    ' lngTempFormat holds the decimal count that is passed to GetRoundDownVal
                    ' together with the matching format text.
                    .lngTempFormat = 1
                    .strTempFormat = "#0.0"
                ElseIf (lngSetResolu And 2) = 2 Then
                    .lngTempFormat = 2
                    .strTempFormat = "#0.00"
                Else
                    .lngTempFormat = 0
                    .strTempFormat = "#0"
                End If
                ' Example: lngSetResolu 17 (16 + 1) gives "#0.0" for both temperature and
                ' humidity.
                If (lngSetResolu And 16) = 16 Then
                    .lngHumiFormat = 1
                    .strHumiFormat = "#0.0"
                ElseIf (lngSetResolu And 32) = 32 Then
                    .lngHumiFormat = 2
                    .strHumiFormat = "#0.00"
                Else
                    .lngHumiFormat = 0
                    .strHumiFormat = "#0"
                End If
                ' Pressure decimals follow the bits held in gc_lngSetResolu_PressOne and
                ' gc_lngSetResolu_PressTwo, tested in that order.
                If (lngSetResolu And gc_lngSetResolu_PressOne) = gc_lngSetResolu_PressOne Then
                    .lngPressFormat = 1
                    .strPressFormat = "#0.0"
                ElseIf (lngSetResolu And gc_lngSetResolu_PressTwo) = gc_lngSetResolu_PressTwo Then
                    .lngPressFormat = 2
                    .strPressFormat = "#0.00"
                Else
                    .lngPressFormat = 0
                    .strPressFormat = "#0"
                End If
                ' Decodes 120 bytes starting at byte 384, while the cursor moves by
                ' gc_lngHeadDBDumSize2. The big-endian block therefore starts at byte 384 plus
                ' that constant.
                .strDummy2 = System.Text.Encoding.GetEncoding(932).GetString(bin_PgDate1, lngPoint, 120) : lngPoint = lngPoint + gc_lngHeadDBDumSize2
            End With
            '温度範囲保存用
            Dim dbl_DspTempMin As Double = PgmData.HedDBInf.lngTempMin / 1000
            ' Display ranges start at the header limits divided by 1000. Each start value or step
            ' value that counts is then used to raise the Min variable and lower the Max variable,
            ' so after the steps Min holds the largest value and Max the smallest.
            Dim dbl_DspTempMax As Double = PgmData.HedDBInf.lngTempMax / 1000
            ' The pressure limits are turned into display units the same way, so 1013000 becomes
            ' 1013.0.
            Dim dbl_DspPressMin As Double = PgmData.HedDBInf.lngPressMin / 1000
            Dim dbl_DspPressMax As Double = PgmData.HedDBInf.lngPressMax / 1000
            With PgmData.DataIdxInf
                ' From here on every integer is read with IPAddress.NetworkToHostOrder, so this
                ' part of the file is big-endian. The header fields above go through BitConverter
                ' alone and are taken in the machine's own byte order. Keep that split when moving
                ' fields between sections.
                .lngPgmNo = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bin_PgDate1, lngPoint)) : lngPoint = lngPoint + 4
                ' lngStepNum limits which step slots get table text. It does not change how many
                ' slots are read.
                .lngStepNum = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bin_PgDate1, lngPoint)) : lngPoint = lngPoint + 4
                ' The index state carries the counter switches and the start flags. Both are
                ' decoded from this one value further on.
                .lngState = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bin_PgDate1, lngPoint)) : lngPoint = lngPoint + 4
                ' A set bit means the count is off: bit 4 clears Count(0).lngCountSet and bit 8
                ' clears Count(1).lngCountSet.
                If (.lngState And 4) = 4 Then
                    ' Example: a state of 12 (4 + 8) turns both counters off.
                    .Count(0).lngCountSet = 0
                Else
                    .Count(0).lngCountSet = 1
                End If
                If (.lngState And 8) = 8 Then
                    .Count(1).lngCountSet = 0
                Else
                    .Count(1).lngCountSet = 1
                End If
                ' Eight lower warning values are read. Only indices 0, 1, 2 and 6 are checked; the
                ' rest are stored as read.
                For lngCnt1 = 0 To 7
                    .lngWarnMin(lngCnt1) = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bin_PgDate1, lngPoint)) : lngPoint = lngPoint + 4
                    If lngCnt1 = 0 Then
                        '温度
                        '予備欄にデータが入っている場合があるためバグ対応
                        If PgmData.HedDBInf.lngType <> 1 Or PgmData.HedDBInf.lngTypeDet <> 0 Then
                            ' Example: limits -110000 to 810000 and a value of 900000. The value
                            ' fails and becomes -110000, the lower limit, even though it was too
                            ' high.
                            If .lngWarnMin(lngCnt1) < PgmData.HedDBInf.lngWarnTempMin Or _
                                .lngWarnMin(lngCnt1) > PgmData.HedDBInf.lngWarnTempMax Then
                                MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WARNTEMPABS") & " " & rm.getString("LOWER") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                .lngWarnMin(lngCnt1) = PgmData.HedDBInf.lngWarnTempMin
                            End If
                        End If
                    ElseIf lngCnt1 = 1 Then
                        '湿度
                        If PgmData.HedDBInf.lngType <> 1 Or PgmData.HedDBInf.lngTypeDet <> 0 Then
                            If .lngWarnMin(lngCnt1) < PgmData.HedDBInf.lngWarnHumiMin Or _
                                .lngWarnMin(lngCnt1) > PgmData.HedDBInf.lngWarnHumiMax Then
                                MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WARNHUMIABS") & " " & rm.getString("LOWER") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                ' An out-of-range lower humidity warning becomes the header's
                                ' warning humidity minimum.
                                .lngWarnMin(lngCnt1) = PgmData.HedDBInf.lngWarnHumiMin
                            End If
                        End If
                    ElseIf lngCnt1 = 2 Then
                        '壁面
                        If PgmData.HedDBInf.lngType <> 1 Or PgmData.HedDBInf.lngTypeDet <> 0 Then
                            ' The wall temperature limits are not among the header fields read
                            ' above. This comparison therefore uses whatever PgmData.HedDBInf
                            ' already holds for them.
                            If .lngWarnMin(lngCnt1) < PgmData.HedDBInf.lngWarnWallTempMin Or _
                                .lngWarnMin(lngCnt1) > PgmData.HedDBInf.lngWarnWallTempMax Then
                                MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WARNWALLTEMPABS") & " " & rm.getString("LOWER") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                .lngWarnMin(lngCnt1) = PgmData.HedDBInf.lngWarnWallTempMin
                            End If
                        End If
                    ElseIf lngCnt1 = 6 Then
                        '圧力
                        If PgmData.HedDBInf.lngType <> 1 Or PgmData.HedDBInf.lngTypeDet <> 0 Then
                            If .lngWarnMin(lngCnt1) < PgmData.HedDBInf.lngWarnPressMin Or _
                                .lngWarnMin(lngCnt1) > PgmData.HedDBInf.lngWarnPressMax Then
                                MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WARNPRESSABS") & " " & rm.getString("LOWER") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                .lngWarnMin(lngCnt1) = PgmData.HedDBInf.lngWarnPressMin
                            End If
                        End If
                    End If
                Next lngCnt1
                ' Eight upper warning values are read right after the lower ones, with the same
                ' four indices checked.
                For lngCnt1 = 0 To 7
                    .lngWarnMax(lngCnt1) = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bin_PgDate1, lngPoint)) : lngPoint = lngPoint + 4
                    If lngCnt1 = 0 Then
                        ' Unlike the other channels, the upper temperature warning is checked for
                        ' every type. An out-of-range value becomes the header's warning maximum.
                        If .lngWarnMax(lngCnt1) < PgmData.HedDBInf.lngWarnTempMin Or _
                            .lngWarnMax(lngCnt1) > PgmData.HedDBInf.lngWarnTempMax Then
                            MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WARNTEMPABS") & " " & rm.getString("UPPER") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            ' Example: -200000 with limits -110000 to 810000 fails and becomes
                            ' 810000, the upper limit.
                            .lngWarnMax(lngCnt1) = PgmData.HedDBInf.lngWarnTempMax
                        End If
                    ElseIf lngCnt1 = 1 Then
                        If PgmData.HedDBInf.lngType <> 1 Or PgmData.HedDBInf.lngTypeDet <> 0 Then
                            If .lngWarnMax(lngCnt1) < PgmData.HedDBInf.lngWarnHumiMin Or _
                                .lngWarnMax(lngCnt1) > PgmData.HedDBInf.lngWarnHumiMax Then
                                MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WARNHUMIABS") & " " & rm.getString("UPPER") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                .lngWarnMax(lngCnt1) = PgmData.HedDBInf.lngWarnHumiMax
                            End If
                        End If
                    ElseIf lngCnt1 = 2 Then
                        If PgmData.HedDBInf.lngType <> 1 Or PgmData.HedDBInf.lngTypeDet <> 0 Then
                            If .lngWarnMax(lngCnt1) < PgmData.HedDBInf.lngWarnWallTempMin Or _
                                .lngWarnMax(lngCnt1) > PgmData.HedDBInf.lngWarnWallTempMax Then
                                MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WARNWALLTEMPABS") & " " & rm.getString("UPPER") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                .lngWarnMax(lngCnt1) = PgmData.HedDBInf.lngWarnWallTempMax
                            End If
                        End If
                    ElseIf lngCnt1 = 6 Then 'Press
                        If PgmData.HedDBInf.lngType <> 1 Or PgmData.HedDBInf.lngTypeDet <> 0 Then
                            If .lngWarnMax(lngCnt1) < PgmData.HedDBInf.lngWarnPressMin Or _
                                .lngWarnMax(lngCnt1) > PgmData.HedDBInf.lngWarnPressMax Then
                                MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WARNPRESSABS") & " " & rm.getString("UPPER") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                .lngWarnMax(lngCnt1) = PgmData.HedDBInf.lngWarnPressMax
                            End If
                        End If
                    End If
                Next lngCnt1
                For lngCnt1 = 0 To 7
                    ' Eight lower deviation values follow the upper warnings in the layout.
                    .lngWarnDevMin(lngCnt1) = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bin_PgDate1, lngPoint)) : lngPoint = lngPoint + 4
                    ' Lower deviation warnings are checked only for the pressure type, against 0
                    ' to 100000. An out-of-range value becomes 0.
                    If PgmData.HedDBInf.lngType = 1 And PgmData.HedDBInf.lngTypeDet = 0 Then
                        If lngCnt1 = 0 Then
                            ' OrElse stops at the first failing test. Example: 150000 fails and
                            ' becomes 0, and so does -1.
                            If .lngWarnDevMin(lngCnt1) > 100000 OrElse .lngWarnDevMin(lngCnt1) < 0 Then
                                MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WARNTEMPDEV") & " " & rm.getString("LOWER") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                .lngWarnDevMin(lngCnt1) = 0
                            End If
                        ElseIf lngCnt1 = 1 Then
                            If .lngWarnDevMin(lngCnt1) > 100000 OrElse .lngWarnDevMin(lngCnt1) < 0 Then
                                MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WARNHUMIDEV") & " " & rm.getString("LOWER") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                .lngWarnDevMin(lngCnt1) = 0
                            End If
                        ElseIf lngCnt1 = 2 Then
                            '壁面
                            If .lngWarnDevMin(lngCnt1) > 100000 OrElse .lngWarnDevMin(lngCnt1) < 0 Then
                                MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WARNWALLTEMPDEV") & " " & rm.getString("LOWER") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                .lngWarnDevMin(lngCnt1) = 0
                            End If
                        ElseIf lngCnt1 = 6 Then
                            If .lngWarnDevMin(lngCnt1) > 100000 OrElse .lngWarnDevMin(lngCnt1) < 0 Then
                                MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WARNPRESSDEV") & " " & rm.getString("LOWER") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                .lngWarnDevMin(lngCnt1) = 0
                            End If
                        End If
                    End If
                Next lngCnt1
                For lngCnt1 = 0 To 7
                    ' Eight upper deviation values complete the four warning arrays, 128 bytes in
                    ' all.
                    .lngWarnDevMax(lngCnt1) = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bin_PgDate1, lngPoint)) : lngPoint = lngPoint + 4
                    ' The upper temperature deviation is checked for every type, while humidity,
                    ' wall and pressure are checked only for the pressure type. An out-of-range
                    ' value becomes 100000.
                    If lngCnt1 = 0 Then
                        If .lngWarnDevMax(lngCnt1) > 100000 OrElse .lngWarnDevMax(lngCnt1) < 0 Then
                            MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WARNTEMPDEV") & " " & rm.getString("UPPER") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            ' Example: 120000 and -5 both become 100000.
                            .lngWarnDevMax(lngCnt1) = 100000
                        End If
                    ElseIf lngCnt1 = 1 Then
                        If PgmData.HedDBInf.lngType = 1 And PgmData.HedDBInf.lngTypeDet = 0 Then
                            If .lngWarnDevMax(lngCnt1) > 100000 OrElse .lngWarnDevMax(lngCnt1) < 0 Then
                                MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WARNHUMIDEV") & " " & rm.getString("UPPER") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                .lngWarnDevMax(lngCnt1) = 100000
                            End If
                        End If
                    ElseIf lngCnt1 = 2 Then
                        '壁面
                        If PgmData.HedDBInf.lngType = 1 And PgmData.HedDBInf.lngTypeDet = 0 Then
                            If .lngWarnDevMax(lngCnt1) > 100000 OrElse .lngWarnDevMax(lngCnt1) < 0 Then
                                MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WARNWALLTEMPDEV") & " " & rm.getString("UPPER") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                .lngWarnDevMax(lngCnt1) = 100000
                            End If
                        End If
                    ElseIf lngCnt1 = 6 Then
                        If PgmData.HedDBInf.lngType = 1 And PgmData.HedDBInf.lngTypeDet = 0 Then
                            If .lngWarnDevMax(lngCnt1) > 100000 OrElse .lngWarnDevMax(lngCnt1) < 0 Then
                                MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WARNPRESSDEV") & " " & rm.getString("UPPER") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                .lngWarnDevMax(lngCnt1) = 100000
                            End If
                        End If
                    End If
                Next lngCnt1
                'チェック 終了条件
                .lngExit = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bin_PgDate1, lngPoint)) : lngPoint = lngPoint + 4
                ' The end pattern number must lie between 1 and lngPtnMax, and the condition
                ' number between 1 and 3. Otherwise each resets to 1.
                .lngExit_PGNo = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bin_PgDate1, lngPoint)) : lngPoint = lngPoint + 4
                ' The end step number is stored as read. Only the pattern and condition numbers
                ' are checked.
                .lngExit_PGStep = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bin_PgDate1, lngPoint)) : lngPoint = lngPoint + 4
                .lngExit_ConNo = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bin_PgDate1, lngPoint)) : lngPoint = lngPoint + 4
                ' Example: with lngPtnMax 10, a pattern number of 0 or 11 becomes 1. If lngPtnMax
                ' is 0, every value fails and 1 is stored.
                If .lngExit_PGNo > PgmData.HedDBInf.lngPtnMax Or .lngExit_PGNo < 1 Then
                    MessageBox.Show(MsgStrAdjustment(rm.getString("READ_EXITPGNo") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    .lngExit_PGNo = 1
                End If
                ' Condition numbers 1, 2 and 3 are kept. A value of 0 or 4 becomes 1.
                If .lngExit_ConNo > 3 Or .lngExit_ConNo < 1 Then
                    MessageBox.Show(MsgStrAdjustment(rm.getString("READ_EXITConNo") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    .lngExit_ConNo = 1
                End If
                ' The two counter labels are built once, so the loop index picks the right one for
                ' each message.
                Dim strGetString As String = rm.getString("READ_CNT") & " " & rm.getString("PG_CNT1")
                Dim strGetString2 As String = rm.getString("READ_CNT") & " " & rm.getString("PG_CNT2")
                Dim strGetStringSet(1) As String
                strGetStringSet(0) = strGetString
                strGetStringSet(1) = strGetString2
                ' For each of the two counters, From and To must lie between 0 and
                ' gc_lngInertCntMax, and the count between 0 and 999. Any value out of range
                ' resets to 1.
                For lngCnt1 = 0 To 1
                    ' Each counter takes three integers (From, To and count), so the two counters
                    ' occupy 24 bytes.
                    .Count(lngCnt1).lngFrom = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bin_PgDate1, lngPoint)) : lngPoint = lngPoint + 4
                    .Count(lngCnt1).lngTo = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bin_PgDate1, lngPoint)) : lngPoint = lngPoint + 4
                    .Count(lngCnt1).lngCount = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bin_PgDate1, lngPoint)) : lngPoint = lngPoint + 4
                    ' A From of 0 passes this test, yet a rejected value becomes 1, not 0.
                    If .Count(lngCnt1).lngFrom > gc_lngInertCntMax Or .Count(lngCnt1).lngFrom < 0 Then
                        MessageBox.Show(MsgStrAdjustment(strGetStringSet(lngCnt1) & " " & rm.getString("READ_CNT_FROM") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        .Count(lngCnt1).lngFrom = 1
                    End If
                    If .Count(lngCnt1).lngTo > gc_lngInertCntMax Or .Count(lngCnt1).lngTo < 0 Then
                        MessageBox.Show(MsgStrAdjustment(strGetStringSet(lngCnt1) & " " & rm.getString("READ_CNT_TO") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        .Count(lngCnt1).lngTo = 1
                    End If
                    ' Example: a count of 1000 or -1 becomes 1.
                    If .Count(lngCnt1).lngCount > 999 Or .Count(lngCnt1).lngCount < 0 Then
                        MessageBox.Show(MsgStrAdjustment(strGetStringSet(lngCnt1) & " " & rm.getString("READ_CNT_NUM") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        .Count(lngCnt1).lngCount = 1
                    End If
                Next lngCnt1
                ' lngUpdateTime is stored as read, without a check.
                .lngUpdateTime = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bin_PgDate1, lngPoint)) : lngPoint = lngPoint + 4
                ' The program name moves the cursor by 16 bytes and is decoded from g_intMaxTS
                ' bytes.
                .strPgmName = System.Text.Encoding.GetEncoding(932).GetString(bin_PgDate1, lngPoint, g_intMaxTS) : lngPoint = lngPoint + 16
                ' Start flags: the first bit alone gives 1, and adding the second bit gives 2.
                ' Only 2 lets the start value narrow the chart range. For temperature these are
                ' bits 256 and 65536; for humidity, 512 and 131072; for pressure, 16384 and
                ' 4194304; for wall temperature, 1024 and 262144.
                If ((.lngState And 256) = 256) And _
                    ((.lngState And 65536) = 65536) Then
                    ' Example: a state of 65792 (256 + 65536) gives 2, 256 alone gives 1, and
                    ' 65536 without 256 gives 0.
                    .lngStartInfTemp = 2
                ElseIf ((.lngState And 256) = 256) Then
                    .lngStartInfTemp = 1
                Else
                    .lngStartInfTemp = 0
                End If
                If ((.lngState And 512) = 512) And _
                    ((.lngState And 131072) = 131072) Then
                    .lngStartInfHumi = 2
                ElseIf ((.lngState And 512) = 512) Then
                    .lngStartInfHumi = 1
                Else
                    .lngStartInfHumi = 0
                End If
                If ((.lngState And 16384) = 16384) And _
                    ((.lngState And 4194304) = 4194304) Then
                    .lngStartInfPress = 2
                ElseIf ((.lngState And 16384) = 16384) Then
                    .lngStartInfPress = 1
                Else
                    .lngStartInfPress = 0
                End If
                If ((.lngState And 1024) = 1024) And _
                    ((.lngState And 262144) = 262144) Then
                    .lngStartInfWallTemp = 2
                ElseIf ((.lngState And 1024) = 1024) Then
                    .lngStartInfWallTemp = 1
                Else
                    .lngStartInfWallTemp = 0
                End If
                ' Eight start values are read. Indices 3, 4, 5 and 7 are stored as read.
                For lngCnt1 = 0 To 7
                    .lngStart(lngCnt1) = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bin_PgDate1, lngPoint)) : lngPoint = lngPoint + 4
                    ' An out-of-range start temperature becomes 23000 when that lies inside the
                    ' limits, otherwise the lower limit.
                    If lngCnt1 = 0 Then
                        '温度
                        If .lngStart(lngCnt1) > PgmData.HedDBInf.lngTempMax Or .lngStart(lngCnt1) < PgmData.HedDBInf.lngTempMin Then
                            MessageBox.Show(MsgStrAdjustment(rm.getString("READ_StartTemp") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            ' Example: limits 30000 to 80000 and a start of 10000. The start
                            ' fails, and 23000 also lies outside the limits, so it becomes 30000.
                            If 23000 > PgmData.HedDBInf.lngTempMax OrElse _
                                23000 < PgmData.HedDBInf.lngTempMin Then
                                .lngStart(lngCnt1) = PgmData.HedDBInf.lngTempMin
                            Else
                                .lngStart(lngCnt1) = 23000
                            End If
                        End If
                        ' The start temperature can narrow the range for every type. Example:
                        ' start 25000 with flag 2 and limits -100000 to 800000 moves Min from -100
                        ' up to 25 and Max from 800 down to 25.
                        If .lngStartInfTemp = 2 Then
                            If .lngStart(lngCnt1) / 1000 > dbl_DspTempMin Then
                                dbl_DspTempMin = .lngStart(lngCnt1) / 1000
                            End If
                            If .lngStart(lngCnt1) / 1000 < dbl_DspTempMax Then
                                dbl_DspTempMax = .lngStart(lngCnt1) / 1000
                            End If
                        End If
                    ElseIf lngCnt1 = 1 Then
                        '湿度
                        If PgmData.HedDBInf.lngType <> 1 Or PgmData.HedDBInf.lngTypeDet <> 0 Then
                            ' Start humidity falls back to 60000 when that is within the limits,
                            ' otherwise to the lower limit. This check is skipped for the pressure
                            ' type.
                            If .lngStart(lngCnt1) > PgmData.HedDBInf.lngHumiMax Or .lngStart(lngCnt1) < PgmData.HedDBInf.lngHumiMin Then
                                MessageBox.Show(MsgStrAdjustment(rm.getString("READ_StartHumi") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                ' Example: limits 70000 to 90000 leave 60000 outside, so a bad
                                ' start becomes 70000.
                                If 60000 > PgmData.HedDBInf.lngHumiMax OrElse _
                                    60000 < PgmData.HedDBInf.lngHumiMin Then
                                    .lngStart(lngCnt1) = PgmData.HedDBInf.lngHumiMin
                                Else
                                    .lngStart(lngCnt1) = 60000
                                End If
                            End If
                        End If
                    ElseIf lngCnt1 = 2 Then
                        '外壁温度
                        If PgmData.HedDBInf.lngType <> 1 Or PgmData.HedDBInf.lngTypeDet <> 0 Then
                            If .lngStart(lngCnt1) > PgmData.HedDBInf.lngWallTempMax Or .lngStart(lngCnt1) < PgmData.HedDBInf.lngWallTempMin Then
                                MessageBox.Show(MsgStrAdjustment(rm.getString("READ_StartWallTemp") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                ' Same fallback to 23000 or the lower limit, tested against the
                                ' header wall temperature limits.
                                If 23000 > PgmData.HedDBInf.lngWallTempMax OrElse _
                                    23000 < PgmData.HedDBInf.lngWallTempMin Then
                                    .lngStart(lngCnt1) = PgmData.HedDBInf.lngWallTempMin
                                Else
                                    .lngStart(lngCnt1) = 23000
                                End If
                            End If
                        End If
                    ElseIf lngCnt1 = 6 Then
                        If PgmData.HedDBInf.lngType <> 1 Or PgmData.HedDBInf.lngTypeDet <> 0 Then
                            ' Start pressure falls back to 1013000 when that is within the limits,
                            ' otherwise to the lower limit. This check and the chart narrowing are
                            ' both skipped for the pressure type.
                            If .lngStart(lngCnt1) > PgmData.HedDBInf.lngPressMax Or .lngStart(lngCnt1) < PgmData.HedDBInf.lngPressMin Then
                                MessageBox.Show(MsgStrAdjustment(rm.getString("READ_StartPress") & " " & rm.getString("T_READ_ERR3")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                ' Example: limits 0 to 500000 leave 1013000 outside, so a bad
                                ' start becomes 0.
                                If 1013000 > PgmData.HedDBInf.lngPressMax OrElse _
                                    1013000 < PgmData.HedDBInf.lngPressMin Then
                                    .lngStart(lngCnt1) = PgmData.HedDBInf.lngPressMin
                                Else
                                    .lngStart(lngCnt1) = 1013000
                                End If
                            End If
                            If .lngStartInfPress = 2 Then
                                If .lngStart(lngCnt1) / 1000 > dbl_DspPressMin Then
                                    dbl_DspPressMin = .lngStart(lngCnt1) / 1000
                                End If
                                If .lngStart(lngCnt1) / 1000 < dbl_DspPressMax Then
                                    dbl_DspPressMax = .lngStart(lngCnt1) / 1000
                                End If
                            End If
                        End If
                    End If
                Next lngCnt1
                ' The memo and the file name take 64 bytes each.
                .strMemo = System.Text.Encoding.GetEncoding(932).GetString(bin_PgDate1, lngPoint, 64) : lngPoint = lngPoint + 64
                ' strFileName is the 64-byte name stored in the data. It is separate from
                ' strPgmNameFull, which holds the path passed in.
                .strFileName = System.Text.Encoding.GetEncoding(932).GetString(bin_PgDate1, lngPoint, 64) : lngPoint = lngPoint + 64
                ' Slots are numbered from 1 up to gc_lngInertCntMax, so index 0 of DataStepInf is
                ' not filled by this loop.
                For lngCnt1 = 1 To gc_lngInertCntMax
                    ' Every step slot from 1 to gc_lngInertCntMax is read in full, even past
                    ' lngStepNum, because each field moves lngPoint by a fixed amount. Skipping a
                    ' slot or a field would shift every later read.
                    With PgmData.DataStepInf(lngCnt1)
                        ' Each step record is 184 bytes. It holds four integers, two arrays of
                        ' eight, the TS and refrigerator values, four manual refrigerator values,
                        ' five integers, then the remaining integers and texts.
                        .lngStepNo = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bin_PgDate1, lngPoint)) : lngPoint = lngPoint + 4
                        ' Step state bits used below: 1 shows the time, 64 and 131072 fill two
                        ' on/off columns, 256 keeps lngTS, and 65536 lets the step into the table.
                        .lngState = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bin_PgDate1, lngPoint)) : lngPoint = lngPoint + 4
                        ' Step info bits used below: 1 (temperature), 2 (humidity) and 64
                        ' (pressure) decide whether an end value is shown, while 256, 512 and
                        ' 16384 fill on/off columns.
                        .lngStepInf = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bin_PgDate1, lngPoint)) : lngPoint = lngPoint + 4
                        ' Step times are clamped silently into the header time limits, with no
                        ' message.
                        .lngTimeSec = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bin_PgDate1, lngPoint)) : lngPoint = lngPoint + 4
                        'チェック ステップ時間
                        If .lngTimeSec > PgmData.HedDBInf.lngTimeMax Then
                            ' Example: with limits 0 to 3600, 5000 becomes 3600 and -1 becomes 0.
                            .lngTimeSec = PgmData.HedDBInf.lngTimeMax
                        ElseIf .lngTimeSec < PgmData.HedDBInf.lngTimeMin Then
                            .lngTimeSec = PgmData.HedDBInf.lngTimeMin
                        End If
                        For lngCnt2 = 0 To 7
                            ' The start information values are stored as read and are not used
                            ' further in this function.
                            .lngStartInf(lngCnt2) = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bin_PgDate1, lngPoint)) : lngPoint = lngPoint + 4
                        Next lngCnt2
                        For lngCnt2 = 0 To 7
                            ' Only end values 0, 1 and 6 feed the table, and they are stored in
                            ' thousandths.
                            .lngEndInf(lngCnt2) = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bin_PgDate1, lngPoint)) : lngPoint = lngPoint + 4
                        Next lngCnt2
                        .lngTS = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bin_PgDate1, lngPoint)) : lngPoint = lngPoint + 4
                        ' The step's lngTS is kept only when bit 256 of the step state is on;
                        ' otherwise it becomes 0.
                        If (.lngState And 256) <> 256 Then
                            ' Example: a state of 65537 (65536 + 1) lacks bit 256, so lngTS
                            ' becomes 0 even though the step is shown.
                            .lngTS = 0
                        End If
                        .lngRef = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bin_PgDate1, lngPoint)) : lngPoint = lngPoint + 4
                        For lngCnt2 = 0 To 3
                            .lngRefMan(lngCnt2) = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bin_PgDate1, lngPoint)) : lngPoint = lngPoint + 4
                            ' A manual refrigerator value outside the header limits becomes the
                            ' lower limit.
                            If .lngRefMan(lngCnt2) < PgmData.HedDBInf.lngRefMin Or .lngRefMan(lngCnt2) > PgmData.HedDBInf.lngRefMax Then
                                ' Example: limits 0 to 3 and a value of 7. The value becomes 0.
                                .lngRefMan(lngCnt2) = PgmData.HedDBInf.lngRefMin
                            End If
                        Next lngCnt2
                        .lngTemp = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bin_PgDate1, lngPoint)) : lngPoint = lngPoint + 4
                        .lngTempMax = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bin_PgDate1, lngPoint)) : lngPoint = lngPoint + 4
                        .lngTempMin = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bin_PgDate1, lngPoint)) : lngPoint = lngPoint + 4
                        ' lngSoakTime is stored as read.
                        .lngSoakTime = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bin_PgDate1, lngPoint)) : lngPoint = lngPoint + 4
                        .lngDummy1 = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bin_PgDate1, lngPoint)) : lngPoint = lngPoint + 4
                        'チェック
                        If .lngDummy1 < PgmData.HedDBInf.lngWindMin Or .lngDummy1 > PgmData.HedDBInf.lngWindMax Then
                            ' Example: wind limits 1 to 4 and a value of 0. The value becomes 4,
                            ' the maximum rather than the minimum.
                            .lngDummy1 = PgmData.HedDBInf.lngWindMax
                        End If
                        .lngDummy2 = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bin_PgDate1, lngPoint)) : lngPoint = lngPoint + 4
                        .lngDummy3 = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bin_PgDate1, lngPoint)) : lngPoint = lngPoint + 4
                        ' When lngDummy2 is set but lngDummy3 is outside the dehumidifier limits,
                        ' both become 0, so the step shows as automatic.
                        If .lngDummy2 <> 0 Then
                            'チェック
                            If .lngDummy3 < PgmData.HedDBInf.lngDehuMin Or .lngDummy3 > PgmData.HedDBInf.lngDehuMax Then
                                .lngDummy2 = 0
                                .lngDummy3 = 0
                            End If
                        End If
                        .lngDummy4 = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bin_PgDate1, lngPoint)) : lngPoint = lngPoint + 4
                        .lngDummy5 = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bin_PgDate1, lngPoint)) : lngPoint = lngPoint + 4
                        ' lngDummy5 outside 1 to gc_lngInertCntMax becomes 10.
                        If .lngDummy5 < 1 Or .lngDummy5 > gc_lngInertCntMax Then
                            ' Example: 0 becomes 10, and so does any value above
                            ' gc_lngInertCntMax.
                            .lngDummy5 = 10
                        End If
                        .lngDummy6 = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bin_PgDate1, lngPoint)) : lngPoint = lngPoint + 4
                        .lngDummy7 = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bin_PgDate1, lngPoint)) : lngPoint = lngPoint + 4
                        ' Same rule as the dehumidifier pair, against the sub-humidifier limits.
                        If .lngDummy6 <> 0 Then
                            'チェック
                            If .lngDummy7 < PgmData.HedDBInf.lngSubHuMin Or .lngDummy7 > PgmData.HedDBInf.lngSubHuMax Then
                                .lngDummy6 = 0
                                .lngDummy7 = 0
                            End If
                        End If
                        .lngDummy8 = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bin_PgDate1, lngPoint)) : lngPoint = lngPoint + 4
                        'チェック
                        If .lngDummy8 < PgmData.HedDBInf.lngHeaterMin Or .lngDummy8 > PgmData.HedDBInf.lngHeaterMax Then
                            ' An out-of-range heater value becomes the header heater minimum.
                            .lngDummy8 = PgmData.HedDBInf.lngHeaterMin
                        End If
                        .lngDummy9 = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bin_PgDate1, lngPoint)) : lngPoint = lngPoint + 4
                        ' Twelve bytes of text sit between lngDummy9 and lngDummy13.
                        .strDummy10_12 = System.Text.Encoding.GetEncoding(932).GetString(bin_PgDate1, lngPoint, 12) : lngPoint = lngPoint + 12
                        .lngDummy13 = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bin_PgDate1, lngPoint)) : lngPoint = lngPoint + 4
                        .lngDummy14 = IPAddress.NetworkToHostOrder(BitConverter.ToInt32(bin_PgDate1, lngPoint)) : lngPoint = lngPoint + 4
                        'チェック 圧力
                        If .lngDummy13 < PgmData.HedDBInf.lngPressMin Or .lngDummy13 > PgmData.HedDBInf.lngPressMax Then
                            If PgmData.HedDBInf.lngPressMin <= 1013000 AndAlso _
                               1013000 <= PgmData.HedDBInf.lngPressMax Then
                                ' Example: pressure limits 0 to 500000 leave 1013000 outside, so a
                                ' bad value becomes 500000, the upper limit.
                                .lngDummy13 = 1013000
                            Else
                                .lngDummy13 = PgmData.HedDBInf.lngPressMax
                            End If
                        End If
                        If .lngDummy14 < PgmData.HedDBInf.lngPressMin Or .lngDummy14 > PgmData.HedDBInf.lngPressMax Then
                            If PgmData.HedDBInf.lngPressMin <= 3000 AndAlso _
                                3000 <= PgmData.HedDBInf.lngPressMax Then
                                ' Falls back to 3000 when that lies inside the limits, otherwise
                                ' to the lower limit. The fallback is the opposite end from
                                ' lngDummy13.
                                .lngDummy14 = 3000
                            Else
                                .lngDummy14 = PgmData.HedDBInf.lngPressMin
                            End If
                        End If
                        ' lngDummy15 and lngDummy16 are taken as 4-byte texts, not integers, and
                        ' they close the 184-byte step record.
                        .lngDummy15 = System.Text.Encoding.GetEncoding(932).GetString(bin_PgDate1, lngPoint, 4) : lngPoint = lngPoint + 4
                        .lngDummy16 = System.Text.Encoding.GetEncoding(932).GetString(bin_PgDate1, lngPoint, 4) : lngPoint = lngPoint + 4
                        'Grid表示
                        If lngCnt1 <= PgmData.DataIdxInf.lngStepNum _
                        And (.lngState And 65536) = 65536 Then
                            ' Table text is built only for steps up to lngStepNum whose state has
                            ' bit 65536 set. Other slots are read but leave str_Data unchanged.
                            Dim dbl_Value As Double
                            If (.lngStepInf And 1) = 1 Then
                                ' Example: an end value of 25500 gives 25.5. That value is passed
                                ' through GetRoundDownVal with the temperature decimal count
                                ' before formatting.
                                dbl_Value = .lngEndInf(0) / 1000
                                PgmData.str_Data(lngCnt1, 1) = Format(GetRoundDownVal(dbl_Value, PgmData.HedDBInf.lngTempFormat), PgmData.HedDBInf.strTempFormat)
                                ' Each shown step temperature pushes Min up and Max down, just
                                ' like a start value with flag 2.
                                If dbl_Value > dbl_DspTempMin Then
                                    dbl_DspTempMin = dbl_Value
                                End If
                                If dbl_Value < dbl_DspTempMax Then
                                    dbl_DspTempMax = dbl_Value
                                End If
                            Else
                                ' These three type pairs show the NAS text when a step has no
                                ' temperature. Other types show a formatted 0.
                                If (PgmData.HedDBInf.lngType = 1 And PgmData.HedDBInf.lngTypeDet = 0) OrElse _
                                   (PgmData.HedDBInf.lngType = 0 And PgmData.HedDBInf.lngTypeDet = 1) OrElse _
                                   (PgmData.HedDBInf.lngType = 5 And PgmData.HedDBInf.lngTypeDet = 1) Then
                                    PgmData.str_Data(lngCnt1, 1) = rm.getString("NAS")
                                Else
                                    ' Example: with "#0.0" this shows "0.0".
                                    PgmData.str_Data(lngCnt1, 1) = Format(0, PgmData.HedDBInf.strTempFormat)
                                End If
                            End If

                            If (.lngStepInf And 2) = 2 Then
                                dbl_Value = .lngEndInf(1) / 1000
                                ' Humidity uses its own decimal count and format, and it does not
                                ' touch any display range.
                                PgmData.str_Data(lngCnt1, 2) = Format(GetRoundDownVal(dbl_Value, PgmData.HedDBInf.lngHumiFormat), PgmData.HedDBInf.strHumiFormat)
                            Else
                                PgmData.str_Data(lngCnt1, 2) = rm.getString("NAS")
                            End If

                            If (.lngStepInf And 64) = 64 Then
                                dbl_Value = .lngEndInf(6) / 1000
                                ' The pressure end value is divided by 1000 and then raises or
                                ' lowers the pressure display range.
                                PgmData.str_Data(lngCnt1, 3) = Format(GetRoundDownVal(dbl_Value, PgmData.HedDBInf.lngTempFormat), PgmData.HedDBInf.strTempFormat)
                                If dbl_Value > dbl_DspPressMin Then
                                    dbl_DspPressMin = dbl_Value
                                End If
                                If dbl_Value < dbl_DspPressMax Then
                                    dbl_DspPressMax = dbl_Value
                                End If
                            Else
                                PgmData.str_Data(lngCnt1, 3) = rm.getString("NAS")
                            End If

                            Dim lng_Hour As Long
                            Dim lng_Min As Long
                            Dim lng_Sec As Long
                            ' The time is shown only when bit 1 of the step state is on; otherwise
                            ' it is 0:00:00 padded to the hour width. For types other than
                            ' pressure, leftover seconds round the minute up only while the result
                            ' stays within lngTimeMax, and the seconds are then shown as 00.
                            If (.lngState And 1) = 1 Then
                                ' The same hour split as for the header limits, applied to the
                                ' clamped step time.
                                lng_Hour = .lngTimeSec \ 3600
                                lng_Min = (.lngTimeSec Mod 3600) \ gc_lngStartHumiDef
                                lng_Sec = (.lngTimeSec Mod 3600) Mod gc_lngStartHumiDef
                                If PgmData.HedDBInf.lngType <> 1 OrElse _
                                   PgmData.HedDBInf.lngTypeDet <> 0 Then
                                    If ((.lngTimeSec Mod 3600) Mod gc_lngStartHumiDef) > 0 Then
                                        ' The minute is rounded up only while hour times 3600 plus
                                        ' the next minute stays within lngTimeMax. Past that point
                                        ' the truncated minute is kept.
                                        If ((lng_Hour * 3600) + ((lng_Min + 1) * gc_lngStartHumiDef)) <= PgmData.HedDBInf.lngTimeMax Then
                                            lng_Min += 1
                                        End If
                                    End If
                                    ' Seconds are cleared even when the minute was not rounded up.
                                    lng_Sec = 0
                                End If
                            Else
                                lng_Hour = 0
                                lng_Min = 0
                                lng_Sec = 0
                            End If
                            ' Example: hour 5 with strFormatMax "000", minute 7 and second 0 gives
                            ' "005:07:00".
                            PgmData.str_Data(lngCnt1, 7) = lng_Hour.ToString(PgmData.HedDBInf.strFormatMax) & ":" & lng_Min.ToString("00") & ":" & lng_Sec.ToString("00")

                            If (.lngStepInf And 256) = 256 Then
                                ' The three on/off columns 11, 13 and 14 take bits 256, 512 and
                                ' 16384 of lngStepInf.
                                PgmData.str_Data(lngCnt1, 11) = rm.getString("ON_F")
                            Else
                                PgmData.str_Data(lngCnt1, 11) = rm.getString("OFF_F")
                            End If

                            If (.lngStepInf And 512) = 512 Then
                                PgmData.str_Data(lngCnt1, 13) = rm.getString("ON_F")
                            Else
                                PgmData.str_Data(lngCnt1, 13) = rm.getString("OFF_F")
                            End If

                            If (.lngStepInf And 16384) = 16384 Then
                                PgmData.str_Data(lngCnt1, 14) = rm.getString("ON_F")
                            Else
                                PgmData.str_Data(lngCnt1, 14) = rm.getString("OFF_F")
                            End If
                            ' A step lngRef of 0 shows the AUTO text. Otherwise the first
                            ' lngRefCnt manual values are joined with commas and 0 shows the OFF
                            ' text. Example: a count of 2 with values 3 and 0 gives "3," followed
                            ' by the OFF text.
                            If .lngRef = 0 Then
                                PgmData.str_Data(lngCnt1, 22) = rm.getString("AUTO_F")
                            Else
                                Dim lng As Long
                                ' With lngRefCnt 0 the range 0 To -1 is empty, so the column keeps
                                ' whatever text it held before.
                                For lngCnt2 = 0 To PgmData.HedDBInf.lngRefCnt - 1
                                    If lngCnt2 <> 0 Then
                                        PgmData.str_Data(lngCnt1, 22) = PgmData.str_Data(lngCnt1, 22) & ","
                                    Else
                                        ' The first value starts the text from empty, so older
                                        ' text in the column is replaced rather than extended.
                                        PgmData.str_Data(lngCnt1, 22) = ""
                                    End If
                                    lng = .lngRefMan(lngCnt2)
                                    If lng = 0 Then
                                        PgmData.str_Data(lngCnt1, 22) = PgmData.str_Data(lngCnt1, 22) & rm.getString("OFF_F")
                                    Else
                                        PgmData.str_Data(lngCnt1, 22) = PgmData.str_Data(lngCnt1, 22) & .lngRefMan(lngCnt2).ToString
                                    End If
                                Next lngCnt2
                            End If
                            ' Column 19 follows bit 64 of the step state.
                            If (.lngState And 64) = 64 Then
                                PgmData.str_Data(lngCnt1, 19) = rm.getString("ON_F")
                            Else
                                PgmData.str_Data(lngCnt1, 19) = rm.getString("OFF_F")
                            End If
                            Dim lng_TS As Long
                            ' A header lngTS of 0 passes gc_lngTS_All as the mask, so every TS
                            ' position is offered.
                            If PgmData.HedDBInf.lngTS = 0 Then
                                lng_TS = gc_lngTS_All
                            Else
                                lng_TS = PgmData.HedDBInf.lngTS
                            End If
                            ' The same lngTS and mask produce two texts: one with the flag True in
                            ' column 27, and one with False in the column indexed by g_intPGData.
                            PgmData.str_Data(lngCnt1, 27) = TSIntToStr(.lngTS, True, lng_TS)
                            PgmData.str_Data(lngCnt1, g_intPGData) = TSIntToStr(.lngTS, False, lng_TS)
                            ' Only an exact 1 shows the ON text. Any other value shows OFF.
                            If .lngTemp = 1 Then
                                PgmData.str_Data(lngCnt1, 8) = rm.getString("ON_F")
                            Else
                                PgmData.str_Data(lngCnt1, 8) = rm.getString("OFF_F")
                            End If
                            ' The upper and lower temperature values fill columns 9 and 10 with
                            ' the temperature format. They do not change the display range.
                            dbl_Value = .lngTempMax / 1000
                            PgmData.str_Data(lngCnt1, 9) = Format(GetRoundDownVal(dbl_Value, PgmData.HedDBInf.lngTempFormat), PgmData.HedDBInf.strTempFormat)
                            dbl_Value = .lngTempMin / 1000
                            PgmData.str_Data(lngCnt1, 10) = Format(GetRoundDownVal(dbl_Value, PgmData.HedDBInf.lngTempFormat), PgmData.HedDBInf.strTempFormat)
                            ' Column 20 follows bit 131072 of the step state.
                            If (.lngState And 131072) = 131072 Then
                                PgmData.str_Data(lngCnt1, 20) = rm.getString("ON_F")
                            Else
                                PgmData.str_Data(lngCnt1, 20) = rm.getString("OFF_F")
                            End If
                            ' The wind and heater values were already forced into the header
                            ' limits above, so the numbers shown stay within them.
                            PgmData.str_Data(lngCnt1, 21) = .lngDummy1.ToString
                            PgmData.str_Data(lngCnt1, 23) = .lngDummy8.ToString
                            'Dehu
                            If .lngDummy2 = 0 Then
                                PgmData.str_Data(lngCnt1, 24) = rm.getString("AUTO_F")
                            Else
                                ' With a manual setting, 0 shows the OFF text and any other level
                                ' shows its number.
                                Select Case .lngDummy3
                                    Case 0
                                        PgmData.str_Data(lngCnt1, 24) = rm.getString("OFF_F")
                                    Case Else
                                        PgmData.str_Data(lngCnt1, 24) = .lngDummy3.ToString
                                End Select
                            End If
                            'Exhaust
                            If ((.lngDummy4 And &H1) = &H1) Then
                                ' Only the first set bit among 1, 2, 4 and 8 picks the text. Bit
                                ' &H100 is shown separately in column 6.
                                PgmData.str_Data(lngCnt1, 5) = rm.getString("USUALCTRL")
                            ElseIf ((.lngDummy4 And &H2) = &H2) Then
                                PgmData.str_Data(lngCnt1, 5) = rm.getString("AIREXPOSURE")
                            ElseIf ((.lngDummy4 And &H4) = &H4) Then
                                PgmData.str_Data(lngCnt1, 5) = rm.getString("VACUUMING")
                            ElseIf ((.lngDummy4 And &H8) = &H8) Then
                                PgmData.str_Data(lngCnt1, 5) = rm.getString("INERT")
                            Else
                                ' With none of the four mode bits set, the OFF text is shown.
                                PgmData.str_Data(lngCnt1, 5) = rm.getString("OFF_F")
                            End If
                            'GasExhaust
                            If ((.lngDummy4 And &H100) = &H100) Then
                                PgmData.str_Data(lngCnt1, 6) = rm.getString("ON_F")
                            Else
                                PgmData.str_Data(lngCnt1, 6) = rm.getString("OFF_F")
                            End If
                            'Inert Count
                            PgmData.str_Data(lngCnt1, g_intMaxTS) = .lngDummy5.ToString
                            'SubHumi
                            If .lngDummy6 = 0 Then
                                PgmData.str_Data(lngCnt1, 25) = rm.getString("AUTO_F")
                            Else
                                ' Same rule as the dehumidifier column: a lngDummy6 of 0 shows
                                ' AUTO; otherwise a lngDummy7 of 0 shows OFF and any other value
                                ' shows its number.
                                Select Case .lngDummy7
                                    Case 0
                                        PgmData.str_Data(lngCnt1, 25) = rm.getString("OFF_F")
                                    Case Else
                                        PgmData.str_Data(lngCnt1, 25) = .lngDummy7.ToString
                                End Select
                            End If
                            'O2 Heater
                            If .lngDummy9 = 1 Then
                                ' Only an exact 1 turns this column on.
                                PgmData.str_Data(lngCnt1, 26) = rm.getString("ON_F")
                            Else
                                PgmData.str_Data(lngCnt1, 26) = rm.getString("OFF_F")
                            End If
                            dbl_Value = .lngDummy13 / 1000
                            ' Columns 17 and 18 show lngDummy13 and lngDummy14 divided by 1000, so
                            ' 1013000 gives 1013 before formatting.
                            PgmData.str_Data(lngCnt1, 17) = Format(GetRoundDownVal(dbl_Value, PgmData.HedDBInf.lngTempFormat), PgmData.HedDBInf.strTempFormat)
                            dbl_Value = .lngDummy14 / 1000
                            PgmData.str_Data(lngCnt1, 18) = Format(GetRoundDownVal(dbl_Value, PgmData.HedDBInf.lngTempFormat), PgmData.HedDBInf.strTempFormat)
                        End If
                    End With
                Next lngCnt1
            End With
            ' When lngPrgDataType is 1, fixed defaults are used and the header limits are ignored.
            ' Otherwise the header values are divided by 1000 into display units, and lngDefSet
            ' bits 2, 4, 8, 16, 32, 64 and 128 turn on refrigerator, sample, wind, dehumidifier,
            ' sub-humidifier, heater and auto drain.
            If PgmData.HedDBInf.lngPrgDataType = 1 Then
                ' g_PrgInit is shared state that is read outside this function. It is written only
                ' after all steps are parsed, so the limits placed in it are the corrected ones.
                g_PrgInit.PrgInit.lngPrgDataType = 1
                ' These defaults are in display units, not thousandths: 800 here matches 800000 in
                ' the header.
                g_PrgInit.PrgInit.lngTempMax = 800
                g_PrgInit.PrgInit.lngTempMin = -100
                g_PrgInit.PrgInit.lngHumiMax = 100
                g_PrgInit.PrgInit.lngHumiMin = 0
                ' The warning temperature defaults are 10 wider on each side, while the wall
                ' warning defaults below equal the wall limits.
                g_PrgInit.PrgInit.sngWarnTempMax = 810
                g_PrgInit.PrgInit.sngWarnTempMin = -110
                g_PrgInit.PrgInit.lngWarnHumiMax = 100
                g_PrgInit.PrgInit.lngWarnHumiMin = 0
                g_PrgInit.PrgInit.lngRef = 0
                g_PrgInit.PrgInit.lngRefCnt = 0
                g_PrgInit.PrgInit.lngSample = 0
                g_PrgInit.PrgInit.lngWind = 0
                g_PrgInit.PrgInit.lngHeater = 0
                g_PrgInit.PrgInit.lngDehu = 0
                g_PrgInit.PrgInit.lngSubHu = 0
                g_PrgInit.PrgInit.lngAutoDrain = 0
                ' With data type 1, the TS text comes from a value and a mask of 0.
                g_PrgInit.PrgInit.strTS = TSIntToStr(0, True, 0)
                ' GetPressMax is used unscaled here because these fields are in display units.
                g_PrgInit.PrgInit.lngPressMax = GetPressMax()
                g_PrgInit.PrgInit.lngPressMin = 0
                g_PrgInit.PrgInit.lngWarnPressMax = GetPressMax()
                g_PrgInit.PrgInit.lngWarnPressMin = 0

                g_PrgInit.PrgInit.lngWallTempMax = 800
                g_PrgInit.PrgInit.lngWallTempMin = -100
                g_PrgInit.PrgInit.lngWarnWallTempMax = 800
                g_PrgInit.PrgInit.lngWarnWallTempMin = -100
            Else
                g_PrgInit.PrgInit.lngPrgDataType = 0
                ' Example: a header maximum of 800000 becomes 800, and a minimum of -100000
                ' becomes -100.
                g_PrgInit.PrgInit.lngTempMax = PgmData.HedDBInf.lngTempMax / 1000
                g_PrgInit.PrgInit.lngTempMin = PgmData.HedDBInf.lngTempMin / 1000
                g_PrgInit.PrgInit.lngHumiMax = PgmData.HedDBInf.lngHumiMax / 1000
                g_PrgInit.PrgInit.lngHumiMin = PgmData.HedDBInf.lngHumiMin / 1000
                g_PrgInit.PrgInit.sngWarnTempMax = PgmData.HedDBInf.lngWarnTempMax / 1000
                g_PrgInit.PrgInit.sngWarnTempMin = PgmData.HedDBInf.lngWarnTempMin / 1000
                g_PrgInit.PrgInit.lngWarnHumiMax = PgmData.HedDBInf.lngWarnHumiMax / 1000
                g_PrgInit.PrgInit.lngWarnHumiMin = PgmData.HedDBInf.lngWarnHumiMin / 1000
                ' Bits 4 and 8 of lngDefSet set sample and wind.
                If (PgmData.HedDBInf.lngDefSet And 4) = 4 Then
                    g_PrgInit.PrgInit.lngSample = 1
                Else
                    g_PrgInit.PrgInit.lngSample = 0
                End If
                If (PgmData.HedDBInf.lngDefSet And 8) = 8 Then
                    g_PrgInit.PrgInit.lngWind = 1
                Else
                    g_PrgInit.PrgInit.lngWind = 0
                End If
                If (PgmData.HedDBInf.lngDefSet And 2) = 2 Then
                    g_PrgInit.PrgInit.lngRef = 1
                Else
                    g_PrgInit.PrgInit.lngRef = 0
                End If
                ' The refrigerator count is copied after it was raised to 1 above, so it reflects
                ' that rule.
                g_PrgInit.PrgInit.lngRefCnt = PgmData.HedDBInf.lngRefCnt

                If (PgmData.HedDBInf.lngDefSet And 64) = 64 Then
                    g_PrgInit.PrgInit.lngHeater = 1
                Else
                    g_PrgInit.PrgInit.lngHeater = 0
                End If
                If (PgmData.HedDBInf.lngDefSet And 16) = 16 Then
                    g_PrgInit.PrgInit.lngDehu = 1
                Else
                    g_PrgInit.PrgInit.lngDehu = 0
                End If
                If (PgmData.HedDBInf.lngDefSet And 32) = 32 Then
                    g_PrgInit.PrgInit.lngSubHu = 1
                Else
                    g_PrgInit.PrgInit.lngSubHu = 0
                End If
                If (PgmData.HedDBInf.lngDefSet And 128) = 128 Then
                    g_PrgInit.PrgInit.lngAutoDrain = 1
                Else
                    g_PrgInit.PrgInit.lngAutoDrain = 0
                End If

                ' The header lngTS is passed both as the value and as the mask.
                g_PrgInit.PrgInit.strTS = TSIntToStr(PgmData.HedDBInf.lngTS, True, PgmData.HedDBInf.lngTS)
                g_PrgInit.PrgInit.lngPressMax = PgmData.HedDBInf.lngPressMax / 1000
                g_PrgInit.PrgInit.lngPressMin = PgmData.HedDBInf.lngPressMin / 1000
                g_PrgInit.PrgInit.lngWarnPressMax = PgmData.HedDBInf.lngWarnPressMax / 1000
                g_PrgInit.PrgInit.lngWarnPressMin = PgmData.HedDBInf.lngWarnPressMin / 1000

                ' The wall limits come from HedDBInf like the others and are divided by 1000.
                g_PrgInit.PrgInit.lngWallTempMax = PgmData.HedDBInf.lngWallTempMax / 1000
                g_PrgInit.PrgInit.lngWallTempMin = PgmData.HedDBInf.lngWallTempMin / 1000
                g_PrgInit.PrgInit.lngWarnWallTempMax = PgmData.HedDBInf.lngWarnWallTempMax / 1000
                g_PrgInit.PrgInit.lngWarnWallTempMin = PgmData.HedDBInf.lngWarnWallTempMin / 1000
            End If
            ' Humidity follows bit 1 of lngDefSet here, but the pressure check below runs later
            ' and turns it off again. That order must be kept.
            If (PgmData.HedDBInf.lngDefSet And 1) = 1 Then
                g_PrgInit.PrgInit.lngHumi = 1
            Else
                g_PrgInit.PrgInit.lngHumi = 0
            End If
            ' The pressure type turns pressure on and turns off humidity and every control option,
            ' whatever the header bits said.
            If PgmData.HedDBInf.lngType = 1 AndAlso PgmData.HedDBInf.lngTypeDet = 0 Then
                g_PrgInit.PrgInit.lngPress = 1
                g_PrgInit.PrgInit.lngHumi = 0
                g_PrgInit.PrgInit.lngSample = 0
                g_PrgInit.PrgInit.lngWind = 0
                g_PrgInit.PrgInit.lngRef = 0
                g_PrgInit.PrgInit.lngHeater = 0
                g_PrgInit.PrgInit.lngDehu = 0
                g_PrgInit.PrgInit.lngSubHu = 0
                g_PrgInit.PrgInit.lngAutoDrain = 0
            Else
                g_PrgInit.PrgInit.lngPress = 0
            End If
            ' lngCompact is set for lngType 0 or 5 with lngTypeDet 1.
            If (PgmData.HedDBInf.lngType = 0 Or PgmData.HedDBInf.lngType = 5) AndAlso _
               PgmData.HedDBInf.lngTypeDet = 1 Then
                g_PrgInit.PrgInit.lngCompact = 1
            Else
                g_PrgInit.PrgInit.lngCompact = 0
            End If
            ' The two display variables end up holding the largest and the smallest value seen,
            ' which is why Min feeds the chart maximum. With at least one value they cross or
            ' meet, and the chart becomes that span widened by 10 on each side. Example: step
            ' temperatures 25.5 and 80 give a chart range of 15 to 90, and a single value of 23
            ' gives 13 to 33. With no value seen they stay at the header limits, and the full
            ' limits are used.
            If dbl_DspTempMin >= dbl_DspTempMax Then
                g_PrgInit.PrgInit.lngDspTempMax = CLng(Math.Ceiling(dbl_DspTempMin) + 10)
                g_PrgInit.PrgInit.lngDspTempMin = CLng(Math.Floor(dbl_DspTempMax) - 10)
            Else
                ' The fallback uses the limits just written to g_PrgInit. With data type 1 it is
                ' therefore -100 to 800, whatever the header held.
                g_PrgInit.PrgInit.lngDspTempMax = g_PrgInit.PrgInit.lngTempMax
                g_PrgInit.PrgInit.lngDspTempMin = g_PrgInit.PrgInit.lngTempMin
            End If
            ' The humidity chart range is not narrowed by step values; it always equals the
            ' limits.
            g_PrgInit.PrgInit.lngDspHumiMax = g_PrgInit.PrgInit.lngHumiMax
            g_PrgInit.PrgInit.lngDspHumiMin = g_PrgInit.PrgInit.lngHumiMin

            ' The chart limits are also kept as text in PgmData, taken from the whole-number
            ' values just set.
            PgmData.str_GTempMin = g_PrgInit.PrgInit.lngDspTempMin.ToString()
            PgmData.str_GTempMax = g_PrgInit.PrgInit.lngDspTempMax.ToString()

            ' Pressure uses the same crossing rule as temperature. Example: step pressures 100 and
            ' 200 give a chart range of 90 to 210.
            If dbl_DspPressMin >= dbl_DspPressMax Then
                ' Here the result goes through CSng, where temperature used CLng.
                g_PrgInit.PrgInit.lngDspPressMax = CSng(Math.Ceiling(dbl_DspPressMin) + 10)
                g_PrgInit.PrgInit.lngDspPressMin = CSng(Math.Floor(dbl_DspPressMax) - 10)
            Else
                ' The fallback uses the pressure limits in g_PrgInit, which are GetPressMax and 0
                ' for data type 1.
                g_PrgInit.PrgInit.lngDspPressMax = g_PrgInit.PrgInit.lngPressMax
                g_PrgInit.PrgInit.lngDspPressMin = g_PrgInit.PrgInit.lngPressMin
            End If
            PgmData.str_GPressMin = g_PrgInit.PrgInit.lngDspPressMin.ToString()
            PgmData.str_GPressMax = g_PrgInit.PrgInit.lngDspPressMax.ToString()

            ' When the running assembly's name equals gc_strPInspector, a file with another
            ' extension is kept but renamed to the g_strPgmx extension. Otherwise, a file without
            ' the g_strPrg extension loads but is marked not saved. Both checks compare extensions
            ' ignoring case.
            If asm.GetName().Name.ToString = gc_strPInspector Then
                ' Applies only when asm's name equals gc_strPInspector. The T_READ_PATTERN1
                ' warning is shown before the name changes.
                If System.IO.Path.GetExtension(PgmData.strPgmNameFull).ToLower <> g_strPgmx.ToLower Then
                    MessageBox.Show(MsgStrAdjustment(rm.getString("T_READ_PATTERN1")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    ' The new extension is applied to strFileName, the path as passed in.
                    ' Path.ChangeExtension only builds a string, so only the name held in PgmData
                    ' changes and nothing on disk is renamed.
                    PgmData.strPgmNameFull = System.IO.Path.ChangeExtension(strFileName, g_strPgmx)
                End If
            Else
                If System.IO.Path.GetExtension(PgmData.strPgmNameFull).ToLower <> g_strPrg.ToLower Then
                    MessageBox.Show(MsgStrAdjustment(rm.getString("T_READ_PATTERN2")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    ' The data stays loaded. Only the saved flag is cleared.
                    PgmData.blnPgmSave = False
                End If
            End If

            ' Success is returned even when values were corrected along the way. The corrections
            ' show only as warning boxes.
            Return enmPGREAD.Success

        Catch ex As Exception
            ' On any exception the message is shown and the result stays Other. PgmData may
            ' already hold partly loaded data at this point.
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Function

End Module
