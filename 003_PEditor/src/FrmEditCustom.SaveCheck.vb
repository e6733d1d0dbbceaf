' Checks the custom program being edited before it is registered, returning True only when every
' rule passes. It reads limits from g_PrgInit.PrgInit, step rows from g_PgmData2.str_Data and
' alarm and start values from the form's controls. The first rule that fails shows a warning box
' and returns False, so no later rule runs. The order is: alarm settings, finding the last used
' step, deriving start bounds from the limits and alarms, per-step rules, totals and repeat
' counts, memo and name, exit settings, then start values. Memo, exit target and start values are
' written into g_PgmData2.DataIdxInf along the way, and start controls may be changed, so those
' writes remain even when a later check returns False.
Option Strict Off
Option Explicit On
Namespace EditCustom
Partial Public Class FrmEditCustom
    Inherits System.Windows.Forms.Form

    '登録前チェック
    Private Function SaveCheck() As Boolean

        ' i walks step rows in the scans below and is later reused as the character index of the
        ' program name. j walks the 28 columns of a row, and only while the last step is being
        ' found.
        Dim i As Integer, j As Integer

        ' Holds the number of the last step row with any data, from 1 to 99. It bounds the
        ' per-step loop and is also the upper limit for the repeat-count targets near the end.
        Dim lngLastStep As Integer
        ' Must start at 0, because the row scan below treats any positive value as the signal to
        ' stop.
        lngLastStep = 0

        ' Every exception raised inside this block ends in the Catch, which shows the exception
        ' text and returns False. Examples are CSng or CLng on text that is not a number,
        ' Substring on a time text that is too short, and a value assigned to a NumericUpDown
        ' outside its Minimum and Maximum.
        Try

            Dim b_Humi As Boolean
            Dim b_Press As Boolean
            Dim b_WallTemp As Boolean
            ' These flags stay False for non-SetAll programs, so all alarm checks are skipped
            ' there.
            b_Humi = False
            b_Press = False
            b_WallTemp = False

            ' Sixteen limits, four for each of temperature, humidity, pressure and wall
            ' temperature. The setting range (Max/Min) bounds step and start values. The alarm
            ' range (WarnMax/WarnMin) bounds what the alarm controls may hold.
            Dim sngMaxTemp As Single
            Dim sngMinTemp As Single
            Dim sngWarnMaxTemp As Single
            Dim sngWarnMinTemp As Single
            Dim sngMaxHumi As Single
            Dim sngMinHumi As Single
            Dim sngWarnMaxHumi As Single
            Dim sngWarnMinHumi As Single
            Dim sngMaxPress As Single
            Dim sngMinPress As Single
            Dim sngWarnMaxPress As Single
            Dim sngWarnMinPress As Single
            Dim sngMaxWallTemp As Single
            Dim sngMinWallTemp As Single
            Dim sngWarnMaxWallTemp As Single
            Dim sngWarnMinWallTemp As Single

            ' The setting-range temperature limits are Integer fields widened to Single and used
            ' as stored, without the format rounding that humidity gets below.
            sngMaxTemp = g_PrgInit.PrgInit.lngTempMax  '設定値範囲：℃
            sngMinTemp = g_PrgInit.PrgInit.lngTempMin  '設定値範囲；℃
            sngWarnMaxTemp = g_PrgInit.PrgInit.sngWarnTempMax  '設定値範囲：℃
            sngWarnMinTemp = g_PrgInit.PrgInit.sngWarnTempMin  '設定値範囲；℃

            ' Unlike the other three quantities, humidity limits pass through GetRoundDownVal with
            ' the humidity format before use. Every humidity comparison and humidity message below
            ' uses these processed values.
            sngMaxHumi = GetRoundDownVal(g_PrgInit.PrgInit.lngHumiMax, g_PgmData2.HedDBInf.lngHumiFormat)  '設定値範囲：ＲＨ％
            sngMinHumi = GetRoundDownVal(g_PrgInit.PrgInit.lngHumiMin, g_PgmData2.HedDBInf.lngHumiFormat)  '設定値範囲：ＲＨ％
            sngWarnMaxHumi = GetRoundDownVal(g_PrgInit.PrgInit.lngWarnHumiMax, g_PgmData2.HedDBInf.lngHumiFormat) '警報値
            sngWarnMinHumi = GetRoundDownVal(g_PrgInit.PrgInit.lngWarnHumiMin, g_PgmData2.HedDBInf.lngHumiFormat) '警報値


            ' Pressure limits are taken from the init fields as they are. Their alarm pair is
            ' compared only with the pressure alarm controls, never with step data.
            sngMaxPress = g_PrgInit.PrgInit.lngPressMax  '設定値範囲
            sngMinPress = g_PrgInit.PrgInit.lngPressMin  '設定値範囲
            sngWarnMaxPress = g_PrgInit.PrgInit.lngWarnPressMax '警報値
            sngWarnMinPress = g_PrgInit.PrgInit.lngWarnPressMin '警報値

            ' Wall-temperature limits, like pressure, are used without rounding. The first pair
            ' later bounds step column 4 and the wall-temperature start value.
            sngMaxWallTemp = g_PrgInit.PrgInit.lngWallTempMax  '設定値範囲：℃
            sngMinWallTemp = g_PrgInit.PrgInit.lngWallTempMin  '設定値範囲；℃
            sngWarnMaxWallTemp = g_PrgInit.PrgInit.lngWarnWallTempMax '警報値
            sngWarnMinWallTemp = g_PrgInit.PrgInit.lngWarnWallTempMin '警報値

            '■温度・湿度・気圧・防壁の使用可否
            If g_PrgInit.PrgInit.lngPrgDataType = enmPGDATA_PRGDATATYPE.SetAll Then

                '使用時のみ
                '温湿度計装備の場合
                If g_PrgInit.PrgInit.lngType = enmPGDATA_TYPE.ThermoHygro Or g_PrgInit.PrgInit.lngType = enmPGDATA_TYPE.Custom Then
                    ' Humidity alarms are checked only for the ThermoHygro or Custom type with lngHumi =
                    ' 1. Pressure alarms need the Oven or Custom type with lngPress = 1. Wall
                    ' temperature alarms need Custom with lngWallTemp = 1.
                    If g_PrgInit.PrgInit.lngHumi = 1 Then b_Humi = True
                End If
                '減圧装備の場合
                If g_PrgInit.PrgInit.lngType = enmPGDATA_TYPE.Oven Or g_PrgInit.PrgInit.lngType = enmPGDATA_TYPE.Custom Then
                    If g_PrgInit.PrgInit.lngPress = 1 Then b_Press = True
                End If
                '防壁装備の場合。防壁温度
                If g_PrgInit.PrgInit.lngType = enmPGDATA_TYPE.Custom Then
                    If g_PrgInit.PrgInit.lngWallTemp = 1 Then b_WallTemp = True
                End If

                '温度異常
                If g_PgmData2.HedDBInf.blnWarnMax(0) = True AndAlso g_PgmData2.HedDBInf.blnWarnMin(0) = True Then
                    ' Index 0 of blnWarnMax and blnWarnMin goes with the temperature controls, 1
                    ' with humidity, 2 with wall temperature and 6 with pressure, as the pairs
                    ' below show. The order test runs only when both alarms are on. Equal values
                    ' pass, so a lower alarm of 80 with an upper alarm of 80 is accepted, while 81
                    ' with 80 is refused.
                    If NUD_WarnTempMin.Value > NUD_WarnTempMax.Value Then
                        MessageBox.Show(MsgStrAdjustment(rm.getString("T_SET_WARNTEMP_ERR") & vbCrLf & rm.getString("T_SET_ERR2")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                        SaveCheck = False
                        Exit Function
                    End If
                End If

                '温度警報
                If g_PgmData2.HedDBInf.blnWarnMax(0) = True Then
                    ' The upper alarm must lie between sngWarnMinTemp and sngWarnMaxTemp, both
                    ' ends allowed. With an alarm range of -50 to 200, an upper alarm of 210 fails
                    ' here, and so would one of -60. The message shows the range rounded with the
                    ' temperature format.
                    If sngWarnMaxTemp < System.Convert.ToSingle(NUD_WarnTempMax.Value) OrElse System.Convert.ToSingle(NUD_WarnTempMax.Value) < sngWarnMinTemp Then
                        MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WARNTEMPABS") & " " & rm.getString("UPPER") & " " & rm.getString("T_RANGE_ERR")) & vbCrLf & vbCrLf & MsgStrAdjustment(rm.getString("READ_TEMP") & "：" & GetRoundDownVal(sngWarnMinTemp, g_PgmData2.HedDBInf.lngTempFormat).ToString(g_PgmData2.HedDBInf.strTempFormat) & " " & rm.getString("KARA") & " " & GetRoundDownVal(sngWarnMaxTemp, g_PgmData2.HedDBInf.lngTempFormat).ToString(g_PgmData2.HedDBInf.strTempFormat)), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                        SaveCheck = False
                        Exit Function
                    End If
                End If
                '温度警報
                If g_PgmData2.HedDBInf.blnWarnMin(0) = True Then
                    ' The lower alarm gets the same two-sided test as the upper one, so it may not
                    ' exceed sngWarnMaxTemp either. Because the order test ran first, a reversed
                    ' pair is always reported as reversed before any range message.
                    If System.Convert.ToSingle(NUD_WarnTempMin.Value) < sngWarnMinTemp OrElse sngWarnMaxTemp < System.Convert.ToSingle(NUD_WarnTempMin.Value) Then
                        MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WARNTEMPABS") & " " & rm.getString("LOWER") & " " & rm.getString("T_RANGE_ERR")) & vbCrLf & vbCrLf & MsgStrAdjustment(rm.getString("READ_TEMP") & "：" & GetRoundDownVal(sngWarnMinTemp, g_PgmData2.HedDBInf.lngTempFormat).ToString(g_PgmData2.HedDBInf.strTempFormat) & " " & rm.getString("KARA") & " " & GetRoundDownVal(sngWarnMaxTemp, g_PgmData2.HedDBInf.lngTempFormat).ToString(g_PgmData2.HedDBInf.strTempFormat)), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                        SaveCheck = False
                        Exit Function
                    End If
                End If

                ' The humidity alarm checks mirror the temperature ones: first the order of lower
                ' and upper, then each enabled alarm against the rounded humidity alarm range.
                ' They are reached only for the ThermoHygro or Custom type with the humidity
                ' switch on.
                If b_Humi = True Then
                    '湿度異常
                    If g_PgmData2.HedDBInf.blnWarnMax(1) = True AndAlso g_PgmData2.HedDBInf.blnWarnMin(1) = True Then
                        If NUD_WarnHumiMin.Value > NUD_WarnHumiMax.Value Then
                            MessageBox.Show(MsgStrAdjustment(rm.getString("T_SET_WARNHUMI_ERR") & vbCrLf & rm.getString("T_SET_ERR2")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                            SaveCheck = False
                            Exit Function
                        End If
                    End If
                    '湿度警報
                    If g_PgmData2.HedDBInf.blnWarnMax(1) = True Then
                        If sngWarnMaxHumi < System.Convert.ToSingle(NUD_WarnHumiMax.Value) OrElse System.Convert.ToSingle(NUD_WarnHumiMax.Value) < sngWarnMinHumi Then
                            MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WARNHUMIABS") & " " & rm.getString("UPPER") & " " & rm.getString("T_RANGE_ERR")) & vbCrLf & vbCrLf & MsgStrAdjustment(rm.getString("READ_HUMI") & "：" & GetRoundDownVal(sngWarnMinHumi, g_PgmData2.HedDBInf.lngHumiFormat).ToString(g_PgmData2.HedDBInf.strHumiFormat) & " " & rm.getString("KARA") & " " & GetRoundDownVal(sngWarnMaxHumi, g_PgmData2.HedDBInf.lngHumiFormat).ToString(g_PgmData2.HedDBInf.strHumiFormat)), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                            SaveCheck = False
                            Exit Function
                        End If
                    End If
                    '湿度警報
                    If g_PgmData2.HedDBInf.blnWarnMin(1) = True Then
                        If System.Convert.ToSingle(NUD_WarnHumiMin.Value) < sngWarnMinHumi OrElse sngWarnMaxHumi < System.Convert.ToSingle(NUD_WarnHumiMin.Value) Then
                            MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WARNHUMIABS") & " " & rm.getString("LOWER") & " " & rm.getString("T_RANGE_ERR")) & vbCrLf & vbCrLf & MsgStrAdjustment(rm.getString("READ_HUMI") & "：" & GetRoundDownVal(sngWarnMinHumi, g_PgmData2.HedDBInf.lngHumiFormat).ToString(g_PgmData2.HedDBInf.strHumiFormat) & " " & rm.getString("KARA") & " " & GetRoundDownVal(sngWarnMaxHumi, g_PgmData2.HedDBInf.lngHumiFormat).ToString(g_PgmData2.HedDBInf.strHumiFormat)), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                            SaveCheck = False
                            Exit Function
                        End If
                    End If
                End If

                ' Pressure alarms use index 6 of the alarm flags and the pressure alarm range. The
                ' range messages format the pressure limits with the temperature format fields, so
                ' pressure is shown with the same decimals as temperature.
                If b_Press = True Then
                    '気圧異常
                    If g_PgmData2.HedDBInf.blnWarnMax(6) = True AndAlso g_PgmData2.HedDBInf.blnWarnMin(6) = True Then
                        If NUD_WarnPressMin.Value > NUD_WarnPressMax.Value Then
                            MessageBox.Show(MsgStrAdjustment(rm.getString("T_SET_WARNPRESS_ERR") & vbCrLf & rm.getString("T_SET_ERR2")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                            SaveCheck = False
                            Exit Function
                        End If
                    End If

                    '気圧警報
                    If g_PgmData2.HedDBInf.blnWarnMax(6) = True Then
                        If sngWarnMaxPress < System.Convert.ToSingle(NUD_WarnPressMax.Value) OrElse System.Convert.ToSingle(NUD_WarnPressMax.Value) < sngWarnMinPress Then
                            MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WARNPRESSABS") & " " & rm.getString("UPPER") & " " & rm.getString("T_RANGE_ERR")) & vbCrLf & vbCrLf & MsgStrAdjustment(rm.getString("READ_PRESS") & "：" & GetRoundDownVal(sngWarnMinPress, g_PgmData2.HedDBInf.lngTempFormat).ToString(g_PgmData2.HedDBInf.strTempFormat) & " " & rm.getString("KARA") & " " & GetRoundDownVal(sngWarnMaxPress, g_PgmData2.HedDBInf.lngTempFormat).ToString(g_PgmData2.HedDBInf.strTempFormat)), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                            SaveCheck = False
                            Exit Function
                        End If
                    End If
                    '気圧警報
                    If g_PgmData2.HedDBInf.blnWarnMin(6) = True Then
                        If System.Convert.ToSingle(NUD_WarnPressMin.Value) < sngWarnMinPress OrElse sngWarnMaxPress < System.Convert.ToSingle(NUD_WarnPressMin.Value) Then
                            MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WARNPRESSABS") & " " & rm.getString("LOWER") & " " & rm.getString("T_RANGE_ERR")) & vbCrLf & vbCrLf & MsgStrAdjustment(rm.getString("READ_PRESS") & "：" & GetRoundDownVal(sngWarnMinPress, g_PgmData2.HedDBInf.lngTempFormat).ToString(g_PgmData2.HedDBInf.strTempFormat) & " " & rm.getString("KARA") & " " & GetRoundDownVal(sngWarnMaxPress, g_PgmData2.HedDBInf.lngTempFormat).ToString(g_PgmData2.HedDBInf.strTempFormat)), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                            SaveCheck = False
                            Exit Function
                        End If
                    End If
                End If

                ' Wall-temperature alarms use index 2 of the alarm flags and can be reached only
                ' for the Custom type with lngWallTemp equal to 1.
                If b_WallTemp = True Then
                    '防壁温度異常
                    If g_PgmData2.HedDBInf.blnWarnMax(2) = True AndAlso g_PgmData2.HedDBInf.blnWarnMin(2) = True Then
                        If NUD_WarnWallTempMin.Value > NUD_WarnWallTempMax.Value Then
                            MessageBox.Show(MsgStrAdjustment(rm.getString("T_SET_WARNWALLTEMP_ERR") & vbCrLf & rm.getString("T_SET_ERR2")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                            SaveCheck = False
                            Exit Function
                        End If
                    End If
                    '防壁温度警報
                    If g_PgmData2.HedDBInf.blnWarnMax(2) = True Then
                        If sngWarnMaxWallTemp < System.Convert.ToSingle(NUD_WarnWallTempMax.Value) OrElse System.Convert.ToSingle(NUD_WarnWallTempMax.Value) < sngWarnMinWallTemp Then
                            MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WARNWALLTEMPABS") & " " & rm.getString("UPPER") & " " & rm.getString("T_RANGE_ERR")) & vbCrLf & vbCrLf & MsgStrAdjustment(rm.getString("READ_WALLTEMP") & "：" & GetRoundDownVal(sngWarnMinWallTemp, g_PgmData2.HedDBInf.lngTempFormat).ToString(g_PgmData2.HedDBInf.strTempFormat) & " " & rm.getString("KARA") & " " & GetRoundDownVal(sngWarnMaxWallTemp, g_PgmData2.HedDBInf.lngTempFormat).ToString(g_PgmData2.HedDBInf.strTempFormat)), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                            SaveCheck = False
                            Exit Function
                        End If
                    End If
                    '防壁温度警報
                    If g_PgmData2.HedDBInf.blnWarnMin(2) = True Then
                        If System.Convert.ToSingle(NUD_WarnWallTempMin.Value) < sngWarnMinWallTemp OrElse sngWarnMaxWallTemp < System.Convert.ToSingle(NUD_WarnWallTempMin.Value) Then
                            MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WARNWALLTEMPABS") & " " & rm.getString("LOWER") & " " & rm.getString("T_RANGE_ERR")) & vbCrLf & vbCrLf & MsgStrAdjustment(rm.getString("READ_WALLTEMP") & "：" & GetRoundDownVal(sngWarnMinWallTemp, g_PgmData2.HedDBInf.lngTempFormat).ToString(g_PgmData2.HedDBInf.strTempFormat) & " " & rm.getString("KARA") & " " & GetRoundDownVal(sngWarnMaxWallTemp, g_PgmData2.HedDBInf.lngTempFormat).ToString(g_PgmData2.HedDBInf.strTempFormat)), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                            SaveCheck = False
                            Exit Function
                        End If
                    End If
                End If
            End If

            '一番下のステップ数を求める。
            For i = 99 To 1 Step -1
                '空白じゃなければ、格納し終了
                For j = 1 To 28
                    ' The first non-empty cell found, scanning from row 99 downward, fixes the
                    ' last step. With data in rows 1 to 5 and nothing below, rows 99 to 6 are
                    ' passed over and lngLastStep becomes 5. Blank rows after the last step are
                    ' ignored. Blank rows before it are caught later by the column 1 test.
                    If g_PgmData2.str_Data(i, j) <> "" Then
                        lngLastStep = i
                        Exit For
                    End If
                Next j
                ' The inner Exit For leaves only the column loop, so this second test is what ends
                ' the row scan once a row has been found.
                If lngLastStep > 0 Then
                    Exit For
                End If
            Next i

            '格納するデータがない
            If lngLastStep < 1 Then
                ' An all-blank grid leaves lngLastStep at 0, so nothing would be stored. The
                ' function stops here before any per-step rule or start-value write runs.
                MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_NOT")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                SaveCheck = False
                Exit Function
            End If

            ' Upper bound for step and start temperatures: the lower of the range maximum and the
            ' upper alarm when that alarm is on, otherwise the range maximum. With a range maximum
            ' of 180 and an upper alarm of 150, steps may go up to 150. With the alarm off, they
            ' may go up to 180.
            Dim sngStartTemp As Single
            If g_PgmData2.HedDBInf.blnWarnMax(0) Then
                ' The comparison uses the Decimal control value turned into Single, so an upper
                ' alarm equal to the range maximum takes the Else branch and gives the same
                ' number.
                If System.Convert.ToSingle(NUD_WarnTempMax.Value) > sngMaxTemp Then
                    sngStartTemp = sngMaxTemp
                Else
                    sngStartTemp = System.Convert.ToSingle(NUD_WarnTempMax.Value)
                End If
            Else
                sngStartTemp = sngMaxTemp
            End If

            Dim sngStartTempMin As Single
            ' The lower bound mirrors the upper one: the higher of the range minimum and the lower
            ' alarm when that alarm is on. A range minimum of -40 with a lower alarm of -20 gives
            ' -20, so a step at -30 is refused later.
            If g_PgmData2.HedDBInf.blnWarnMin(0) Then
                If System.Convert.ToSingle(NUD_WarnTempMin.Value) > sngMinTemp Then
                    sngStartTempMin = System.Convert.ToSingle(NUD_WarnTempMin.Value)
                Else
                    sngStartTempMin = sngMinTemp
                End If
            Else
                sngStartTempMin = sngMinTemp
            End If

            ' Humidity bounds are held as Single, like the temperature and pressure bounds, so an
            ' alarm of 85.5 keeps its fraction.
            Dim lngStartHumi As Single
            ' These humidity bounds read the alarm flags and controls whatever b_Humi is, because
            ' b_Humi gates only the alarm validation above, not this derivation. With a rounded
            ' maximum of 95 and an upper alarm of 85.5, the upper bound becomes 85.5.
            If g_PgmData2.HedDBInf.blnWarnMax(1) Then
                If System.Convert.ToSingle(NUD_WarnHumiMax.Value) > sngMaxHumi Then
                    lngStartHumi = sngMaxHumi
                Else
                    lngStartHumi = System.Convert.ToSingle(NUD_WarnHumiMax.Value)
                End If
            Else
                lngStartHumi = sngMaxHumi
            End If

            Dim lngStartHumiMin As Single
            If g_PgmData2.HedDBInf.blnWarnMin(1) Then
                If System.Convert.ToSingle(NUD_WarnHumiMin.Value) > sngMinHumi Then
                    lngStartHumiMin = System.Convert.ToSingle(NUD_WarnHumiMin.Value)
                Else
                    lngStartHumiMin = sngMinHumi
                End If
            Else
                lngStartHumiMin = sngMinHumi
            End If

            Dim sngStartPress As Single
            ' Pressure bounds follow the same rule using index 6. The comparison is on Single
            ' values, so an upper alarm of 1013.5 against a range maximum of 1013 counts as above
            ' it and the bound stays 1013.
            If g_PgmData2.HedDBInf.blnWarnMax(6) Then
                If System.Convert.ToSingle(NUD_WarnPressMax.Value) > sngMaxPress Then 'Warning大がPress大より大きいか。
                    sngStartPress = sngMaxPress
                Else
                    sngStartPress = System.Convert.ToSingle(NUD_WarnPressMax.Value)
                End If
            Else
                sngStartPress = sngMaxPress
            End If

            Dim sngStartPressMin As Single
            If g_PgmData2.HedDBInf.blnWarnMin(6) Then
                If System.Convert.ToSingle(NUD_WarnPressMin.Value) > sngMinPress Then 'Warning小がPress小より大きいか。
                    sngStartPressMin = System.Convert.ToSingle(NUD_WarnPressMin.Value)
                Else
                    sngStartPressMin = sngMinPress
                End If
            Else
                sngStartPressMin = sngMinPress
            End If

            Dim sngStartWallTemp As Single
            ' Wall-temperature bounds use index 2 with the wall-temperature setting range, which
            ' gives the same clamp-to-alarm result as for temperature.
            If g_PgmData2.HedDBInf.blnWarnMax(2) Then
                If System.Convert.ToSingle(NUD_WarnWallTempMax.Value) > sngMaxWallTemp Then
                    sngStartWallTemp = sngMaxWallTemp
                Else
                    sngStartWallTemp = System.Convert.ToSingle(NUD_WarnWallTempMax.Value)
                End If
            Else
                sngStartWallTemp = sngMaxWallTemp
            End If

            Dim sngStartWallTempMin As Single
            If g_PgmData2.HedDBInf.blnWarnMin(2) Then
                If System.Convert.ToSingle(NUD_WarnWallTempMin.Value) > sngMinWallTemp Then
                    sngStartWallTempMin = System.Convert.ToSingle(NUD_WarnWallTempMin.Value)
                Else
                    sngStartWallTempMin = sngMinWallTemp
                End If
            Else
                sngStartWallTempMin = sngMinWallTemp
            End If

            ' Each step from 1 to lngLastStep is checked in turn. The first failing rule ends the
            ' whole function, and most messages name the step number.
            For i = 1 To lngLastStep

                '未入力チェック
                If g_PgmData2.str_Data(i, 1) = "" Then
                    ' Column 1 may not be blank for any step up to the last used one, so an empty
                    ' row inside the program is refused here. A cell holding the NAS resource text
                    ' or the literal NOTHING passes this test and is treated below as temperature
                    ' not set.
                    MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_OP_TEMP")) & vbCrLf & rm.getString("STEP_N") & "：" & i, rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    SaveCheck = False
                    Exit Function
                End If

                ' Each flag is True when its column holds something other than blank, the NAS text
                ' or NOTHING: column 1 for temperature, 2 for humidity, 3 for pressure, 4 for wall
                ' temperature. Humidity, pressure and wall temperature also need their init switch
                ' equal to 1, whatever the equipment type. Locals declared inside a loop keep
                ' their value between passes in VB, but every path below assigns each flag, so
                ' nothing carries over from the previous step.
                Dim b_Temp2 As Boolean
                Dim b_Humi2 As Boolean
                Dim b_Press2 As Boolean
                Dim b_WallTemp2 As Boolean
                If g_PgmData2.str_Data(i, 1) <> rm.getString("NAS") AndAlso g_PgmData2.str_Data(i, 1) <> "NOTHING" AndAlso g_PgmData2.str_Data(i, 1) <> "" Then
                    b_Temp2 = True
                Else
                    b_Temp2 = False
                End If
                If g_PrgInit.PrgInit.lngHumi = 1 Then
                    If g_PgmData2.str_Data(i, 2) <> rm.getString("NAS") AndAlso g_PgmData2.str_Data(i, 2) <> "NOTHING" AndAlso g_PgmData2.str_Data(i, 2) <> "" Then
                        b_Humi2 = True
                    Else
                        b_Humi2 = False
                    End If
                Else
                    b_Humi2 = False
                End If
                If g_PrgInit.PrgInit.lngPress = 1 Then
                    If g_PgmData2.str_Data(i, 3) <> rm.getString("NAS") AndAlso g_PgmData2.str_Data(i, 3) <> "NOTHING" AndAlso g_PgmData2.str_Data(i, 3) <> "" Then
                        b_Press2 = True
                    Else
                        b_Press2 = False
                    End If
                Else
                    b_Press2 = False
                End If
                If g_PrgInit.PrgInit.lngWallTemp = 1 Then
                    If g_PgmData2.str_Data(i, 4) <> rm.getString("NAS") AndAlso g_PgmData2.str_Data(i, 4) <> "NOTHING" AndAlso g_PgmData2.str_Data(i, 4) <> "" Then
                        b_WallTemp2 = True
                    Else
                        b_WallTemp2 = False
                    End If
                Else
                    b_WallTemp2 = False
                End If

                ' Range tests against the derived start bounds run only for SetAll programs. Other
                ' data types go straight to the combination rules that follow.
                If g_PrgInit.PrgInit.lngPrgDataType = enmPGDATA_PRGDATATYPE.SetAll Then

                    ' A set step temperature must lie within sngStartTempMin to sngStartTemp
                    ' inclusive. CSng of text that is not a number throws, and the Catch ends the
                    ' check with False.
                    If b_Temp2 = True Then
                        '運転モード・温度
                        If CSng(g_PgmData2.str_Data(i, 1)) < sngStartTempMin OrElse CSng(g_PgmData2.str_Data(i, 1)) > sngStartTemp Then
                            MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_TEMP_ERR")) & vbCrLf & rm.getString("STEP_N") & "：" & i & vbCrLf & rm.getString("T_STEP_ERR2_1") & rm.getString("TEMP") & rm.getString("T_STEP_ERR2_2") & rm.getString("TEMP") & rm.getString("T_STEP_ERR2_3") & vbCrLf & vbCrLf & MsgStrAdjustment(rm.getString("READ_TEMP") & "：" & GetRoundDownVal(sngStartTempMin, g_PgmData2.HedDBInf.lngTempFormat).ToString(g_PgmData2.HedDBInf.strTempFormat) & " " & rm.getString("KARA") & " " & GetRoundDownVal(sngStartTemp, g_PgmData2.HedDBInf.lngTempFormat).ToString(g_PgmData2.HedDBInf.strTempFormat)), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                            SaveCheck = False
                            Exit Function
                        End If
                    End If

                    ' Humidity steps are range-tested whenever lngType is not 1, against
                    ' lngStartHumiMin and lngStartHumi. The message rounds both bounds with the
                    ' humidity format.
                    If g_PrgInit.PrgInit.lngType <> 1 Then
                        '運転モード・湿度
                        If b_Humi2 = True Then
                            ' With humidity bounds of 20 to 85.5, a step value of 86 fails and a
                            ' value of 85.5 passes.
                            If CSng(g_PgmData2.str_Data(i, 2)) < lngStartHumiMin OrElse CSng(g_PgmData2.str_Data(i, 2)) > lngStartHumi Then
                                MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_HUMI_ERR")) & vbCrLf & rm.getString("STEP_N") & "：" & i & vbCrLf & rm.getString("T_STEP_ERR2_1") & rm.getString("HUMI") & rm.getString("T_STEP_ERR2_2") & rm.getString("HUMI") & rm.getString("T_STEP_ERR2_3") & vbCrLf & vbCrLf & MsgStrAdjustment(rm.getString("READ_HUMI") & "：" & GetRoundDownVal(lngStartHumiMin, g_PgmData2.HedDBInf.lngHumiFormat).ToString(g_PgmData2.HedDBInf.strHumiFormat) & " " & rm.getString("KARA") & " " & GetRoundDownVal(lngStartHumi, g_PgmData2.HedDBInf.lngHumiFormat).ToString(g_PgmData2.HedDBInf.strHumiFormat)), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                                SaveCheck = False
                                Exit Function
                            End If
                        End If
                    End If

                    '減圧があれば
                    If g_PrgInit.PrgInit.lngType <> enmPGDATA_TYPE.ThermoHygro Then
                        If b_Press2 = True Then
                            ' AndAlso binds tighter than OrElse. For the Oven type, the step
                            ' pressure is range-checked only when column 5 is none of OFF_F,
                            ' AIREXPOSURE, VACUUMING or INERT. Custom steps are always checked.
                            If enmPGDATA_TYPE.Oven = g_PrgInit.PrgInit.lngType AndAlso (g_PgmData2.str_Data(i, 5) <> rm.getString("OFF_F") AndAlso g_PgmData2.str_Data(i, 5) <> rm.getString("AIREXPOSURE") AndAlso g_PgmData2.str_Data(i, 5) <> rm.getString("VACUUMING") AndAlso g_PgmData2.str_Data(i, 5) <> rm.getString("INERT")) _
                           OrElse enmPGDATA_TYPE.Custom = g_PrgInit.PrgInit.lngType Then
                                '気圧
                                If CSng(g_PgmData2.str_Data(i, 3)) < sngStartPressMin OrElse CSng(g_PgmData2.str_Data(i, 3)) > sngStartPress Then
                                    ' The pressure message gives the start bounds, not the raw
                                    ' setting range, so after a clamp to an alarm the user sees
                                    ' the narrower figures.
                                    MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_PRESS_ERR")) & vbCrLf & rm.getString("STEP_N") & "：" & i & vbCrLf & rm.getString("T_STEP_ERR2_1") & rm.getString("PRESS") & rm.getString("T_STEP_ERR2_2") & rm.getString("PRESS") & rm.getString("T_STEP_ERR2_3") & vbCrLf & vbCrLf & MsgStrAdjustment(rm.getString("READ_PRESS") & "：" & GetRoundDownVal(sngStartPressMin, g_PgmData2.HedDBInf.lngTempFormat).ToString(g_PgmData2.HedDBInf.strTempFormat) & " " & rm.getString("KARA") & " " & GetRoundDownVal(sngStartPress, g_PgmData2.HedDBInf.lngTempFormat).ToString(g_PgmData2.HedDBInf.strTempFormat)), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                                    SaveCheck = False
                                    Exit Function
                                End If
                            End If
                        End If
                    End If

                    '恒温箱なら、防壁温度の範囲内かをチェックする。
                    If g_PrgInit.PrgInit.lngType = enmPGDATA_TYPE.Custom Then
                        ' Column 4 is range-tested only for the Custom type. For other types
                        ' b_WallTemp2 can still be True and then counts in the combination rules
                        ' below without any range test.
                        If b_WallTemp2 = True Then
                            '防壁
                            If CSng(g_PgmData2.str_Data(i, 4)) < sngStartWallTempMin OrElse CSng(g_PgmData2.str_Data(i, 4)) > sngStartWallTemp Then
                                MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_WALLTEMP_ERR")) & vbCrLf & rm.getString("STEP_N") & "：" & i & vbCrLf & rm.getString("T_STEP_ERR2_1") & rm.getString("WALLTEMP") & rm.getString("T_STEP_ERR2_2") & rm.getString("WALLTEMP") & rm.getString("T_STEP_ERR2_3") & vbCrLf & vbCrLf & MsgStrAdjustment(rm.getString("READ_WALLTEMP") & "：" & GetRoundDownVal(sngStartWallTempMin, g_PgmData2.HedDBInf.lngTempFormat).ToString(g_PgmData2.HedDBInf.strTempFormat) & " " & rm.getString("KARA") & " " & GetRoundDownVal(sngStartWallTemp, g_PgmData2.HedDBInf.lngTempFormat).ToString(g_PgmData2.HedDBInf.strTempFormat)), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                                SaveCheck = False
                                Exit Function
                            End If
                        End If
                    End If

                End If

                '温度・湿度・気圧・防壁温度が全部未設定
                If b_Temp2 = False AndAlso b_Humi2 = False AndAlso b_Press2 = False AndAlso b_WallTemp2 = False Then
                    ' A step with none of the four values set is refused. The message key depends
                    ' only on whether the pressure switch is on.
                    If g_PrgInit.PrgInit.lngPress = 1 Then
                        MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_ERROR_TEMP_PRESS_NON")) & vbCrLf & rm.getString("STEP_N") & "：" & i, rm.getString("TAITL"), MessageBoxButtons.OK,
                                        MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    Else
                        MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_ERROR_TEMP_NON")) & vbCrLf & rm.getString("STEP_N") & "：" & i, rm.getString("TAITL"), MessageBoxButtons.OK,
                                        MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    End If
                    SaveCheck = False
                    Exit Function
                End If

                '温度なし、湿度のみ
                If b_Temp2 = False Then
                    ' This block and the later ones with b_Temp2 False together refuse every
                    ' temperature-less step except one: pressure alone with column 8 not ON_F.
                    ' Humidity alone fails here, wall temperature alone at the next block,
                    ' pressure alone with sampling on after that, and the two- and three-value
                    ' mixes further down.
                    If b_Humi2 = True AndAlso b_Press2 = False AndAlso b_WallTemp2 = False Then
                        MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_ERROR_HUM_TEMP_NON")) & vbCrLf & rm.getString("STEP_N") & "：" & i, rm.getString("TAITL"), MessageBoxButtons.OK,
                                        MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                        SaveCheck = False
                        Exit Function
                    End If
                End If

                '温度・湿度・気圧なし、防壁温度のみ
                If b_Temp2 = False AndAlso b_Humi2 = False AndAlso b_Press2 = False Then
                    ' Reached only when temperature, humidity and pressure are all unset, so this
                    ' refuses a step whose only value is wall temperature.
                    If b_WallTemp2 = True Then
                        MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_ERROR_WALL_TEMP_NON")) & vbCrLf & rm.getString("STEP_N") & "：" & i, rm.getString("TAITL"), MessageBoxButtons.OK,
                                        MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                        SaveCheck = False
                        Exit Function
                    End If
                End If

                ' Pressure alone without temperature is refused only when column 8 is ON_F. Unlike
                ' the sampling rules that follow, this rule applies to every data type, not just
                ' SetAll.
                If b_Temp2 = False AndAlso g_PgmData2.str_Data(i, 8) = rm.getString("ON_F") AndAlso b_Humi2 = False Then
                    If b_Press2 = True AndAlso b_WallTemp2 = False Then
                        MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_ERROR_SAMPLE_TEMP_NON")) & vbCrLf & rm.getString("STEP_N") & "：" & i, rm.getString("TAITL"), MessageBoxButtons.OK,
                                        MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                        SaveCheck = False
                        Exit Function
                    End If
                End If

                'サンプル時間
                If g_PrgInit.PrgInit.lngPrgDataType = enmPGDATA_PRGDATATYPE.SetAll Then
                    ' In SetAll programs with temperature set and sampling ON (column 8 = ON_F),
                    ' the blocks below reject every added channel combination except one: humidity
                    ' plus pressure without wall temperature, when lngHumiPressCtrl is not
                    ' SetOFF. Temperature alone passes.
                    If b_Temp2 = True AndAlso g_PgmData2.str_Data(i, 8) = rm.getString("ON_F") Then
                        ' For example, a SetAll step with temperature 25, humidity 60, blank
                        ' pressure and wall cells and column 8 ON_F stops here with
                        ' T_STEP_SAMPLE_ERR.
                        If b_Humi2 = True AndAlso b_Press2 = False AndAlso b_WallTemp2 = False Then
                            MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_SAMPLE_ERR")) & vbCrLf & rm.getString("STEP_N") & "：" & i, rm.getString("TAITL"), MessageBoxButtons.OK,
                                            MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                            SaveCheck = False
                            Exit Function
                        End If
                    End If
                End If

                'サンプル時間
                If g_PrgInit.PrgInit.lngPrgDataType = enmPGDATA_PRGDATATYPE.SetAll Then
                    If b_Temp2 = True AndAlso g_PgmData2.str_Data(i, 8) = rm.getString("ON_F") AndAlso b_Humi2 = False Then
                        ' Temperature with pressure only and sampling on gets its own message key,
                        ' T_STEP_SAMPLE_ERR1. The same key is used later for temperature with
                        ' pressure and wall temperature.
                        If b_Press2 = True AndAlso b_WallTemp2 = False Then
                            MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_SAMPLE_ERR1")) & vbCrLf & rm.getString("STEP_N") & "：" & i, rm.getString("TAITL"), MessageBoxButtons.OK,
                                            MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                            SaveCheck = False
                            Exit Function
                        End If
                    End If
                End If

                'サンプル時間
                If g_PrgInit.PrgInit.lngPrgDataType = enmPGDATA_PRGDATATYPE.SetAll Then
                    If b_Temp2 = True AndAlso g_PgmData2.str_Data(i, 8) = rm.getString("ON_F") AndAlso b_Humi2 = False AndAlso b_Press2 = False Then
                        ' Temperature with wall temperature only and sampling on is refused with
                        ' T_STEP_SAMPLE_ERR2, the only use of that key.
                        If b_WallTemp2 = True Then
                            MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_SAMPLE_ERR2")) & vbCrLf & rm.getString("STEP_N") & "：" & i, rm.getString("TAITL"), MessageBoxButtons.OK,
                                            MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                            SaveCheck = False
                            Exit Function
                        End If
                    End If
                End If

                '温度なし、湿度・気圧あり
                If b_Temp2 = False Then
                    If b_Humi2 = True Then
                        ' Humidity and pressure without temperature reuse the
                        ' humidity-without-temperature message, as do the humidity-and-wall and
                        ' all-three cases further down.
                        If b_Press2 = True AndAlso b_WallTemp2 = False Then
                            MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_ERROR_HUM_TEMP_NON")) & vbCrLf & rm.getString("STEP_N") & "：" & i, rm.getString("TAITL"), MessageBoxButtons.OK,
                                            MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                            SaveCheck = False
                            Exit Function
                        End If
                    End If
                End If

                '温度なし、湿度・防壁温度あり
                If b_Temp2 = False Then
                    ' Humidity with wall temperature and no pressure, still without temperature,
                    ' also ends here regardless of column 8.
                    If b_Humi2 = True AndAlso b_Press2 = False Then
                        If b_WallTemp2 = True Then
                            MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_ERROR_HUM_TEMP_NON")) & vbCrLf & rm.getString("STEP_N") & "：" & i, rm.getString("TAITL"), MessageBoxButtons.OK,
                                            MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                            SaveCheck = False
                            Exit Function
                        End If
                    End If
                End If

                '温度・湿度なし、気圧・防壁温度あり
                If b_Temp2 = False AndAlso b_Humi2 = False Then
                    ' Pressure with wall temperature, without temperature or humidity, reuses the
                    ' wall-temperature-only message.
                    If b_Press2 = True Then
                        If b_WallTemp2 = True Then
                            MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_ERROR_WALL_TEMP_NON")) & vbCrLf & rm.getString("STEP_N") & "：" & i, rm.getString("TAITL"), MessageBoxButtons.OK,
                                            MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                            SaveCheck = False
                            Exit Function
                        End If
                    End If
                End If

                'サンプルOFF
                If b_Temp2 = True Then
                    ' A blank column 8 counts the same as OFF_F in these sampling-off rules, but
                    ' not in the sampling-on rules, which test for ON_F exactly.
                    If g_PgmData2.str_Data(i, 8) = rm.getString("OFF_F") OrElse g_PgmData2.str_Data(i, 8) = "" Then
                        If b_Humi2 = True Then
                            ' With sampling OFF or blank, temperature plus humidity plus pressure
                            ' is rejected only under SetOFF. This block covers the case without
                            ' wall temperature, and the later one covers the case with it.
                            If b_Press2 = True AndAlso b_WallTemp2 = False AndAlso g_PrgInit.PrgInit.lngHumiPressCtrl = enmPGDATA_VALIDSET.SetOFF Then
                                MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_HUMI_ERR1")) & vbCrLf & rm.getString("STEP_N") & "：" & i, rm.getString("TAITL"), MessageBoxButtons.OK,
                                                MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                                SaveCheck = False
                                Exit Function
                            End If
                        End If
                    End If
                End If

                If g_PrgInit.PrgInit.lngPrgDataType = enmPGDATA_PRGDATATYPE.SetAll Then
                    If b_Temp2 = True AndAlso g_PgmData2.str_Data(i, 8) = rm.getString("ON_F") Then
                        If b_Humi2 = True Then
                            ' With sampling on, temperature, humidity and pressure without wall
                            ' temperature are refused only under SetOFF. This is the one mix that
                            ' the earlier sampling-on rules let through.
                            If b_Press2 = True AndAlso b_WallTemp2 = False AndAlso g_PrgInit.PrgInit.lngHumiPressCtrl = enmPGDATA_VALIDSET.SetOFF Then
                                MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_SAMPLE_ERR")) & vbCrLf & rm.getString("STEP_N") & "：" & i, rm.getString("TAITL"), MessageBoxButtons.OK,
                                                MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                                SaveCheck = False
                                Exit Function
                            End If
                        End If
                    End If
                End If

                If g_PrgInit.PrgInit.lngPrgDataType = enmPGDATA_PRGDATATYPE.SetAll Then
                    If b_Temp2 = True AndAlso g_PgmData2.str_Data(i, 8) = rm.getString("ON_F") Then
                        ' Temperature, humidity and wall temperature without pressure, with
                        ' sampling on, are refused whatever lngHumiPressCtrl is.
                        If b_Humi2 = True AndAlso b_Press2 = False Then
                            If b_WallTemp2 = True Then
                                MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_SAMPLE_ERR")) & vbCrLf & rm.getString("STEP_N") & "：" & i, rm.getString("TAITL"), MessageBoxButtons.OK,
                                                MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                                SaveCheck = False
                                Exit Function
                            End If
                        End If
                    End If
                End If

                If g_PrgInit.PrgInit.lngPrgDataType = enmPGDATA_PRGDATATYPE.SetAll Then
                    ' Temperature, pressure and wall temperature without humidity, with sampling
                    ' on, share the message key of the pressure-only case.
                    If b_Temp2 = True AndAlso g_PgmData2.str_Data(i, 8) = rm.getString("ON_F") AndAlso b_Humi2 = False Then
                        If b_Press2 = True Then
                            If b_WallTemp2 = True Then
                                MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_SAMPLE_ERR1")) & vbCrLf & rm.getString("STEP_N") & "：" & i, rm.getString("TAITL"), MessageBoxButtons.OK,
                                                MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                                SaveCheck = False
                                Exit Function
                            End If
                        End If
                    End If
                End If

                '温度なし、湿度・気圧・防壁温度あり
                If b_Temp2 = False Then
                    ' All three other values without temperature end with the
                    ' humidity-without-temperature message. This completes the temperature-less
                    ' cases, leaving pressure alone with sampling off as the only one accepted.
                    If b_Humi2 = True Then
                        If b_Press2 = True Then
                            If b_WallTemp2 = True Then
                                MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_ERROR_HUM_TEMP_NON")) & vbCrLf & rm.getString("STEP_N") & "：" & i, rm.getString("TAITL"), MessageBoxButtons.OK,
                                                MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                                SaveCheck = False
                                Exit Function
                            End If
                        End If
                    End If
                End If

                'サンプルOFF
                If b_Temp2 = True Then
                    If g_PgmData2.str_Data(i, 8) = rm.getString("OFF_F") OrElse g_PgmData2.str_Data(i, 8) = "" Then
                        If b_Humi2 = True Then
                            If b_Press2 = True Then
                                ' With sampling off or blank, all four values together are refused
                                ' only under SetOFF. The sampling-on block below refuses them
                                ' whatever lngHumiPressCtrl is.
                                If b_WallTemp2 = True AndAlso g_PrgInit.PrgInit.lngHumiPressCtrl = enmPGDATA_VALIDSET.SetOFF Then
                                    MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_HUMI_ERR1")) & vbCrLf & rm.getString("STEP_N") & "：" & i, rm.getString("TAITL"), MessageBoxButtons.OK,
                                                    MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                                    SaveCheck = False
                                    Exit Function
                                End If
                            End If
                        End If
                    End If
                End If

                If g_PrgInit.PrgInit.lngPrgDataType = enmPGDATA_PRGDATATYPE.SetAll Then
                    ' Any SetAll step that has temperature plus all three other values and
                    ' sampling on stops here.
                    If b_Temp2 = True AndAlso g_PgmData2.str_Data(i, 8) = rm.getString("ON_F") Then
                        If b_Humi2 = True Then
                            If b_Press2 = True Then
                                If b_WallTemp2 = True Then
                                    MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_SAMPLE_ERR")) & vbCrLf & rm.getString("STEP_N") & "：" & i, rm.getString("TAITL"), MessageBoxButtons.OK,
                                                    MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                                    SaveCheck = False
                                    Exit Function
                                End If
                            End If
                        End If
                    End If
                End If

                '把持時間
                If Not (g_PrgInit.PrgInit.lngPress = 1 AndAlso g_PgmData2.str_Data(i, 5) = rm.getString("INERT")) AndAlso g_PgmData2.str_Data(i, 7) = "" Then
                    ' Column 7 holds the hold time and must be filled for every step. The
                    ' exception is when the pressure switch is on and column 5 reads INERT: then
                    ' the time may be blank, and the range test below is skipped too.
                    MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_OP_TIME")) & vbCrLf & rm.getString("STEP_N") & "：" & i, rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    SaveCheck = False
                    Exit Function
                End If

                ' Column 7 is read as hours, minutes and seconds. There are as many hour digits as
                ' lngTimeMax_Hour has, and each later field is two digits following one separator
                ' character. With lngTimeMax_Hour 999, a nine-character text whose parts are 012,
                ' 30 and 15 gives 12*3600 + 30*60 + 15 = 45015 seconds, which must lie within
                ' lngTimeMin to lngTimeMax. A shorter text makes Substring throw, and the Catch
                ' returns False.
                If Not (g_PrgInit.PrgInit.lngPress = 1 AndAlso g_PgmData2.str_Data(i, 5) = rm.getString("INERT")) _
                    AndAlso ((CLng(g_PgmData2.str_Data(i, 7).Substring(0, g_PgmData2.HedDBInf.lngTimeMax_Hour.ToString().Length)) * 3600 _
                    + CLng(g_PgmData2.str_Data(i, 7).Substring(g_PgmData2.HedDBInf.lngTimeMax_Hour.ToString().Length + 1, 2)) * 60 _
                    + CLng(g_PgmData2.str_Data(i, 7).Substring(g_PgmData2.HedDBInf.lngTimeMax_Hour.ToString().Length + 4, 2))) > g_PgmData2.HedDBInf.lngTimeMax _
                    OrElse (CLng(g_PgmData2.str_Data(i, 7).Substring(0, g_PgmData2.HedDBInf.lngTimeMax_Hour.ToString().Length)) * 3600 _
                    + CLng(g_PgmData2.str_Data(i, 7).Substring(g_PgmData2.HedDBInf.lngTimeMax_Hour.ToString().Length + 1, 2)) * 60 _
                    + CLng(g_PgmData2.str_Data(i, 7).Substring(g_PgmData2.HedDBInf.lngTimeMax_Hour.ToString().Length + 4, 2))) < g_PgmData2.HedDBInf.lngTimeMin) Then
                    ' Seconds appear in the range text only when the pressure switch is on,
                    ' although the numeric test above always counts them.
                    Dim lngTimeMaxSec As String = g_PgmData2.HedDBInf.lngTimeMax_Hour.ToString() + " " + rm.getstring("HOUR") + " " + g_PgmData2.HedDBInf.lngTimeMax_Min.ToString() + " " + rm.getstring("MIN")
                    If g_PrgInit.PrgInit.lngPress = 1 Then
                        lngTimeMaxSec += " " + g_PgmData2.HedDBInf.lngTimeMax_Sec.ToString() + " " + rm.getstring("SEC")
                    End If
                    Dim lngTimeMinSec As String = g_PgmData2.HedDBInf.lngTimeMin_Hour.ToString() + " " + rm.getstring("HOUR") + " " + g_PgmData2.HedDBInf.lngTimeMin_Min.ToString() + " " + rm.getstring("MIN") + " "
                    If g_PrgInit.PrgInit.lngPress = 1 Then
                        lngTimeMinSec += " " + g_PgmData2.HedDBInf.lngTimeMin_Sec.ToString() + " " + rm.getstring("SEC")
                    End If

                    MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_TIME_ERR1")) & vbCrLf & rm.getString("STEP_N") & "：" & i & vbCrLf & vbCrLf & MsgStrAdjustment(rm.getString("T_STEP_TIME_ERR2") & "：" & lngTimeMinSec & " " & rm.getString("KARA") & " " & lngTimeMaxSec), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    SaveCheck = False
                    Exit Function
                End If

                '通常 Or 自動運転中
                If g_PrgInit.PrgInit.lngPrgDataType = enmPGDATA_PRGDATATYPE.SetAll AndAlso enmPGDATA_TYPE.Oven <> g_PrgInit.PrgInit.lngType AndAlso g_PrgInit.PrgInit.lngSample = 1 _
                   AndAlso g_PgmData2.str_Data(i, 8) = rm.getString("ON_F") Then
                    'サンプル時の偏差上限
                    If g_PgmData2.str_Data(i, 9) <> "" AndAlso g_PgmData2.str_Data(i, 9) <> "NOTHING" Then
                        ' Deviation limits are checked only for SetAll programs that are not the
                        ' Oven type, with lngSample = 1 and sampling ON. An empty or "NOTHING"
                        ' value skips the check. The upper deviation must be within 0 to 50, both
                        ' ends inclusive.
                        If CSng(g_PgmData2.str_Data(i, 9)) < 0 OrElse CSng(g_PgmData2.str_Data(i, 9)) > 50 Then
                            MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_DEVMAX_ERR")) & vbCrLf & rm.getString("STEP_N") & "：" & i, rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                            SaveCheck = False
                            Exit Function
                        End If
                    End If
                End If

                '通常 Or 自動運転中
                If g_PrgInit.PrgInit.lngPrgDataType = enmPGDATA_PRGDATATYPE.SetAll AndAlso enmPGDATA_TYPE.Oven <> g_PrgInit.PrgInit.lngType AndAlso g_PrgInit.PrgInit.lngSample = 1 _
                   AndAlso g_PgmData2.str_Data(i, 8) = rm.getString("ON_F") Then
                    'サンプル時の偏差下限
                    If g_PgmData2.str_Data(i, 10) <> "" AndAlso g_PgmData2.str_Data(i, 10) <> "NOTHING" Then
                        ' The lower deviation in column 10 has the same conditions as the upper
                        ' one and must lie between -50 and 0 inclusive. For example, -5 passes and
                        ' 5 fails. CSng of non-numeric text throws into the Catch.
                        If CSng(g_PgmData2.str_Data(i, 10)) < -50 OrElse CSng(g_PgmData2.str_Data(i, 10)) > 0 Then
                            MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_DEVMIN_ERR")) & vbCrLf & rm.getString("STEP_N") & "：" & i, rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                            SaveCheck = False
                            Exit Function
                        End If
                    End If
                End If

                ' The column 19 rules depend on lngProdTempMon. When it is 1, ON_F is refused.
                ' When it is 0, ON_AIR and ON_SAMPLE are refused. Any other value of
                ' lngProdTempMon lets any column 19 text through this test.
                If g_PrgInit.PrgInit.lngProdTempMon = 1 AndAlso g_PgmData2.str_Data(i, 19) = rm.getString("ON_F") Then
                    MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_SOAK_ERR2")) & vbCrLf & rm.getString("STEP_N") & "：" & i, rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    SaveCheck = False
                    Exit Function
                ElseIf g_PrgInit.PrgInit.lngProdTempMon = 0 Then
                    If g_PgmData2.str_Data(i, 19) = rm.getString("ON_AIR") OrElse g_PgmData2.str_Data(i, 19) = rm.getString("ON_SAMPLE") Then
                        MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_SOAK_ERR3")) & vbCrLf & rm.getString("STEP_N") & "：" & i, rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                        SaveCheck = False
                        Exit Function
                    End If
                End If

                '21～24 なにかがon
                If g_PgmData2.str_Data(i, 11) = rm.getString("ON_F") OrElse g_PgmData2.str_Data(i, 13) = rm.getString("ON_F") _
                    OrElse g_PgmData2.str_Data(i, 14) = rm.getString("ON_F") OrElse g_PgmData2.str_Data(i, 15) = rm.getString("ON_F") Then
                    '外部
                    If g_PgmData2.str_Data(i, 19) = rm.getString("ON_F") OrElse g_PgmData2.str_Data(i, 19) = rm.getString("ON_AIR") OrElse g_PgmData2.str_Data(i, 19) = rm.getString("ON_SAMPLE") Then
                        ' When any of columns 11, 13, 14 or 15 is ON_F, column 19 may hold none of
                        ' ON_F, ON_AIR or ON_SAMPLE. Column 12 takes no part in this test.
                        MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_SOAK_ERR1")) & vbCrLf & rm.getString("STEP_N") & "：" & i, rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                        SaveCheck = False
                        Exit Function
                    End If
                End If

            Next

            ' lng_SumTime is read as already held in the program data. A total of zero is refused
            ' even when every step passed.
            If g_PgmData2.lng_SumTime = 0 Then
                MessageBox.Show(MsgStrAdjustment(rm.getString("T_TIME_ERR")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                SaveCheck = False
                Exit Function
            End If

            ' A total-time box whose text equals the SUM resource string exactly is refused.
            If txt_SumTime.Text = rm.getString("SUM") Then
                MessageBox.Show(MsgStrAdjustment(rm.getString("T_COUNT_SUM")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                SaveCheck = False
                Exit Function
            End If

            If g_PgmData2.DataIdxInf.Count(0).lngCountSet = 0 Then
                ' When lngCountSet is 0 and the repeat count is above zero, the target step may
                ' not lie beyond the last used step. With lngLastStep 5, a target of 6 is refused
                ' and 5 passes. A repeat count of zero skips the target test.
                If NUD_Count1.Value > 0 AndAlso NUD_Count1T.Value > lngLastStep Then
                    MessageBox.Show(MsgStrAdjustment(rm.getString("T_COUNT_MAX1")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    SaveCheck = False
                    Exit Function
                End If
            End If

            If g_PgmData2.DataIdxInf.Count(1).lngCountSet = 0 Then
                ' The second repeat block gets the same test, using NUD_Count2 and NUD_Count2T and
                ' its own message key.
                If NUD_Count2.Value > 0 AndAlso NUD_Count2T.Value > lngLastStep Then
                    MessageBox.Show(MsgStrAdjustment(rm.getString("T_COUNT_MAX2")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    SaveCheck = False
                    Exit Function
                End If
            End If

            ' The trimmed memo is measured in bytes of code page 932, so a character that takes
            ' two bytes there counts twice against gc_lngPRGMemoMax.
            If System.Text.Encoding.GetEncoding(932).GetByteCount(txt_PrgMemo.Text.Trim()) > gc_lngPRGMemoMax Then
                MessageBox.Show(MsgStrAdjustment(rm.getString("T_MEMO_ERR")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                SaveCheck = False
                Exit Function
            End If
            ' The memo is written into the program data at once, before the name and start checks.
            ' If one of those later returns False, the stored memo stays changed.
            g_PgmData2.DataIdxInf.strMemo = txt_PrgMemo.Text.Trim()

            Dim Job_nameCheck As String
            Dim Job_nameJudge As String

            Job_nameCheck = txt_PrgName.Text.Trim()
            ' GetByteCount returns an Integer that is stored in a String here and turned back into
            ' a number when compared with Length. Option Strict Off allows both conversions.
            Job_nameJudge = System.Text.Encoding.GetEncoding(932).GetByteCount(Job_nameCheck)
            ' The trimmed name must be 1 to gc_lngPRGNameMax characters long. Its byte count in
            ' code page 932 must also equal its length, so every character must take one byte
            ' there. A name of 8 characters that encodes to 10 bytes is refused.
            If Job_nameCheck.Length > gc_lngPRGNameMax OrElse Job_nameCheck.Length <> Job_nameJudge OrElse Job_nameCheck.Length <= 0 Then
                MessageBox.Show(MsgStrAdjustment(rm.getString("T_NAME_ERR")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                SaveCheck = False
                Exit Function
            End If

            ' Every name character must be one of ! # $ % & ' ( ) = ; . + _ -, a space, a
            ' backspace, an ASCII letter or digit, or a character in one of the two ChrW ranges.
            ' Any other character refuses the name. The earlier length check guarantees at least
            ' one pass.
            For i = 0 To Len(Job_nameCheck) - 1
                If (Not Job_nameCheck.Chars(i) = "!"c And Not Job_nameCheck.Chars(i) = "#"c And Not Job_nameCheck.Chars(i) = "$"c And Not Job_nameCheck.Chars(i) = "%"c And Not Job_nameCheck.Chars(i) = "&"c And Not Job_nameCheck.Chars(i) = "'"c And Not Job_nameCheck.Chars(i) = "("c And Not Job_nameCheck.Chars(i) = ")"c And Not Job_nameCheck.Chars(i) = "="c _
                    And Not Job_nameCheck.Chars(i) = ";"c And Not Job_nameCheck.Chars(i) = "."c And Not Job_nameCheck.Chars(i) = "+"c And Not Job_nameCheck.Chars(i) = "_"c And Not Job_nameCheck.Chars(i) = "-"c And Not Job_nameCheck.Chars(i) = " "c And Job_nameCheck.Chars(i) <> vbBack) _
                    AndAlso ((Job_nameCheck.Chars(i) < "A"c Or Job_nameCheck.Chars(i) > "Z"c) And (Job_nameCheck.Chars(i) < "a"c Or Job_nameCheck.Chars(i) > "z"c) And (Job_nameCheck.Chars(i) < ChrW(&HFF69) Or Job_nameCheck.Chars(i) > ChrW(&HFF6F)) And (Job_nameCheck.Chars(i) < ChrW(&HFF71) Or Job_nameCheck.Chars(i) > ChrW(&HFF9F)) And (Job_nameCheck.Chars(i) < "0"c Or Job_nameCheck.Chars(i) > "9"c)) _
                Then
                    MessageBox.Show(MsgStrAdjustment(rm.getString("T_NAME_ERR")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    SaveCheck = False
                    Exit Function
                End If
            Next i

            ' Exit choice 3 stores the program number from NUD_PGMNo with step 1. Choice 2 stores
            ' NUD_ConNo. Other choices leave both fields as they were. These writes happen before
            ' the start-value checks, which can still return False.
            If cmb_Exit_Syori.SelectedIndex = 3 Then
                g_PgmData2.DataIdxInf.lngExit_PGNo = NUD_PGMNo.Value
                g_PgmData2.DataIdxInf.lngExit_PGStep = 1
            ElseIf cmb_Exit_Syori.SelectedIndex = 2 Then
                g_PgmData2.DataIdxInf.lngExit_ConNo = NUD_ConNo.Value
            End If

            '登録処理
            If g_PrgInit.PrgInit.lngPrgDataType = enmPGDATA_PRGDATATYPE.SetAll Then
                ' The start combo index decides the handling. Index 2 means the start temperature
                ' must already lie within the start bounds, or the save is refused. Indexes 0 and
                ' 1 silently replace an out-of-range value. Either way, the value is stored
                ' multiplied by 1000 and rounded to a whole number by Convert.ToInt64.
                If cmb_StartTemp.SelectedIndex = 2 Then '温度開始
                    '温度値
                    If System.Convert.ToSingle(NUD_StartTemp.Value) < sngStartTempMin OrElse System.Convert.ToSingle(NUD_StartTemp.Value) > sngStartTemp Then
                        MessageBox.Show(MsgStrAdjustment(rm.getString("ERROR_START_TEMP")) & vbCrLf & rm.getString("T_STEP_ERR2_1") & rm.getString("TEMP") & rm.getString("T_STEP_ERR2_2") & rm.getString("TEMP") & rm.getString("T_STEP_ERR2_3") & vbCrLf & vbCrLf & MsgStrAdjustment(rm.getString("READ_TEMP") & "：" & GetRoundDownVal(sngStartTempMin, g_PgmData2.HedDBInf.lngTempFormat).ToString(g_PgmData2.HedDBInf.strTempFormat) & " " & rm.getString("KARA") & " " & GetRoundDownVal(sngStartTemp, g_PgmData2.HedDBInf.lngTempFormat).ToString(g_PgmData2.HedDBInf.strTempFormat)), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                        SaveCheck = False
                        Exit Function
                    End If
                End If
                ' For index 2 this test is False, so its checked value reaches the final Else and
                ' is stored as entered. For example, 60.5 becomes 60500.
                If (cmb_StartTemp.SelectedIndex = 0) OrElse (cmb_StartTemp.SelectedIndex = 1) Then
                    '温度値
                    If System.Convert.ToSingle(NUD_StartTemp.Value) < sngStartTempMin OrElse System.Convert.ToSingle(NUD_StartTemp.Value) > sngStartTemp Then
                        ' For indexes 0 and 1, an out-of-range start temperature becomes 23 when
                        ' 23 lies within the bounds, otherwise the lower bound. With bounds 30 to
                        ' 150 and an entry of 10, the control becomes 30 and lngStart(0) becomes
                        ' 30000.
                        If sngStartTempMin <= 23 AndAlso 23 <= sngStartTemp Then
                            NUD_StartTemp.Value = 23
                        Else
                            NUD_StartTemp.Value = sngStartTempMin
                        End If
                        g_PgmData2.DataIdxInf.lngStart(0) = System.Convert.ToInt64(NUD_StartTemp.Value * 1000)
                    Else
                        g_PgmData2.DataIdxInf.lngStart(0) = System.Convert.ToInt64(NUD_StartTemp.Value * 1000)
                    End If
                Else
                    g_PgmData2.DataIdxInf.lngStart(0) = System.Convert.ToInt64(NUD_StartTemp.Value * 1000)
                End If

                ' The humidity start is skipped entirely for the Oven type, leaving
                ' lngStart(1) as it was. Without the humidity switch, the value is stored
                ' unchecked.
                If enmPGDATA_TYPE.Oven <> g_PrgInit.PrgInit.lngType Then
                    If g_PrgInit.PrgInit.lngHumi = 1 Then
                        ' Index 2 refuses a humidity start outside lngStartHumiMin to
                        ' lngStartHumi. This test is reached only when the humidity switch is on.
                        If cmb_StartHumi.SelectedIndex = 2 Then  '湿度開始
                            '湿度値
                            If NUD_StartHumi.Value < lngStartHumiMin OrElse NUD_StartHumi.Value > lngStartHumi Then
                                MessageBox.Show(MsgStrAdjustment(rm.getString("ERROR_START_HUM")) & vbCrLf & rm.getString("T_STEP_ERR2_1") & rm.getString("HUMI") & rm.getString("T_STEP_ERR2_2") & rm.getString("HUMI") & rm.getString("T_STEP_ERR2_3") & vbCrLf & vbCrLf & MsgStrAdjustment(rm.getString("READ_HUMI") & "：" & GetRoundDownVal(lngStartHumiMin, g_PgmData2.HedDBInf.lngHumiFormat).ToString(g_PgmData2.HedDBInf.strHumiFormat) & " " & rm.getString("KARA") & " " & GetRoundDownVal(lngStartHumi, g_PgmData2.HedDBInf.lngHumiFormat).ToString(g_PgmData2.HedDBInf.strHumiFormat)), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                                SaveCheck = False
                                Exit Function
                            End If
                        End If
                    End If
                    If g_PrgInit.PrgInit.lngHumi = 1 Then
                        If cmb_StartHumi.SelectedIndex = 0 OrElse cmb_StartHumi.SelectedIndex = 1 Then
                            ' For indexes 0 and 1 the fallback is 60 when it lies within the
                            ' bounds, otherwise the lower bound. With bounds 10 to 95, an entry of
                            ' 98 becomes 60 and is stored as 60000.
                            If NUD_StartHumi.Value < lngStartHumiMin OrElse NUD_StartHumi.Value > lngStartHumi Then
                                '湿度値
                                If (lngStartHumiMin <= 60) AndAlso (60 <= lngStartHumi) Then
                                    NUD_StartHumi.Value = 60
                                Else
                                    NUD_StartHumi.Value = lngStartHumiMin
                                End If
                                g_PgmData2.DataIdxInf.lngStart(1) = System.Convert.ToInt64(NUD_StartHumi.Value * 1000)
                            Else
                                g_PgmData2.DataIdxInf.lngStart(1) = System.Convert.ToInt64(NUD_StartHumi.Value * 1000)
                            End If
                        Else
                            g_PgmData2.DataIdxInf.lngStart(1) = System.Convert.ToInt64(NUD_StartHumi.Value * 1000)
                        End If
                    Else
                        ' Without the humidity switch the control value is stored as it stands,
                        ' scaled by 1000, with no range test.
                        g_PgmData2.DataIdxInf.lngStart(1) = System.Convert.ToInt64(NUD_StartHumi.Value * 1000)
                    End If
                End If

                ' The pressure start is skipped entirely for the ThermoHygro type, leaving lngStart(6) as
                ' it was.
                If enmPGDATA_TYPE.ThermoHygro <> g_PrgInit.PrgInit.lngType Then
                    If g_PrgInit.PrgInit.lngPress = 1 Then
                        ' Index 2 refuses a pressure start outside sngStartPressMin to
                        ' sngStartPress. The other indexes are handled in the block below.
                        If cmb_StartPress.SelectedIndex = 2 Then  '気圧開始
                            '気圧
                            If System.Convert.ToSingle(NUD_StartPress.Value) < sngStartPressMin OrElse System.Convert.ToSingle(NUD_StartPress.Value) > sngStartPress Then
                                MessageBox.Show(MsgStrAdjustment(rm.getString("ERROR_START_PRESS")) & vbCrLf & rm.getString("T_STEP_ERR2_1") & rm.getString("PRESS") & rm.getString("T_STEP_ERR2_2") & rm.getString("PRESS") & rm.getString("T_STEP_ERR2_3") & vbCrLf & vbCrLf & MsgStrAdjustment(rm.getString("READ_PRESS") & "：" & GetRoundDownVal(sngStartPressMin, g_PgmData2.HedDBInf.lngTempFormat).ToString(g_PgmData2.HedDBInf.strTempFormat) & " " & rm.getString("KARA") & " " & GetRoundDownVal(sngStartPress, g_PgmData2.HedDBInf.lngTempFormat).ToString(g_PgmData2.HedDBInf.strTempFormat)), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                                SaveCheck = False
                                Exit Function
                            End If
                        End If
                    End If
                    If g_PrgInit.PrgInit.lngPress = 1 Then
                        If (cmb_StartPress.SelectedIndex = 0) OrElse (cmb_StartPress.SelectedIndex = 1) Then
                            '気圧
                            If System.Convert.ToSingle(NUD_StartPress.Value) < sngStartPressMin OrElse System.Convert.ToSingle(NUD_StartPress.Value) > sngStartPress Then
                                ' The fallback differs by type: 101.3 for Custom, 1013 otherwise.
                                ' If the fallback is outside the start range, the lower bound is
                                ' used instead.
                                Dim sngTempDefault As Single
                                If enmPGDATA_TYPE.Custom = g_PrgInit.PrgInit.lngType Then
                                    sngTempDefault = 101.3
                                Else
                                    sngTempDefault = 1013
                                End If
                                ' With Custom bounds of 80 to 110 and an entry of 120, the
                                ' fallback 101.3 fits, so the control becomes 101.3 and
                                ' lngStart(6) becomes 101300. If the bounds were 0 to 100, the
                                ' control would become 0 instead.
                                If sngStartPressMin <= sngTempDefault AndAlso sngTempDefault <= sngStartPress Then
                                    NUD_StartPress.Value = sngTempDefault
                                Else
                                    NUD_StartPress.Value = sngStartPressMin
                                End If
                                g_PgmData2.DataIdxInf.lngStart(6) = System.Convert.ToInt64(NUD_StartPress.Value * 1000)
                            Else
                                g_PgmData2.DataIdxInf.lngStart(6) = System.Convert.ToInt64(NUD_StartPress.Value * 1000)
                            End If
                        Else
                            g_PgmData2.DataIdxInf.lngStart(6) = System.Convert.ToInt64(NUD_StartPress.Value * 1000)
                        End If
                    Else
                        ' Without the pressure switch the control value is stored unchecked,
                        ' scaled by 1000, the same as for humidity.
                        g_PgmData2.DataIdxInf.lngStart(6) = System.Convert.ToInt64(NUD_StartPress.Value * 1000)
                    End If
                End If

                ' The wall temperature start is processed in every SetAll program, whatever
                ' lngType or lngWallTemp is.
                If cmb_StartWallTemp.SelectedIndex = 2 Then  '防壁温度開始
                    '防壁温度
                    If System.Convert.ToSingle(NUD_StartWallTemp.Value) < sngStartWallTempMin OrElse System.Convert.ToSingle(NUD_StartWallTemp.Value) > sngStartWallTemp Then
                        MessageBox.Show(MsgStrAdjustment(rm.getString("ERROR_START_WALLTEMP")) & vbCrLf & rm.getString("T_STEP_ERR2_1") & rm.getString("WALLTEMP") & rm.getString("T_STEP_ERR2_2") & rm.getString("WALLTEMP") & rm.getString("T_STEP_ERR2_3") & vbCrLf & vbCrLf & MsgStrAdjustment(rm.getString("READ_WALLTEMP") & "：" & GetRoundDownVal(sngStartWallTempMin, g_PgmData2.HedDBInf.lngTempFormat).ToString(g_PgmData2.HedDBInf.strTempFormat) & " " & rm.getString("KARA") & " " & GetRoundDownVal(sngStartWallTemp, g_PgmData2.HedDBInf.lngTempFormat).ToString(g_PgmData2.HedDBInf.strTempFormat)), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                        SaveCheck = False
                        Exit Function
                    End If
                End If
                If (cmb_StartWallTemp.SelectedIndex = 0) OrElse (cmb_StartWallTemp.SelectedIndex = 1) Then  '防壁温度開始
                    '防壁温度
                    If System.Convert.ToSingle(NUD_StartWallTemp.Value) < sngStartWallTempMin OrElse System.Convert.ToSingle(NUD_StartWallTemp.Value) > sngStartWallTemp Then
                        ' The condition is written as the negation of the temperature case, with
                        ' the same result: 23 when it lies within the wall-temperature bounds,
                        ' otherwise the lower bound.
                        If sngStartWallTempMin > 23 OrElse 23 > sngStartWallTemp Then
                            NUD_StartWallTemp.Value = sngStartWallTempMin
                        Else
                            NUD_StartWallTemp.Value = 23
                        End If
                        g_PgmData2.DataIdxInf.lngStart(2) = System.Convert.ToInt64(NUD_StartWallTemp.Value * 1000)
                    Else
                        g_PgmData2.DataIdxInf.lngStart(2) = System.Convert.ToInt64(NUD_StartWallTemp.Value * 1000)
                    End If
                Else
                    ' An in-range value at index 2, or any index other than 0, 1 or 2, is stored
                    ' unchanged, scaled by 1000.
                    g_PgmData2.DataIdxInf.lngStart(2) = System.Convert.ToInt64(NUD_StartWallTemp.Value * 1000)
                End If
            End If

            ' Exit choice 5 is allowed only when lngAtReturn is not 0.
            If g_PrgInit.PrgInit.lngAtReturn = 0 Then
                If cmb_Exit_Syori.SelectedIndex = 5 Then
                    MessageBox.Show(MsgStrAdjustment(rm.getString("ERROR_ATRETURN")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    SaveCheck = False
                    Exit Function
                End If
            End If
            ' True is set only after every rule has passed, so each earlier Exit Function leaves
            ' the result False.
            SaveCheck = True

        Catch ex As Exception
            ' The exception text is shown with a fixed ERROR caption rather than a resource
            ' string. Writes already made to g_PgmData2 before the exception are not undone.
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            SaveCheck = False
        End Try

    End Function

End Class
End Namespace
